' Builds a profit and loss statement on an Excel worksheet for one company and one year. It writes
' the accounts as labelled lines with two columns of figures, and every subtotal and result is a
' live spreadsheet formula. A single routine writes a title block, then asks sqlPyg for one group
' of accounts per numbered section and records the row where each section header landed. Those
' recorded rows feed four result lines built as formula strings: A from the first twelve sections,
' B from the five financial sections, C from A and B, and D from C and the tax section. One
' running row counter, shared by every block, fixes the layout, so the blocks must run in the
' order written.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Module modLegalizaciones
    ''' <summary>
    ''' Writes into exHoja from row 1 downward and nothing is cleared first, so only the cells it
    ''' writes are overwritten. rwEmpresa must provide the cif, nombre, apellido1 and apellido2
    ''' fields read for the company line. ejercicio is printed over column H, with ejercicio - 1
    ''' printed over column I, and it is passed unchanged to every sqlPyg call. Because all totals
    ''' are formulas, editing a figure cell afterwards recalculates its section subtotal and every
    ''' result line above the edit point that refers to it.
    ''' </summary>
    Private Sub cuentaPyG(ByVal exHoja As Excel.Worksheet, ByVal rwEmpresa As DataRow, ByVal ejercicio As Integer)
        ' i is the single row cursor for the whole sheet. Every block increments it before
        ' writing, so after any block it names the last row used and the next block starts on the
        ' row below. Each section's header row is captured from it, and those captured numbers are
        ' what the result formulas point at.
        Dim i As Integer = 1
        ' Merge(True) merges across each row of the range separately. With the one-row range
        ' A1:I1, the title becomes one cell spanning all nine columns, centred over both the label
        ' and the figure columns.
        With exHoja.Range("A" & i & ":" & "I" & i)
            .Merge(True)
            .Value = "Cuenta de Pérdidas y Ganancias"
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        ' Row 2 holds the company identification: the caption "Empresa:" in A and the identity
        ' text merged across B:I.
        i += 1
        With exHoja
            With .Range("A" & i)
                .Value = "Empresa:"
                .Font.Bold = True
            End With
            With .Range("B" & i & ":" & "I" & i)
                .Merge(True)
                ' The parts are concatenated first and trimmed last, so only spaces at the two
                ' ends are removed. For example, cif X1, nombre N, apellido1 P and an empty
                ' apellido2 build "X1 - N P ", which is written as "X1 - N P". An empty apellido1
                ' with apellido2 present keeps the double space in the middle.
                .Value = (rwEmpresa!cif & " - " & rwEmpresa!nombre & " " & rwEmpresa!apellido1 & " " & rwEmpresa!apellido2).ToString().Trim()
            End With
        End With
        ' Row 3 is the column header row. The label area A:G is left blank, the two year headings
        ' go in H and I, and a border underneath separates the headings from the body that starts
        ' on row 4.
        i += 1
        ''Title del Balance
        With exHoja
            With .Range("A" & i & ":" & "G" & i)
                .Merge(True)
                .Value = ""
                .Font.Bold = True
            End With
            With .Range("H" & i)
                .Merge(True)
                ' Column H is headed with ejercicio itself; every section below writes its negated
                ' ejer_1 amounts into this column.
                .Value = ejercicio
                .Font.Bold = True
            End With
            With .Range("I" & i)
                .Merge(True)
                .Value = ejercicio - 1
                .Font.Bold = True
            End With   'ALMACENARMOS EN I EL EJERCICIO SALDO INICIAL
            ' xlEdgeBottom on the multi-cell range draws one continuous medium line along the
            ' bottom edge of all nine columns of row 3.
            With .Range("A" & i & ":" & "I" & i).Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = Excel.XlLineStyle.xlContinuous
                .Weight = Excel.XlBorderWeight.xlMedium
            End With
        End With
        ' dtCuentas is reused by every section and replaced by each sqlPyg call; loopCta indexes
        ' its rows. Each returned table is read through the columns cuenta, descripcion, ejer_0
        ' and ejer_1, so the query must supply all four.
        Dim dtCuentas As DataTable, loopCta As Integer
        '1er elemento de la CUENTA DE PÉRDIDAS Y GANANCIAS Letra A
        dtCuentas = sqlPyg("700,701,702,703,704,705,706,708,709", ejercicio)
        ' A VB local Integer starts at 0 and stays 0 if the section is skipped. Since the body
        ' starts on row 4, no real header row can be 0, and the A) block uses 0 to mean the
        ' section is absent and leaves it out of its formula.
        Dim intImporteNetoCN As Integer
        ' A query that returns rows whose amounts are all zero still prints the section header,
        ' with "=0" as both subtotals.
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "1. Importe neto de la cifra de negocios."
                    .Font.Bold = True
                End With
                ' Records the header row before any detail row moves i; both the subtotal range
                ' below and the A) result refer back to this number.
                intImporteNetoCN = i
                ' Runs over every returned row in the table's order; no sorting happens here, so
                ' the printed order is whatever sqlPyg returns.
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    ' The ! operator reads the column by name through the row's default indexer,
                    ' and the comparisons with 0 are late-bound on the returned Object. A line is
                    ' printed only when at least one year is non-zero. VB's Or evaluates both
                    ' sides, so both fields are read for every row.
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        ' Each printed account moves i down one row before writing, so detail
                        ' lines sit directly under their header with no gaps.
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            ' The label is indented with spaces and shows the account code in
                            ' parentheses followed by its description, in the form "(cuenta)
                            ' descripcion".
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        ' Each figure is written only when non-zero, so a year with no amount
                        ' leaves an empty cell instead of 0.00. SUM skips empty cells, so the
                        ' subtotal is unaffected.
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            ' The amount is negated on the way to the sheet: an ejer_1 of -2500
                            ' shows as 2500, and one of 800 shows as -800. The negation is
                            ' late-bound on the Object read from the row.
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            ' "###0.00" shows two decimals and no thousands separator, so 12345.6
                            ' displays as 12345.60.
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            ' ejer_0 is negated in the same way and goes to column I, beside the
                            ' ejer_1 figure of the same account.
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                ' The subtotal sums the rows from the one after the header down to i. With the
                ' header on row 4 and details on rows 5 to 7, H4 receives "=SUM(H5:H7)". If no
                ' detail line passed the non-zero filter, i still equals the header row, and "=0"
                ' is written instead. The alternative, SUM(H5:H4), spans H4:H5 and would include
                ' the cell itself.
                .Range("H" & intImporteNetoCN).Value = If(i = intImporteNetoCN, "=0", "=SUM(H" & intImporteNetoCN + 1 & ":H" & i & ")")
                .Range("H" & intImporteNetoCN).Font.Bold = True
                .Range("I" & intImporteNetoCN).Value = If(i = intImporteNetoCN, "=0", "=SUM(I" & intImporteNetoCN + 1 & ":I" & i & ")")
                .Range("I" & intImporteNetoCN).Font.Bold = True
            End With
        End If
        ' Section 2 follows the same steps with its own three codes. Its header row, if written,
        ' stays in intAcumulacionExistencias for the A) formula.
        dtCuentas = sqlPyg("71,6930,7930", ejercicio)
        Dim intAcumulacionExistencias As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "2. Variacion de existencias de productos terminados y en curso de fabricación."
                    .Font.Bold = True
                End With
                ' Captured before the loop for the same reason as in section 1: once detail rows
                ' are written, i no longer points at the header.
                intAcumulacionExistencias = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                ' The same empty-section guard as section 1 applies: a header with no printed
                ' detail lines gets "=0" in both columns rather than a range covering its own row.
                .Range("H" & intAcumulacionExistencias).Value = If(i = intAcumulacionExistencias, "=0", "=SUM(H" & intAcumulacionExistencias + 1 & ":H" & i & ")")
                .Range("H" & intAcumulacionExistencias).Font.Bold = True
                .Range("I" & intAcumulacionExistencias).Value = If(i = intAcumulacionExistencias, "=0", "=SUM(I" & intAcumulacionExistencias + 1 & ":I" & i & ")")
                .Range("I" & intAcumulacionExistencias).Font.Bold = True
            End With
        End If
        ' Section 3 passes a single code, still in the comma-separated form sqlPyg receives
        ' elsewhere, just with one entry.
        dtCuentas = sqlPyg("73", ejercicio)
        Dim intTrabajoRealizadoEmpresa As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "3. Trabajos realizados por la empresa para su activo."
                    .Font.Bold = True
                End With
                intTrabajoRealizadoEmpresa = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intTrabajoRealizadoEmpresa).Value = If(i = intTrabajoRealizadoEmpresa, "=0", "=SUM(H" & intTrabajoRealizadoEmpresa + 1 & ":H" & i & ")")
                .Range("H" & intTrabajoRealizadoEmpresa).Font.Bold = True
                .Range("I" & intTrabajoRealizadoEmpresa).Value = If(i = intTrabajoRealizadoEmpresa, "=0", "=SUM(I" & intTrabajoRealizadoEmpresa + 1 & ":I" & i & ")")
                .Range("I" & intTrabajoRealizadoEmpresa).Font.Bold = True
            End With
        End If
        ' Section 4 passes thirteen codes in one call. All matching rows come back as one table
        ' and print under a single header with a single subtotal.
        dtCuentas = sqlPyg("600,601,602,607,608,609,61,6932,6933,606,7931,7932,7933", ejercicio)
        Dim intAprovisionamientos As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "4. Aprovisionamientos."
                    .Font.Bold = True
                End With
                intAprovisionamientos = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intAprovisionamientos).Value = If(i = intAprovisionamientos, "=0", "=SUM(H" & intAprovisionamientos + 1 & ":H" & i & ")")
                .Range("H" & intAprovisionamientos).Font.Bold = True
                .Range("I" & intAprovisionamientos).Value = If(i = intAprovisionamientos, "=0", "=SUM(I" & intAprovisionamientos + 1 & ":I" & i & ")")
                .Range("I" & intAprovisionamientos).Font.Bold = True
            End With
        End If
        ' Section 5 negates its amounts exactly as the expense sections do. The sign shown depends
        ' only on the stored sign, not on whether the heading names income or expense.
        dtCuentas = sqlPyg("740,747,75", ejercicio)
        Dim intOtrosIngresosExplotacion As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "5. Otros ingresos de la explotación."
                    .Font.Bold = True
                End With
                intOtrosIngresosExplotacion = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intOtrosIngresosExplotacion).Value = If(i = intOtrosIngresosExplotacion, "=0", "=SUM(H" & intOtrosIngresosExplotacion + 1 & ":H" & i & ")")
                .Range("H" & intOtrosIngresosExplotacion).Font.Bold = True
                .Range("I" & intOtrosIngresosExplotacion).Value = If(i = intOtrosIngresosExplotacion, "=0", "=SUM(I" & intOtrosIngresosExplotacion + 1 & ":I" & i & ")")
                .Range("I" & intOtrosIngresosExplotacion).Font.Bold = True
            End With
        End If
        ' Section 6 keeps its header row in intGastosPersonal. The A) formula adds it with a plus
        ' like every other section, so the negation at write time is the only place signs are set.
        dtCuentas = sqlPyg("64,7950,7957", ejercicio)
        Dim intGastosPersonal As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "6. Gastos de personal."
                    .Font.Bold = True
                End With
                intGastosPersonal = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intGastosPersonal).Value = If(i = intGastosPersonal, "=0", "=SUM(H" & intGastosPersonal + 1 & ":H" & i & ")")
                .Range("H" & intGastosPersonal).Font.Bold = True
                .Range("I" & intGastosPersonal).Value = If(i = intGastosPersonal, "=0", "=SUM(I" & intGastosPersonal + 1 & ":I" & i & ")")
                .Range("I" & intGastosPersonal).Font.Bold = True
            End With
        End If
        ' Section 7 passes ten codes. Its subtotal, like every other, is a plain SUM of the
        ' negated figures written beneath it.
        dtCuentas = sqlPyg("62,631,634,636,639,65,694,695,794,7954", ejercicio)
        Dim intOtrosGastosExplotacion As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "7. Otros gastos de la explotación."
                    .Font.Bold = True
                End With
                intOtrosGastosExplotacion = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intOtrosGastosExplotacion).Value = If(i = intOtrosGastosExplotacion, "=0", "=SUM(H" & intOtrosGastosExplotacion + 1 & ":H" & i & ")")
                .Range("H" & intOtrosGastosExplotacion).Font.Bold = True
                .Range("I" & intOtrosGastosExplotacion).Value = If(i = intOtrosGastosExplotacion, "=0", "=SUM(I" & intOtrosGastosExplotacion + 1 & ":I" & i & ")")
                .Range("I" & intOtrosGastosExplotacion).Font.Bold = True
            End With
        End If
        ' Section 8 passes the single code "68"; when no rows come back,
        ' intAmortizacionInmovilizado stays 0 and A) leaves it out.
        dtCuentas = sqlPyg("68", ejercicio)
        Dim intAmortizacionInmovilizado As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "8. Amortización de inmobilizado."
                    .Font.Bold = True
                End With
                intAmortizacionInmovilizado = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intAmortizacionInmovilizado).Value = If(i = intAmortizacionInmovilizado, "=0", "=SUM(H" & intAmortizacionInmovilizado + 1 & ":H" & i & ")")
                .Range("H" & intAmortizacionInmovilizado).Font.Bold = True
                .Range("I" & intAmortizacionInmovilizado).Value = If(i = intAmortizacionInmovilizado, "=0", "=SUM(I" & intAmortizacionInmovilizado + 1 & ":I" & i & ")")
                .Range("I" & intAmortizacionInmovilizado).Font.Bold = True
            End With
        End If
        ' Section 9 passes one code and follows the same header, detail and subtotal steps.
        dtCuentas = sqlPyg("746", ejercicio)
        Dim intImputacionSubvenciones As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "9. Imputación de subvenciones de inmovilizado no financiero y otras"
                    .Font.Bold = True
                End With
                intImputacionSubvenciones = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intImputacionSubvenciones).Value = If(i = intImputacionSubvenciones, "=0", "=SUM(H" & intImputacionSubvenciones + 1 & ":H" & i & ")")
                .Range("H" & intImputacionSubvenciones).Font.Bold = True
                .Range("I" & intImputacionSubvenciones).Value = If(i = intImputacionSubvenciones, "=0", "=SUM(I" & intImputacionSubvenciones + 1 & ":I" & i & ")")
                .Range("I" & intImputacionSubvenciones).Font.Bold = True
            End With
        End If
        ' Section 10 passes three codes; its header row goes to intExcesosProvisiones for the A)
        ' result.
        dtCuentas = sqlPyg("7951,7952,7955", ejercicio)
        Dim intExcesosProvisiones As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "10. Excesos de provisiones."
                    .Font.Bold = True
                End With
                intExcesosProvisiones = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intExcesosProvisiones).Value = If(i = intExcesosProvisiones, "=0", "=SUM(H" & intExcesosProvisiones + 1 & ":H" & i & ")")
                .Range("H" & intExcesosProvisiones).Font.Bold = True
                .Range("I" & intExcesosProvisiones).Value = If(i = intExcesosProvisiones, "=0", "=SUM(I" & intExcesosProvisiones + 1 & ":I" & i & ")")
                .Range("I" & intExcesosProvisiones).Font.Bold = True
            End With
        End If
        ' Section 11 passes twelve codes in one call, so the mix of gains and losses listed under
        ' this heading nets out inside one SUM.
        dtCuentas = sqlPyg("670,671,672,690,691,692,770,771,772,790,791,792", ejercicio)
        Dim intDeterioroResultadoInmovilizado As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "11. Deterioro y resultado por enajenaciones del inmovilizdo."
                    .Font.Bold = True
                End With
                intDeterioroResultadoInmovilizado = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intDeterioroResultadoInmovilizado).Value = If(i = intDeterioroResultadoInmovilizado, "=0", "=SUM(H" & intDeterioroResultadoInmovilizado + 1 & ":H" & i & ")")
                .Range("H" & intDeterioroResultadoInmovilizado).Font.Bold = True
                .Range("I" & intDeterioroResultadoInmovilizado).Value = If(i = intDeterioroResultadoInmovilizado, "=0", "=SUM(I" & intDeterioroResultadoInmovilizado + 1 & ":I" & i & ")")
                .Range("I" & intDeterioroResultadoInmovilizado).Font.Bold = True
            End With
        End If
        ' Section 12 is the last section gathered into A). Any new operating section must be
        ' written before the A) block and have its own row variable tested there, or it will be
        ' printed but left out of the result.
        dtCuentas = sqlPyg("778,678", ejercicio)
        Dim intOtrosResultados As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "12 Otros resultados."
                    .Font.Bold = True
                End With
                intOtrosResultados = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intOtrosResultados).Value = If(i = intOtrosResultados, "=0", "=SUM(H" & intOtrosResultados + 1 & ":H" & i & ")")
                .Range("H" & intOtrosResultados).Font.Bold = True
                .Range("I" & intOtrosResultados).Value = If(i = intOtrosResultados, "=0", "=SUM(I" & intOtrosResultados + 1 & ":I" & i & ")")
                .Range("I" & intOtrosResultados).Font.Bold = True
            End With
        End If
        ' This row becomes A) and is kept in intPnG1 so the C) formula can refer to it.
        Dim intPnG1 As Integer
        With exHoja
            Dim strPositivo As String = "=", strNegativo As String = "="
            ' Every section test below follows one rule. A section is skipped when its header row
            ' is 0; otherwise a "+" is added if a reference is already there, followed by the cell
            ' reference. With sections 1, 4 and 7 on rows 4, 9 and 15, the strings end as
            ' "=H4+H9+H15" and "=I4+I9+I15".
            If intImporteNetoCN <> 0 Then
                ' Comparing against the bare "=" tells whether a reference is already present, so
                ' the first reference is never preceded by a plus sign.
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intImporteNetoCN
                strNegativo = strNegativo & "I" & intImporteNetoCN
            End If
            If intAcumulacionExistencias <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intAcumulacionExistencias
                strNegativo = strNegativo & "I" & intAcumulacionExistencias
            End If
            If intTrabajoRealizadoEmpresa <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intTrabajoRealizadoEmpresa
                strNegativo = strNegativo & "I" & intTrabajoRealizadoEmpresa
            End If
            If intAprovisionamientos <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intAprovisionamientos
                strNegativo = strNegativo & "I" & intAprovisionamientos
            End If
            If intOtrosIngresosExplotacion <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intOtrosIngresosExplotacion
                strNegativo = strNegativo & "I" & intOtrosIngresosExplotacion
            End If
            If intGastosPersonal <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intGastosPersonal
                strNegativo = strNegativo & "I" & intGastosPersonal
            End If
            If intOtrosGastosExplotacion <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intOtrosGastosExplotacion
                strNegativo = strNegativo & "I" & intOtrosGastosExplotacion
            End If
            If intAmortizacionInmovilizado <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intAmortizacionInmovilizado
                strNegativo = strNegativo & "I" & intAmortizacionInmovilizado
            End If
            If intImputacionSubvenciones <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intImputacionSubvenciones
                strNegativo = strNegativo & "I" & intImputacionSubvenciones
            End If
            If intExcesosProvisiones <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intExcesosProvisiones
                strNegativo = strNegativo & "I" & intExcesosProvisiones
            End If
            If intDeterioroResultadoInmovilizado <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intDeterioroResultadoInmovilizado
                strNegativo = strNegativo & "I" & intDeterioroResultadoInmovilizado
            End If
            If intOtrosResultados <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intOtrosResultados
                strNegativo = strNegativo & "I" & intOtrosResultados
            End If
            ' The A) line goes on the row right after the last section written, labelled across
            ' A:G like the section headers.
            i += 1
            With .Range("A" & i & ":" & "G" & i)
                .Merge(True)
                .Value = "A) RESULTADO DE LA EXPLOTACIÓN"
                .Font.Bold = True
            End With
            ' Assigned on every run, so intPnG1 is never 0 when the C) block tests it.
            intPnG1 = i
            With .Range("H" & i)
                ' If no operating section produced a header, the string is still the bare "=",
                ' which is not a complete formula, so "=0" is written instead.
                .Value = If(strPositivo = "=", "=0", strPositivo)
                .Font.Bold = True
            End With
            With .Range("I" & i)
                .Value = If(strNegativo = "=", "=0", strNegativo)
                .Font.Bold = True
            End With
        End With
        ' The financial sections start here; their header rows go into separate variables that
        ' only the B) block reads, keeping them out of A).
        Dim intIngresosFinancieros As Integer
        ' This section is labelled "12 Ingresos financieros." and is the first of the five
        ' sections gathered into B).
        dtCuentas = sqlPyg("760,761,762,767,769", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "12 Ingresos financieros."
                    .Font.Bold = True
                End With
                intIngresosFinancieros = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                ' Same guard as the operating sections: "=0" when no account in this section had a
                ' non-zero amount.
                .Range("H" & intIngresosFinancieros).Value = If(i = intIngresosFinancieros, "=0", "=SUM(H" & intIngresosFinancieros + 1 & ":H" & i & ")")
                .Range("H" & intIngresosFinancieros).Font.Bold = True
                .Range("I" & intIngresosFinancieros).Value = If(i = intIngresosFinancieros, "=0", "=SUM(I" & intIngresosFinancieros + 1 & ":I" & i & ")")
                .Range("I" & intIngresosFinancieros).Font.Bold = True
            End With
        End If
        ' Section 13 passes six codes; its header row goes to intGastosFinancieros for the B)
        ' formula.
        dtCuentas = sqlPyg("660,661,662,664,665,669", ejercicio)
        Dim intGastosFinancieros As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "13. Gastos financieros."
                    .Font.Bold = True
                End With
                intGastosFinancieros = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intGastosFinancieros).Value = If(i = intGastosFinancieros, "=0", "=SUM(H" & intGastosFinancieros + 1 & ":H" & i & ")")
                .Range("H" & intGastosFinancieros).Font.Bold = True
                .Range("I" & intGastosFinancieros).Value = If(i = intGastosFinancieros, "=0", "=SUM(I" & intGastosFinancieros + 1 & ":I" & i & ")")
                .Range("I" & intGastosFinancieros).Font.Bold = True
            End With
        End If
        ' Section 14 passes two codes and follows the standard header, detail and subtotal steps.
        dtCuentas = sqlPyg("663,763", ejercicio)
        Dim intVariacionValorRazonableInstrumentos As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "14. Variación de valor razonable en instruentos financieros."
                    .Font.Bold = True
                End With
                intVariacionValorRazonableInstrumentos = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intVariacionValorRazonableInstrumentos).Value = If(i = intVariacionValorRazonableInstrumentos, "=0", "=SUM(H" & intVariacionValorRazonableInstrumentos + 1 & ":H" & i & ")")
                .Range("H" & intVariacionValorRazonableInstrumentos).Font.Bold = True
                .Range("I" & intVariacionValorRazonableInstrumentos).Value = If(i = intVariacionValorRazonableInstrumentos, "=0", "=SUM(I" & intVariacionValorRazonableInstrumentos + 1 & ":I" & i & ")")
                .Range("I" & intVariacionValorRazonableInstrumentos).Font.Bold = True
            End With
        End If
        ' Section 15 passes two codes; when both come back with zero amounts, only the header and
        ' "=0" subtotals appear.
        dtCuentas = sqlPyg("668,768", ejercicio)
        Dim intDiferenciasCambio As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "15. Diferencias de cambio"
                    .Font.Bold = True
                End With
                intDiferenciasCambio = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intDiferenciasCambio).Value = If(i = intDiferenciasCambio, "=0", "=SUM(H" & intDiferenciasCambio + 1 & ":H" & i & ")")
                .Range("H" & intDiferenciasCambio).Font.Bold = True
                .Range("I" & intDiferenciasCambio).Value = If(i = intDiferenciasCambio, "=0", "=SUM(I" & intDiferenciasCambio + 1 & ":I" & i & ")")
                .Range("I" & intDiferenciasCambio).Font.Bold = True
            End With
        End If
        ' Section 16 passes fifteen codes, the longest list in the statement, all printed under
        ' one header with one subtotal.
        dtCuentas = sqlPyg("666,667,673,675,696,697,698,699,766,773,775,796,797,798,799", ejercicio)
        Dim intDeterioroResultadoInstrumentos As Integer
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "16. Deterioro y resultado por enajenaciones de instrumentos financieros"
                    .Font.Bold = True
                End With
                intDeterioroResultadoInstrumentos = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                .Range("H" & intDeterioroResultadoInstrumentos).Value = If(i = intDeterioroResultadoInstrumentos, "=0", "=SUM(H" & intDeterioroResultadoInstrumentos + 1 & ":H" & i & ")")
                .Range("H" & intDeterioroResultadoInstrumentos).Font.Bold = True
                .Range("I" & intDeterioroResultadoInstrumentos).Value = If(i = intDeterioroResultadoInstrumentos, "=0", "=SUM(I" & intDeterioroResultadoInstrumentos + 1 & ":I" & i & ")")
                .Range("I" & intDeterioroResultadoInstrumentos).Font.Bold = True
            End With
        End If
        ' This row becomes B) and is kept in intPnG2 for the C) formula.
        Dim intPnG2 As Integer
        With exHoja
            ' Declaring the strings again is allowed because each With block is its own scope. The
            ' new declarations reset both strings to "=", so nothing from the A) formula carries
            ' over.
            Dim strPositivo As String = "=", strNegativo As String = "="
            ' Only the five financial sections are gathered here, each again through its header
            ' row's subtotal cells, so B) adds at most five subtotals.
            If intIngresosFinancieros <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intIngresosFinancieros
                strNegativo = strNegativo & "I" & intIngresosFinancieros
            End If
            If intGastosFinancieros <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intGastosFinancieros
                strNegativo = strNegativo & "I" & intGastosFinancieros
            End If
            If intVariacionValorRazonableInstrumentos <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intVariacionValorRazonableInstrumentos
                strNegativo = strNegativo & "I" & intVariacionValorRazonableInstrumentos
            End If
            If intDiferenciasCambio <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intDiferenciasCambio
                strNegativo = strNegativo & "I" & intDiferenciasCambio
            End If
            If intDeterioroResultadoInstrumentos <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intDeterioroResultadoInstrumentos
                strNegativo = strNegativo & "I" & intDeterioroResultadoInstrumentos
            End If
            ' B) is written even when every financial section was skipped, in which case its cells
            ' hold "=0". This guarantees the C) block always has a B) row to refer to.
            i += 1
            With .Range("A" & i & ":" & "G" & i)
                .Merge(True)
                .Value = "B) RESULTADO FINANCIERO"
                .Font.Bold = True
            End With
            ' Assigned on every run, like intPnG1, so it is never 0 when tested below.
            intPnG2 = i
            With .Range("H" & i)
                .Value = If(strPositivo = "=", "=0", strPositivo)
                .Font.Bold = True
            End With
            With .Range("I" & i)
                .Value = If(strNegativo = "=", "=0", strNegativo)
                .Font.Bold = True
            End With
        End With
        ' This row becomes C) and is kept in intPnG3 for the D) formula.
        Dim intPnG3 As Integer
        With exHoja
            Dim strPositivo As String = "=", strNegativo As String = "="
            ' Both intPnG1 and intPnG2 were assigned on every run, so both tests pass. With A) on
            ' row 20 and B) on row 27, the strings become "=H20+H27" and "=I20+I27".
            If intPnG1 <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intPnG1
                strNegativo = strNegativo & "I" & intPnG1
            End If
            If intPnG2 <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intPnG2
                strNegativo = strNegativo & "I" & intPnG2
            End If
            i += 1
            With .Range("A" & i & ":" & "G" & i)
                .Merge(True)
                .Value = "C) RESULTADO ANTES DE IMPUESTOS"
                .Font.Bold = True
            End With
            ' Assigned on every run, so the D) block always finds a non-zero C) row.
            intPnG3 = i
            With .Range("H" & i)
                ' No "=0" fallback is applied here; both references are always present, so the
                ' string is never a bare "=".
                .Value = strPositivo
                .Font.Bold = True
            End With
            With .Range("I" & i)
                .Value = strNegativo
                .Font.Bold = True
            End With
        End With
        ' The tax section is placed below C), and only D) refers to its header row. It follows the
        ' same query, header, detail and subtotal steps as the other sections.
        Dim intImpuestos As Integer
        ' Three codes; when sqlPyg returns no rows, intImpuestos stays 0 and D) reduces to the C)
        ' cell alone.
        dtCuentas = sqlPyg("630,633,638", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                i += 1
                With .Range("A" & i & ":" & "G" & i)
                    .Merge(True)
                    .Value = "17. Impuestos sobre beneficios."
                    .Font.Bold = True
                End With
                intImpuestos = i
                For loopCta = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Or dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                        i += 1
                        With .Range("A" & i & ":" & "G" & i)
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(loopCta)!cuenta & ") " & dtCuentas.Rows(loopCta)!descripcion
                        End With
                        If dtCuentas.Rows(loopCta)!ejer_1 <> 0 Then
                            .Range("H" & i).Value = -dtCuentas.Rows(loopCta)!ejer_1
                            .Range("H" & i).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(loopCta)!ejer_0 <> 0 Then
                            .Range("I" & i).Value = -dtCuentas.Rows(loopCta)!ejer_0
                            .Range("I" & i).NumberFormat = "###0.00"
                        End If
                    End If
                Next
                ' Same guard: a tax header with no non-zero accounts gets "=0" in both columns.
                .Range("H" & intImpuestos).Value = If(i = intImpuestos, "=0", "=SUM(H" & intImpuestos + 1 & ":H" & i & ")")
                .Range("H" & intImpuestos).Font.Bold = True
                .Range("I" & intImpuestos).Value = If(i = intImpuestos, "=0", "=SUM(I" & intImpuestos + 1 & ":I" & i & ")")
                .Range("I" & intImpuestos).Font.Bold = True
            End With
        End If
        ' D) is the last row written and gets no row variable, since nothing below refers to it.
        With exHoja
            ' Fresh strings again; the With block scope lets the same names restart at "=".
            Dim strPositivo As String = "=", strNegativo As String = "="
            ' intPnG3 is always non-zero, so D) always starts with the C) cell, and the tax header
            ' is added only when that section was written. With C) on row 28 and taxes on row 29,
            ' the formulas are "=H28+H29" and "=I28+I29". Without taxes they are just "=H28" and
            ' "=I28".
            If intPnG3 <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intPnG3
                strNegativo = strNegativo & "I" & intPnG3
            End If
            If intImpuestos <> 0 Then
                If strPositivo <> "=" Then strPositivo = strPositivo & "+"
                If strNegativo <> "=" Then strNegativo = strNegativo & "+"
                strPositivo = strPositivo & "H" & intImpuestos
                strNegativo = strNegativo & "I" & intImpuestos
            End If
            ' The D) label spans A:G like every other result line.
            i += 1
            With .Range("A" & i & ":" & "G" & i)
                .Merge(True)
                .Value = "D) RESULTADO DEL EJERCICIO"
                .Font.Bold = True
            End With
            ' No number format is set on any subtotal or result cell, so these cells keep whatever
            ' format the sheet already has, unlike the "###0.00" detail figures.
            With .Range("H" & i)
                .Value = strPositivo
                .Font.Bold = True
            End With
            With .Range("I" & i)
                .Value = strNegativo
                .Font.Bold = True
            End With
        End With
    End Sub
End Module
