' Builds a profit and loss sheet on an Excel worksheet for one company, with one column for
' ejercicio and one for ejercicio - 1. cuentaPyG first writes a title, a company line and a year
' header. Then, for each group of accounts, it asks sqlPyg for a DataTable and writes a bold
' heading row with SUM subtotals, followed by one indented line per account with a non-zero
' balance. A single row counter, fila, carries the write position from block to block. The fsN,
' fFila, fFilaB and fFilaC variables remember heading and result rows, so that result lines A) to
' D) can be written as formulas that add those rows. The blocks must run in the order shown,
' because each result formula sees only the rows recorded before it, and the BackgroundWorker gets
' a progress value that rises from 74 to 95 along the way.
Partial Module modRegistroLibros
    Private Sub cuentaPyG(exHoja As Microsoft.Office.Interop.Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer, bgwLegalizacion As System.ComponentModel.BackgroundWorker)
        ' fila always holds the last row written. Every block increments it before writing, so the
        ' next free row is fila + 1.
        Dim fila As Integer = 1

        ' With fila at 1 this range is A1:I1, so the title always takes the first row of the sheet
        ' and the write position counts on from there.
        With exHoja.Range("A" & fila & ":I" & fila)
            ' Merge(True) merges each row of the range across on its own; here that makes A1:I1 a
            ' single title cell.
            .Merge(True)
            .Value = "Cuenta de Pérdidas y Ganancias"
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
        End With

        fila = fila + 1
        With exHoja.Range("A" & fila)
            .Value = "Empresa:"
            .Font.Bold = True
        End With
        With exHoja.Range("B" & fila & ":I" & fila)
            .Merge(True)
            ' When both surname fields are empty strings, the joining spaces end up at the end and
            ' Trim removes them, so "cif - name  " becomes "cif - name".
            .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
        End With

        fila = fila + 1
        ' The empty merged A:G cell keeps the header row aligned with the section labels below,
        ' which also span A:G.
        With exHoja.Range("A" & fila & ":G" & fila)
            .Merge(True)
            .Value = ""
            .Font.Bold = True
        End With
        With exHoja.Range("H" & fila)
            .Merge(True)
            ' ejercicio is assigned as an Integer, so Excel stores a number in this cell, not
            ' text.
            .Value = ejercicio
            .Font.Bold = True
        End With
        With exHoja.Range("I" & fila)
            .Merge(True)
            ' The subtraction happens in VB before the assignment, so for ejercicio N the cell
            ' holds the number N - 1.
            .Value = ejercicio - 1
            .Font.Bold = True
        End With
        ' The medium bottom border runs under all nine columns and closes the header block above
        ' the first section.
        With exHoja.Range("A" & fila & ":I" & fila).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            ' xlMedium sets the border thickness, and xlContinuous gives an unbroken line.
            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium
        End With

        ' Each fsN holds the row of section N's heading, where that section's SUM formulas live. A
        ' value of 0 means the section was not written. The result lines test for 0 to leave
        ' absent sections out, which works because the first section lands on row 4 at the
        ' earliest.
        Dim tbDatos As DataTable
        ' VB initialises every Integer local to 0, which gives each fsN its "not written" value
        ' without an explicit assignment.
        Dim fs1 As Integer
        Dim fs2 As Integer
        Dim fs3 As Integer
        Dim fs4 As Integer
        Dim fs5 As Integer
        Dim fs6 As Integer
        Dim fs7 As Integer
        Dim fs8 As Integer
        Dim fs9 As Integer
        Dim fs10 As Integer
        Dim fs11 As Integer
        Dim fs12 As Integer
        Dim fs13 As Integer
        Dim fs14 As Integer
        Dim fs15 As Integer
        Dim fs16 As Integer
        Dim fs17 As Integer
        ' fFila, fFilaB and fFilaC hold the rows of result lines A), B) and C), which later result
        ' lines refer to.
        Dim fFila As Integer
        ' Like the fsN variables, these start at 0. C) and D) test them for 0 before they add a
        ' term.
        Dim fFilaB As Integer
        Dim fFilaC As Integer

        '1. Importe neto de la cifra de negocios.
        tbDatos = sqlPyg("700,701,702,703,704,705,706,708,709", ejercicio)
        ' A section is written only when sqlPyg returns at least one row. An empty table leaves
        ' fs1 at 0 and keeps the section out of result A).
        If tbDatos.Rows.Count <> 0 Then
            ' With exHoja lets the .Range calls in this block address the sheet. Each inner With
            ' on a Range then moves the leading dot to that range until its End With.
            With exHoja
                ' The heading takes the next free row. For the first section that is row 4, right
                ' after the header block.
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "1. Importe neto de la cifra de negocios."
                    .Font.Bold = True
                End With
                ' fs1 is set to the heading row before any detail row is written. After the loop,
                ' fila > fs1 therefore holds exactly when at least one detail line was added.
                fs1 = fila
                ' Rows are written in the order sqlPyg returns them, and nothing here sorts them.
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    ' Accounts with zero in both years are skipped, so they get no detail line and
                    ' use no row.
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        ' Each kept account takes exactly one row. A table of five rows with two
                        ' all-zero accounts therefore adds three rows under the heading.
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            ' The leading spaces indent the detail label under its bold heading,
                            ' with the account code in brackets before the description.
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        ' In a single-line If, everything after Then, including the part after the
                        ' colon, runs only when the condition holds. A zero year therefore leaves
                        ' the cell blank and unformatted rather than showing 0.00. The sign is
                        ' flipped on the way in: an ejer_1 of -1500 shows as 1500.00 under H.
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                ' The heading row carries the section subtotal over the detail rows just written.
                ' Those rows are contiguous because fila only advanced inside this loop. For
                ' example, a heading on row 4 with details on rows 5 to 7 gives "=SUM(H5:H7)". The
                ' formula must be written after the loop, once the last row is known.
                .Range("H" & fs1).Value = IIf(fila > fs1, "=SUM(H" & fs1 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs1).Font.Bold = True
                .Range("I" & fs1).Value = IIf(fila > fs1, "=SUM(I" & fs1 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs1).Font.Bold = True
            End With
        End If
        ' Each progress step is fixed per section and is reported whether or not the section was
        ' written.
        bgwLegalizacion.ReportProgress(74)

        '2. Variacion de existencias de productos terminados y en curso de fabricación.
        tbDatos = sqlPyg("71,6930,7930", ejercicio)
        ' Same layout as section 1: a heading with subtotals, then one line per account with a
        ' non-zero year. The sections from here to 12 differ only in account list, label and fs
        ' variable.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                ' The heading lands on the row after the last detail line of section 1, or on row
                ' 4 when section 1 was skipped.
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "2. Variacion de existencias de productos terminados y en curso de fabricación."
                    .Font.Bold = True
                End With
                ' When this block is skipped, fs2 keeps its default 0 and the A) collection leaves
                ' it out.
                fs2 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        ' The same single-line If rule holds: only a non-zero year gets a value
                        ' and a number format, and a zero year stays blank.
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                ' A heading with no kept detail rows gets 0 here, so A) still adds a numeric cell
                ' for this section.
                .Range("H" & fs2).Value = IIf(fila > fs2, "=SUM(H" & fs2 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs2).Font.Bold = True
                .Range("I" & fs2).Value = IIf(fila > fs2, "=SUM(I" & fs2 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs2).Font.Bold = True
            End With
        End If
        ' ReportProgress needs WorkerReportsProgress set to True on the worker, otherwise it
        ' throws InvalidOperationException. The value goes up by one per section.
        bgwLegalizacion.ReportProgress(75)

        '3. Trabajos realizados por la empresa para su activo.
        tbDatos = sqlPyg("73", ejercicio)
        ' A one-account list still produces the heading whenever sqlPyg returns any row, even if
        ' that row is then dropped for being zero in both years.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "3. Trabajos realizados por la empresa para su activo."
                    .Font.Bold = True
                End With
                ' fs3 records this heading for the A) formula.
                fs3 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                ' With the heading on row 9 and one detail line on row 10, the formula is
                ' =SUM(H10:H10), a one-cell range.
                .Range("H" & fs3).Value = IIf(fila > fs3, "=SUM(H" & fs3 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs3).Font.Bold = True
                .Range("I" & fs3).Value = IIf(fila > fs3, "=SUM(I" & fs3 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs3).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(76)

        '4. Aprovisionamientos.
        tbDatos = sqlPyg("600,601,602,607,608,609,61,6932,6933,606,7931,7932,7933", ejercicio)
        ' This list can give many detail rows, and every row below shifts down with it. That is
        ' why later blocks take their row from fila and not from fixed numbers.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "4. Aprovisionamientos."
                    .Font.Bold = True
                End With
                ' fs4 holds the heading row after any rows that sections 1 to 3 added.
                fs4 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        ' Because of the negation, an ejer_1 of 800 shows as -800.00. The heading
                        ' SUM and the A) total then add the values with the sign as shown.
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                ' The SUM range starts one row below fs4, so the heading's own cell is never
                ' inside its own formula.
                .Range("H" & fs4).Value = IIf(fila > fs4, "=SUM(H" & fs4 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs4).Font.Bold = True
                .Range("I" & fs4).Value = IIf(fila > fs4, "=SUM(I" & fs4 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs4).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(77)

        '5. Otros ingresos de la explotación.
        tbDatos = sqlPyg("740,747,75", ejercicio)
        ' Sections 5 to 12 keep the same test: the block is written only when sqlPyg returns at
        ' least one row.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "5. Otros ingresos de la explotación."
                    .Font.Bold = True
                End With
                ' fs5 feeds A) like the sections before it.
                fs5 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        ' Only the H column for this row is touched when ejer_1 is non-zero. A row
                        ' with only ejer_0 set leaves H blank, and SUM ignores blank cells.
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs5).Value = IIf(fila > fs5, "=SUM(H" & fs5 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs5).Font.Bold = True
                .Range("I" & fs5).Value = IIf(fila > fs5, "=SUM(I" & fs5 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs5).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(78)

        '6. Gastos de personal.
        tbDatos = sqlPyg("64,7950,7957", ejercicio)
        ' The three accounts in this list share one heading and one subtotal pair.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "6. Gastos de personal."
                    .Font.Bold = True
                End With
                ' fs6 records this heading for A).
                fs6 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        ' Detail values stay constants, and only the heading and result cells hold
                        ' formulas.
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs6).Value = IIf(fila > fs6, "=SUM(H" & fs6 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs6).Font.Bold = True
                .Range("I" & fs6).Value = IIf(fila > fs6, "=SUM(I" & fs6 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs6).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(79)

        '7. Otros gastos de la explotación.
        tbDatos = sqlPyg("62,631,634,636,639,65,694,695,794,7954", ejercicio)
        ' Ten accounts are requested here, and each one with a non-zero year gets its own line
        ' under this heading.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "7. Otros gastos de la explotación."
                    .Font.Bold = True
                End With
                ' fs7 records this heading for A).
                fs7 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs7).Value = IIf(fila > fs7, "=SUM(H" & fs7 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs7).Font.Bold = True
                .Range("I" & fs7).Value = IIf(fila > fs7, "=SUM(I" & fs7 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs7).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(80)

        '8. Amortización de inmobilizado.
        tbDatos = sqlPyg("68", ejercicio)
        ' A single account is requested here, so the section has at most as many detail lines as
        ' sqlPyg returns rows.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "8. Amortización de inmobilizado."
                    .Font.Bold = True
                End With
                ' fs8 records this heading for A).
                fs8 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs8).Value = IIf(fila > fs8, "=SUM(H" & fs8 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs8).Font.Bold = True
                .Range("I" & fs8).Value = IIf(fila > fs8, "=SUM(I" & fs8 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs8).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(81)

        '9. Imputación de subvenciones de inmovilizado no financiero y otras
        tbDatos = sqlPyg("746", ejercicio)
        ' The heading text is written as given and is not read back anywhere in this method.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "9. Imputación de subvenciones de inmovilizado no financiero y otras"
                    .Font.Bold = True
                End With
                ' fs9 records this heading for A).
                fs9 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs9).Value = IIf(fila > fs9, "=SUM(H" & fs9 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs9).Font.Bold = True
                .Range("I" & fs9).Value = IIf(fila > fs9, "=SUM(I" & fs9 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs9).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(82)

        '10. Excesos de provisiones.
        tbDatos = sqlPyg("7951,7952,7955", ejercicio)
        ' This block is skipped like the others when sqlPyg returns no rows, which leaves fs10 at
        ' 0.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "10. Excesos de provisiones."
                    .Font.Bold = True
                End With
                ' fs10 records this heading for A).
                fs10 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs10).Value = IIf(fila > fs10, "=SUM(H" & fs10 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs10).Font.Bold = True
                .Range("I" & fs10).Value = IIf(fila > fs10, "=SUM(I" & fs10 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs10).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(83)

        '11. Deterioro y resultado por enajenaciones del inmovilizdo.
        tbDatos = sqlPyg("670,671,672,690,691,692,770,771,772,790,791,792", ejercicio)
        ' Both the "6" and "7" account groups in this list are shown under one heading. Their
        ' signed values are netted in the SUM.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "11. Deterioro y resultado por enajenaciones del inmovilizdo."
                    .Font.Bold = True
                End With
                ' fs11 records this heading for A).
                fs11 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs11).Value = IIf(fila > fs11, "=SUM(H" & fs11 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs11).Font.Bold = True
                .Range("I" & fs11).Value = IIf(fila > fs11, "=SUM(I" & fs11 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs11).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(84)

        '12 Otros resultados.
        tbDatos = sqlPyg("778,678", ejercicio)
        ' The label starts with "12" without a dot. It is plain text and plays no part in any
        ' formula.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "12 Otros resultados."
                    .Font.Bold = True
                End With
                ' This first value of fs12 is the one A) picks up below.
                fs12 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs12).Value = IIf(fila > fs12, "=SUM(H" & fs12 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs12).Font.Bold = True
                .Range("I" & fs12).Value = IIf(fila > fs12, "=SUM(I" & fs12 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs12).Font.Bold = True
            End With
        End If
        ' 85 marks the end of the twelve sections that feed A).
        bgwLegalizacion.ReportProgress(85)

        ' sAcu1 and sAcu2 collect the formula for result A) in columns H and I. A "+" is added
        ' only once something follows the "=", so the terms are joined without a leading operator.
        ' For example, if only sections 1 and 4 were written, on rows 4 and 10, sAcu1 becomes
        ' "=H4+H10".
        Dim sAcu1 As String = "="
        Dim sAcu2 As String = "="
        ' Sections 1 to 12 feed result A), and each fsN still at 0 is left out.
        If fs1 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs1
            sAcu2 = sAcu2 & "I" & fs1
        End If
        If fs2 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs2
            sAcu2 = sAcu2 & "I" & fs2
        End If
        If fs3 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs3
            sAcu2 = sAcu2 & "I" & fs3
        End If
        ' Skipped sections leave no trace in the string. With sections 1, 4 and 7 on rows 4, 10
        ' and 15, the H formula is =H4+H10+H15.
        If fs4 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs4
            sAcu2 = sAcu2 & "I" & fs4
        End If
        If fs5 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs5
            sAcu2 = sAcu2 & "I" & fs5
        End If
        If fs6 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs6
            sAcu2 = sAcu2 & "I" & fs6
        End If
        If fs7 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs7
            sAcu2 = sAcu2 & "I" & fs7
        End If
        If fs8 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs8
            sAcu2 = sAcu2 & "I" & fs8
        End If
        If fs9 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs9
            sAcu2 = sAcu2 & "I" & fs9
        End If
        If fs10 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs10
            sAcu2 = sAcu2 & "I" & fs10
        End If
        If fs11 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs11
            sAcu2 = sAcu2 & "I" & fs11
        End If
        ' fs12 is read here while it still holds the Otros resultados heading row.
        If fs12 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs12
            sAcu2 = sAcu2 & "I" & fs12
        End If

        ' 86 is reported once both A) formulas are built and before they are written.
        bgwLegalizacion.ReportProgress(86)

        With exHoja
            ' A) goes on the row after the last line of whichever of sections 1 to 12 was written
            ' last.
            fila = fila + 1
            With .Range("A" & fila & ":G" & fila)
                .Merge(True)
                .Value = "A) RESULTADO DE LA EXPLOTACIÓN"
                .Font.Bold = True
            End With
            ' fFila is kept so that result C) can refer to this row.
            fFila = fila
            With .Range("H" & fila)
                ' Assigning a string that starts with "=" to Value makes Excel store it as a
                ' formula, so the cell shows the computed total and follows any change in the
                ' subtotals it names.
                .Value = sAcu1
                .Font.Bold = True
            End With
            With .Range("I" & fila)
                .Value = sAcu2
                .Font.Bold = True
            End With
        End With


        '12 Ingresos financieros.
        tbDatos = sqlPyg("760,761,762,767,769", ejercicio)
        ' fs12 is reassigned here. Result A) still points at the heading of the earlier section 12
        ' only because its formula was built and written before this point. Moving this block
        ' above the collection for A) would change the row that A) refers to.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                ' The financial sections start on the row right after A).
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "12 Ingresos financieros."
                    .Font.Bold = True
                End With
                fs12 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                ' This subtotal is built from the new fs12, so it adds only this section's detail
                ' rows.
                .Range("H" & fs12).Value = IIf(fila > fs12, "=SUM(H" & fs12 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs12).Font.Bold = True
                .Range("I" & fs12).Value = IIf(fila > fs12, "=SUM(I" & fs12 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs12).Font.Bold = True
            End With
        End If
        ' Progress keeps rising by one per section through the financial block.
        bgwLegalizacion.ReportProgress(87)

        '13. Gastos financieros.
        tbDatos = sqlPyg("660,661,662,664,665,669", ejercicio)
        ' Sections 13 to 16 go into B) and not A), because A) was already written with its formula
        ' fixed.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "13. Gastos financieros."
                    .Font.Bold = True
                End With
                ' fs13 is the first term B) can contain.
                fs13 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs13).Value = IIf(fila > fs13, "=SUM(H" & fs13 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs13).Font.Bold = True
                .Range("I" & fs13).Value = IIf(fila > fs13, "=SUM(I" & fs13 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs13).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(88)

        '14. Variación de valor razonable en instruentos financieros.
        tbDatos = sqlPyg("663,763", ejercicio)
        ' Two accounts are requested, and each non-zero one gets a line under this heading.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "14. Variación de valor razonable en instruentos financieros."
                    .Font.Bold = True
                End With
                ' fs14 records this heading for B).
                fs14 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs14).Value = IIf(fila > fs14, "=SUM(H" & fs14 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs14).Font.Bold = True
                .Range("I" & fs14).Value = IIf(fila > fs14, "=SUM(I" & fs14 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs14).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(89)

        '15. Diferencias de cambio
        tbDatos = sqlPyg("668,768", ejercicio)
        ' Only accounts with a non-zero balance in some year appear, as in every section.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "15. Diferencias de cambio"
                    .Font.Bold = True
                End With
                ' fs15 records this heading for B).
                fs15 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs15).Value = IIf(fila > fs15, "=SUM(H" & fs15 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs15).Font.Bold = True
                .Range("I" & fs15).Value = IIf(fila > fs15, "=SUM(I" & fs15 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs15).Font.Bold = True
            End With
        End If
        bgwLegalizacion.ReportProgress(90)

        '16. Deterioro y resultado por enajenaciones de instrumentos financieros
        tbDatos = sqlPyg("666,667,673,675,696,697,698,699,766,773,775,796,797,798,799", ejercicio)
        ' The fifteen accounts requested here all fall under a single heading and subtotal.
        If tbDatos.Rows.Count <> 0 Then
            With exHoja
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "16. Deterioro y resultado por enajenaciones de instrumentos financieros"
                    .Font.Bold = True
                End With
                ' fs16 is the last term B) can contain.
                fs16 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                .Range("H" & fs16).Value = IIf(fila > fs16, "=SUM(H" & fs16 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs16).Font.Bold = True
                .Range("I" & fs16).Value = IIf(fila > fs16, "=SUM(I" & fs16 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs16).Font.Bold = True
            End With
        End If
        ' 91 closes the financial sections before B) is assembled.
        bgwLegalizacion.ReportProgress(91)

        ' sAcu1 and sAcu2 are reset and reused for result B), which collects the subtotal rows of
        ' sections 13 to 16 the same way as for A).
        sAcu1 = "="
        sAcu2 = "="
        If fs13 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs13
            sAcu2 = sAcu2 & "I" & fs13
        End If
        If fs14 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs14
            sAcu2 = sAcu2 & "I" & fs14
        End If
        If fs15 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs15
            sAcu2 = sAcu2 & "I" & fs15
        End If
        ' With sections 13 and 16 on rows 22 and 25 and the two between them skipped, the H
        ' formula is =H22+H25.
        If fs16 <> 0 Then
            If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
            If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
            sAcu1 = sAcu1 & "H" & fs16
            sAcu2 = sAcu2 & "I" & fs16
        End If

        ' 92 is reported once the B) formulas are built.
        bgwLegalizacion.ReportProgress(92)

        With exHoja
            ' Result B) goes on the row after the last financial section written.
            fila = fila + 1
            With .Range("A" & fila & ":G" & fila)
                .Merge(True)
                ' The B) label spans A:G like the section headings, so its totals line up in H and
                ' I.
                .Value = "B) RESULTADO FINANCIERO"
                .Font.Bold = True
            End With
            ' fFilaB is kept so that result C) can refer to this row.
            fFilaB = fila
            With .Range("H" & fila)
                ' Like A), B) is a formula over heading rows, so it follows any change to a
                ' financial subtotal.
                .Value = sAcu1
                .Font.Bold = True
            End With
            With .Range("I" & fila)
                .Value = sAcu2
                .Font.Bold = True
            End With
        End With


        ' Result C) adds the rows of A) and B). Both are always written above, so fFila and fFilaB
        ' are never 0 here and the formula always has two terms, such as "=H20+H27".
        With exHoja
            ' The accumulators are emptied again before they are reused for C), so no term from B)
            ' carries over.
            sAcu1 = "="
            sAcu2 = "="
            If fFila <> 0 Then
                If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
                If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
                sAcu1 = sAcu1 & "H" & fFila
                sAcu2 = sAcu2 & "I" & fFila
            End If
            ' fFilaB is appended second, so the C) formula always lists A)'s row before B)'s.
            If fFilaB <> 0 Then
                If sAcu1 <> "=" Then sAcu1 = sAcu1 & "+"
                If sAcu2 <> "=" Then sAcu2 = sAcu2 & "+"
                sAcu1 = sAcu1 & "H" & fFilaB
                sAcu2 = sAcu2 & "I" & fFilaB
            End If
            ' 93 is reported after the C) formula is built and before its row is written.
            bgwLegalizacion.ReportProgress(93)
            ' C) sits directly below B), because no section is written between them.
            fila = fila + 1
            With .Range("A" & fila & ":G" & fila)
                .Merge(True)
                .Value = "C) RESULTADO ANTES DE IMPUESTOS"
                .Font.Bold = True
            End With
            ' fFilaC is kept so that result D) can refer to this row.
            fFilaC = fila
            With .Range("H" & fila)
                .Value = sAcu1
                .Font.Bold = True
            End With
            With .Range("I" & fila)
                .Value = sAcu2
                .Font.Bold = True
            End With

            '17. Impuestos sobre beneficios.
            tbDatos = sqlPyg("630,633,638", ejercicio)
            ' This section sits inside the With exHoja block, so its .Range calls still address
            ' exHoja. Its heading comes after C) and feeds only D).
            If tbDatos.Rows.Count <> 0 Then
                ' The tax heading comes right after C), so when it is written fs17 equals fFilaC +
                ' 1.
                fila = fila + 1
                With .Range("A" & fila & ":G" & fila)
                    .Merge(True)
                    .Value = "17. Impuestos sobre beneficios."
                    .Font.Bold = True
                End With
                ' fs17 stays 0 when sqlPyg returns no tax rows, and D) then leaves it out.
                fs17 = fila
                For i As Integer = 0 To tbDatos.Rows.Count - 1
                    If tbDatos.Rows(i)("ejer_0") <> 0 Or tbDatos.Rows(i)("ejer_1") <> 0 Then
                        fila = fila + 1
                        With .Range("A" & fila & ":G" & fila)
                            .Merge(True)
                            .Value = "         (" & tbDatos.Rows(i)("cuenta") & ") " & tbDatos.Rows(i)("descripcion")
                        End With
                        If tbDatos.Rows(i)("ejer_1") <> 0 Then .Range("H" & fila).Value = -tbDatos.Rows(i)("ejer_1") : .Range("H" & fila).NumberFormat = "###0.00"
                        If tbDatos.Rows(i)("ejer_0") <> 0 Then .Range("I" & fila).Value = -tbDatos.Rows(i)("ejer_0") : .Range("I" & fila).NumberFormat = "###0.00"
                    End If
                Next
                ' A tax heading with no kept rows gets 0 here. D) then adds that 0, and its value
                ' equals C) even though fs17 is part of the formula.
                .Range("H" & fs17).Value = IIf(fila > fs17, "=SUM(H" & fs17 + 1 & ":H" & fila & ")", 0)
                .Range("H" & fs17).Font.Bold = True
                .Range("I" & fs17).Value = IIf(fila > fs17, "=SUM(I" & fs17 + 1 & ":I" & fila & ")", 0)
                .Range("I" & fs17).Font.Bold = True
            End If
            ' 94 is reported whether or not the tax section was written.
            bgwLegalizacion.ReportProgress(94)

            ' sAcu11 and sAcu22 build result D) from C) and the tax subtotal. With no tax rows, D)
            ' is just C)'s row, such as "=H28". With C) on row 28 and the tax heading on row 29,
            ' it is "=H28+H29".
            Dim sAcu11 As String = "="
            Dim sAcu22 As String = "="
            ' fFilaC is set just above in every run, so D) always starts with C)'s row.
            If fFilaC <> 0 Then
                If sAcu11 <> "=" Then sAcu11 = sAcu11 & "+"
                If sAcu22 <> "=" Then sAcu22 = sAcu22 & "+"
                sAcu11 = sAcu11 & "H" & fFilaC
                sAcu22 = sAcu22 & "I" & fFilaC
            End If
            ' The tax subtotal is appended only when its heading was written, which makes it the
            ' second and last term.
            If fs17 <> 0 Then
                If sAcu11 <> "=" Then sAcu11 = sAcu11 & "+"
                If sAcu22 <> "=" Then sAcu22 = sAcu22 & "+"
                sAcu11 = sAcu11 & "H" & fs17
                sAcu22 = sAcu22 & "I" & fs17
            End If
            ' D) is the last line written, and its row is not kept because nothing refers to it.
            fila = fila + 1
            ' D) takes the row after the last tax detail line, or the row after C) when there is
            ' no tax section.
            With .Range("A" & fila & ":G" & fila)
                .Merge(True)
                .Value = "D) RESULTADO DEL EJERCICIO"
                .Font.Bold = True
            End With
            With .Range("H" & fila)
                ' D) is the final formula on the sheet. Through C), A) and B), its value depends
                ' on every subtotal written above.
                .Value = sAcu11
                .Font.Bold = True
            End With
            With .Range("I" & fila)
                .Value = sAcu22
                .Font.Bold = True
            End With
        End With
        ' 95 is the last progress value this sheet reports.
        bgwLegalizacion.ReportProgress(95)
    End Sub

End Module
