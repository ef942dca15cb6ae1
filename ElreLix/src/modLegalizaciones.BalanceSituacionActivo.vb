' Builds the assets half of a balance sheet on an Excel worksheet through Office interop. Each
' group of accounts is fetched with sqlSituacion and laid out as indented labels with two amount
' columns, and every total is a live formula rather than a computed number. Control runs straight
' down the sheet: title and company rows, block A with six sections, block B with seven sections
' where III nests three groups, then the grand total. A single counter, fila, moves the cursor,
' and each section keeps its header row in its own variable, left at 0 when the section is
' skipped. The totals are written after their sections, because they reference header rows that
' are only fixed once those sections exist.
Imports System.Globalization.CultureInfo
Imports Excel = Microsoft.Office.Interop.Excel
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop.Excel
Imports Bibliotecas
Partial Module modLegalizaciones

    ''' <summary>
    ''' Writes the assets balance downward from row 1, overwriting whatever the rows already hold.
    ''' Labels go in A:G, merged on each row, and the amounts go in H and I. rwEmpresa must carry
    ''' cif, nombre, apellido1 and apellido2. Every table from sqlSituacion must carry cuenta,
    ''' descripcion, ejer_0 and ejer_1. Each section takes one header row plus one row for each
    ''' account with a nonzero amount, and sections appear in the order their queries run.
    ''' </summary>
    Private Sub balanceSituacionActivo(ByVal exHoja As Excel.Worksheet, ByVal rwEmpresa As DataRow, ByVal ejercicio As Integer)
        ' fila changes only through fila += 1, so rows are filled strictly top to bottom. The only
        ' cells written out of order are header cells that receive subtotals later through their
        ' saved row numbers.
        Dim fila As Integer = 1
        ' The title is the only row in the method that sets a font size. Every later label keeps
        ' the sheet's default size and is set apart by bold and by leading spaces instead.
        With exHoja.Range("A" & CStr(fila) & ":G" & CStr(fila))
            ' Merge(True) merges across each row separately, so A:G becomes one label cell per
            ' row, and a multi-row range would not collapse into a single block.
            .Merge(True)
            .Value = "Balance situacion"
            .Font.Bold = True
            .Font.Size = 24
            ' Excel.Constants comes through the Excel alias import. The border enums further down
            ' resolve through the plain namespace import of the same library.
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With

        ' Row 2 holds the company line, with a bold caption in A and the identity text beside it.
        fila += 1
        With exHoja
            With .Range("A" & CStr(fila))
                .Value = "Empresa:"
                .Font.Bold = True
            End With
            ' The merge starts at B rather than A because A already holds the caption on this row.
            With .Range("B" & CStr(fila) & ":G" & CStr(fila))
                .Merge(True)
                ' Trim removes only the leading and trailing spaces. Empty surname fields at the
                ' end leave no trailing blanks, but an empty apellido1 followed by a filled
                ' apellido2 still leaves two spaces inside the text.
                .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
            End With
        End With

        ' Row 3 is the column header row, with the block label across A:G and the two year numbers
        ' in H and I.
        fila += 1
        With exHoja
            With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                .Merge(True)
                .Value = "ACTIVO"
                .Font.Bold = True
            End With
            With .Range("H" & CStr(fila))
                .Merge(True)
                .Value = ejercicio
                .Font.Bold = True
            End With
            With .Range("I" & CStr(fila))
                .Merge(True)
                .Value = ejercicio - 1
                .Font.Bold = True
            End With

            ' The medium bottom border runs across A:I, so it underlines both the labels and the
            ' year columns and separates the header rows from the body.
            With exHoja.Range("A" & CStr(fila) & ":I" & CStr(fila)).Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlMedium
            End With
        End With

        ' Row 4 always holds the A block label, so filaA is always 4. When the first section is
        ' written, its header lands on row 5.
        fila += 1
        With exHoja.Range("A" & CStr(fila) & ":G" & CStr(fila))
            .Merge(True)
            .Value = "A) ACTIVO NO CORRIENTE"
            .Font.Bold = True
        End With

        ' The A header row is reserved here, and its total is filled in only after all six
        ' sections, since their row numbers are not known until then. Each section puts its SUM on
        ' its own header row, so the A total adds header rows only and never account rows, and
        ' nothing is counted twice.
        Dim filaA As Integer = fila
        ' These stay 0 when a section's query returns no rows, because VB initialises Integer to
        ' zero. Since fila starts at 1, row 0 can never be a real row, so the total formulas below
        ' use 0 to mean that a section was not written and leave it out.
        Dim filaI As Integer, filaII As Integer, filaIII As Integer, filaIV As Integer, filaV As Integer, filaVI As Integer

        ' Each section runs its own query with its own comma-separated list of account codes.
        ' Nothing here checks for an account returned under two lists, so such an account would be
        ' shown and summed in both sections.
        Dim dtCuentas As System.Data.DataTable = sqlSituacion("20,280,290", ejercicio)
        ' The Count check skips a section only when the query returned no rows at all. A table
        ' whose rows are all zero still gets a header, but that header gets no accounts and no
        ' subtotal.
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                ' The header takes the next row before any account rows. For the first section of
                ' block A the header is therefore row 5 and its accounts start at row 6.
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    I. Inmovilizado intangible."
                    .Font.Bold = True
                End With

                ' The header row number is kept so the subtotal can be written onto the same row
                ' as the section title once the account rows below it are known.
                filaI = fila
                ' sql0 and sql1 hold chains of cell references, not queries. They are built up one
                ' account row at a time, sql0 for column H and sql1 for column I.
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                ' Rows are visited in the order the table holds them, so the order of accounts on
                ' the sheet is whatever order sqlSituacion returns.
                For i = 0 To dtCuentas.Rows.Count - 1
                    ' Or evaluates both sides in VB, so ejer_0 and ejer_1 are both read for every
                    ' row. An account is shown when either year is nonzero, and one that is zero
                    ' in both years takes no sheet row at all.
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        ' fila advances only for accounts that pass the test. This keeps the shown
                        ' accounts on consecutive rows directly under their header, which the
                        ' range chain below depends on.
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            ' The label is the account code in parentheses followed by its
                            ' description. Its leading spaces indent it deeper than the section
                            ' and group titles, which marks it as the lowest level.
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        ' A zero amount leaves the cell empty instead of holding 0. SUM skips
                        ' blanks, so subtotals are unchanged, but the sheet shows a gap rather
                        ' than 0.00 for that year.
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            ' "###0.00" shows two decimals and no thousands separator, so 1234.5
                            ' displays as 1234.50 and -7 as -7.00. Only the display is rounded,
                            ' and the SUM formulas work on the stored amounts.
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        ' Cell references are chained with ":" rather than ",", and Excel's range
                        ' operator turns a chain such as "H5:H6:H8" into the single block H5:H8.
                        ' The SUM is right only because every account row of a section is written
                        ' on consecutive rows straight after its header. Any other row placed
                        ' between two accounts would fall inside that block and be added in.
                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        ' For accounts on rows 6, 7 and 8 the chains grow to "H6:H7:H8" and
                        ' "I6:I7:I8", so the header on row 5 receives =SUM(H6:H7:H8) and
                        ' =SUM(I6:I7:I8).
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                ' When no account in the section had a nonzero amount, sql0 is still empty, so no
                ' formula is written and the header's amount cells stay blank.
                If sql0 <> "" Then
                    ' The subtotal is written into the header's H cell, which was left empty when
                    ' the title was written, so the title and its subtotal share one row.
                    .Range("H" & CStr(filaI)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    ' Both chains are extended inside the same If, so sql1 is empty exactly when
                    ' sql0 is empty, and both subtotals are either written or skipped together.
                    .Range("I" & CStr(filaI)).Value = "=SUM(" & sql1 & ")"
                End If

            End With
        End If
        ' Same layout as section I. sql0 and sql1 are declared inside each section's With block,
        ' so every section starts with empty chains and cannot pick up cells from the one before.
        dtCuentas = sqlSituacion("21,281,291,23", ejercicio)
        ' dtCuentas is reassigned here, which replaces the table from section I. Only the account
        ' list and the row variable filaII differ from the section above.
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    II. Inmovilizado material."
                    .Font.Bold = True
                End With

                ' filaII is set only inside this If. An empty result keeps it at 0, and the A
                ' total then leaves this section out.
                filaII = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    ' For example, with the header on row 9 and accounts on rows 10 and 11, H9
                    ' receives =SUM(H10:H11).
                    .Range("H" & CStr(filaII)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaII)).Value = "=SUM(" & sql1 & ")"
                End If
            End With
        End If
        dtCuentas = sqlSituacion("22,282,292", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    III. Inversiones inmobiliarias."
                    .Font.Bold = True
                End With

                filaIII = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaIII)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaIII)).Value = "=SUM(" & sql1 & ")"
                End If
            End With
        End If
        ' The list mixes three- and four-digit codes and is passed to sqlSituacion unchanged, so
        ' which accounts come back depends entirely on that call.
        dtCuentas = sqlSituacion("2403,2404,2413,2414,2423,2424,2493,2494,293,2943,2944,2953,2954", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    IV. Inversiones en empresas del grupo y asociadas a largo plazo."
                    .Font.Bold = True
                End With

                ' filaIV becomes the fourth possible term of the A total, and it stays 0 when this
                ' query returns nothing.
                filaIV = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaIV)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaIV)).Value = "=SUM(" & sql1 & ")"
                End If
            End With
        End If
        ' This list is the longest in block A, but the section is built the same way. Its height
        ' is one header row plus one row per returned account with a nonzero year.
        dtCuentas = sqlSituacion("2405,2415,2425,2495,250,251,252,253,254,255,257,258,259,26,2945,2955,297,298", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    V. Inversiones financieras a largo plazo."
                    .Font.Bold = True
                End With

                filaV = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaV)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaV)).Value = "=SUM(" & sql1 & ")"
                End If
            End With
        End If
        ' A single code is passed here, but the loop handles however many rows come back, and each
        ' row with a nonzero year gets its own line.
        dtCuentas = sqlSituacion("474", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    VI. Activos por Impuesto diferido."
                    .Font.Bold = True
                End With

                ' filaVI is the last section header in block A. After this block, fila points at
                ' the final row of A.
                filaVI = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaVI)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaVI)).Value = "=SUM(" & sql1 & ")"
                End If

            End With

        End If

        ' The A total is a chain of + terms, one for each section header that was written. The +
        ' is added only once the string holds more than "=", so the first term follows the =
        ' directly. Sections I, II and V on rows 5, 8 and 14 would give =H5+H8+H14.
        With exHoja
            Dim sqlTot0 As String = "="
            Dim sqlTot1 As String = "="
            If filaI <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaI)
                sqlTot1 = sqlTot1 & "I" & CStr(filaI)
            End If
            If filaII <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaII)
                sqlTot1 = sqlTot1 & "I" & CStr(filaII)
            End If
            If filaIII <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaIII)
                sqlTot1 = sqlTot1 & "I" & CStr(filaIII)
            End If
            If filaIV <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaIV)
                sqlTot1 = sqlTot1 & "I" & CStr(filaIV)
            End If
            If filaV <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaV)
                sqlTot1 = sqlTot1 & "I" & CStr(filaV)
            End If
            ' Terms are appended in section order, so the formula lists the headers in the same
            ' top-to-bottom order as the sheet.
            If filaVI <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaVI)
                sqlTot1 = sqlTot1 & "I" & CStr(filaVI)
            End If
            ' The A total goes onto the reserved A header row, above the sections it adds up.
            If sqlTot0 <> "=" Then .Range("H" & CStr(filaA)).Value = sqlTot0
            ' If no A section was written, both strings stay "=" and the A header's amount cells
            ' are left blank rather than receiving a bare =.
            If sqlTot1 <> "=" Then .Range("I" & CStr(filaA)).Value = sqlTot1
        End With

        ' B follows straight after the last row written for A, whether that is an account row or a
        ' section header.
        fila += 1
        ' Block B begins on the row after A's last row. If every A section was skipped, fila was
        ' still 4, so the B label would land on row 5.
        With exHoja.Range("A" & CStr(fila) & ":G" & CStr(fila))
            .Merge(True)
            .Value = "B) ACTIVO CORRIENTE"
            .Font.Bold = True
        End With

        ' Like filaA, filaB is always a real row, and the block total is written into it only
        ' after every B section has been placed.
        Dim filaB As Integer = fila
        ' Same rule: 0 means the section was not written. filaIII2 is declared separately below
        ' because that header is always written.
        Dim filaI2 As Integer, filaII2 As Integer, filaShelf1 As Integer, filaShelf2 As Integer, filaShelf3 As Integer, filaIV2 As Integer, filaV2 As Integer, filaVI2 As Integer, filaVII2 As Integer
        ' The first section of block B follows the same pattern as the A sections and saves its
        ' header row in filaI2 for the B total.
        dtCuentas = sqlSituacion("580,581,582,583,584,599", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    I. Activos no corrientes mantenidos para la venta."
                    .Font.Bold = True
                End With

                filaI2 = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaI2)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaI2)).Value = "=SUM(" & sql1 & ")"
                End If
            End With
        End If
        dtCuentas = sqlSituacion("30,31,32,33,34,35,36,39,407", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    II. Existencias."
                    .Font.Bold = True
                End With

                ' filaII2 is set only when the query returns rows, the same rule every
                ' Roman-numbered section follows except III.
                filaII2 = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaII2)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaII2)).Value = "=SUM(" & sql1 & ")"
                End If

            End With
        End If

        ' Unlike the other sections, the III header is written even when its three groups all come
        ' back empty. So filaIII2 is always a real row, and the current assets total always
        ' includes it.
        fila += 1
        With exHoja.Range("A" & CStr(fila) & ":G" & CStr(fila))
            .Merge(True)
            .Value = "    III. Deudores comerciales y otras cuentas a cobrar."
            .Font.Bold = True
        End With

        ' Section III has two levels. Each account row is summed into its group row (1, 2 or 3),
        ' and the III row adds only the group rows, so every account is counted once. Any new
        ' group needs its own row variable and a term in the III total below.
        Dim filaIII2 As Integer = fila
        ' Group 1's query runs only after the III header is written, so its group row and its
        ' accounts always sit below III.
        dtCuentas = sqlSituacion("430,431,432,433,434,435,436,437,490,493", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    ' The group lines are not bold, which marks them as one level below the
                    ' Roman-numbered sections they add up to.
                    .Value = "      1. Clientes por ventas y prestaciones de servicios."
                End With

                ' filaShelf1 marks the group row, and its SUM covers only the accounts written
                ' directly beneath it.
                filaShelf1 = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    ' For example, group 1 on row 20 with accounts on rows 21 to 25 puts
                    ' =SUM(H21:H22:H23:H24:H25) in H20, and that cell then feeds the III total.
                    .Range("H" & CStr(filaShelf1)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaShelf1)).Value = "=SUM(" & sql1 & ")"
                End If
            End With
        End If
        ' The group is written only when its query returns rows. Otherwise filaShelf2 stays 0 and
        ' is left out of the III total.
        dtCuentas = sqlSituacion("5580", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "      2. Accionistas (socios) por desembolsos exigidos."
                End With

                ' filaShelf2 is assigned right after its label is written, so when it is nonzero
                ' it always holds the row of the group 2 label.
                filaShelf2 = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaShelf2)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaShelf2)).Value = "=SUM(" & sql1 & ")"
                End If
            End With
        End If
        ' Group 3 is the last group in III. Once it is written, fila points at the last row of
        ' section III, and section IV follows directly after it.
        dtCuentas = sqlSituacion("44,460,470,471,472,473,5531,5533,544", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "      3. Otros deudores."
                End With

                ' filaShelf3 is the last term the III total can pick up.
                filaShelf3 = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaShelf3)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaShelf3)).Value = "=SUM(" & sql1 & ")"
                End If
            End With
        End If
        'TOTAL B.III. Deudores comerciales y otras cuentas a cobrar ******************************
        With exHoja
            ' Adds the group rows into the III header. For example, groups 1 and 3 at rows 20 and
            ' 26 give "=H20+H26", and group 2 drops out when it was not written.
            Dim sqlTot0 As String = "="
            Dim sqlTot1 As String = "="
            If filaShelf1 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaShelf1)
                sqlTot1 = sqlTot1 & "I" & CStr(filaShelf1)
            End If
            If filaShelf2 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaShelf2)
                sqlTot1 = sqlTot1 & "I" & CStr(filaShelf2)
            End If
            If filaShelf3 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaShelf3)
                sqlTot1 = sqlTot1 & "I" & CStr(filaShelf3)
            End If
            ' The III cell gets the group sum, and the B total then picks up this cell through
            ' filaIII2.
            If sqlTot0 <> "=" Then .Range("H" & CStr(filaIII2)).Value = sqlTot0
            ' When all three groups were skipped, both strings stay "=" and the III row keeps
            ' blank amounts. The B total still references that row, and the blank cells count as 0
            ' there.
            If sqlTot1 <> "=" Then .Range("I" & CStr(filaIII2)).Value = sqlTot1
        End With

        ' Section IV starts on the row after section III's last row. That is the last account of
        ' whichever group was written last, or the III header itself when no group was written.
        dtCuentas = sqlSituacion("5303,5304,5313,5314,5323,5324,5333,5334,5343,5344,5353,5354,5393,5394,5523,5524,593,5943,5944,5953,5954", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    IV. Inversiones en empresas del grupo y asociadas a corto plazo."
                    .Font.Bold = True
                End With

                ' filaIV2 feeds the fourth term of the B total.
                filaIV2 = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaIV2)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaIV2)).Value = "=SUM(" & sql1 & ")"
                End If
            End With
        End If
        ' The header row is saved in filaV2. Its SUM covers only the account rows this loop
        ' writes, however many rows the long list returns.
        dtCuentas = sqlSituacion("5305,5315,5325,5335,5345,5355,5395,540,541,542,543,545,546,547,548,549,5590,5593,565,566,5945,5955,597,598", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    V. Inversiones financieras a corto plazo."
                    .Font.Bold = True
                End With

                filaV2 = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaV2)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaV2)).Value = "=SUM(" & sql1 & ")"
                End If

            End With
        End If
        ' Two codes are passed here. As with every section except III, the header is skipped only
        ' when sqlSituacion returns an empty table.
        dtCuentas = sqlSituacion("480,567", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    VI. Periodificaciones a corto plazo."
                    .Font.Bold = True
                End With

                filaVI2 = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaVI2)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaVI2)).Value = "=SUM(" & sql1 & ")"
                End If

            End With
        End If

        ' VII is the last section of block B, so its last row sits directly above the TOTAL ACTIVO
        ' row.
        dtCuentas = sqlSituacion("57", ejercicio)
        If dtCuentas.Rows.Count <> 0 Then
            With exHoja
                fila += 1
                With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                    .Merge(True)
                    .Value = "    VII. Efectivo y otros líquidos equivalentes."
                    .Font.Bold = True
                End With

                filaVII2 = fila
                Dim sql0 As String = ""
                Dim sql1 As String = ""
                For i = 0 To dtCuentas.Rows.Count - 1
                    If dtCuentas.Rows(i).Item("ejer_0") <> 0 Or dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                        fila += 1
                        With .Range("A" & CStr(fila) & ":G" & CStr(fila))
                            .Merge(True)
                            .Value = "         (" & dtCuentas.Rows(i).Item("cuenta") & ") " & dtCuentas.Rows(i).Item("descripcion")
                        End With
                        If dtCuentas.Rows(i).Item("ejer_1") <> 0 Then
                            .Range("H" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_1")
                            .Range("H" & CStr(fila)).NumberFormat = "###0.00"
                        End If
                        If dtCuentas.Rows(i).Item("ejer_0") <> 0 Then
                            .Range("I" & CStr(fila)).Value = dtCuentas.Rows(i).Item("ejer_0")
                            .Range("I" & CStr(fila)).NumberFormat = "###0.00"
                        End If

                        If sql0 <> "" Then sql0 = sql0 & ":"
                        If sql1 <> "" Then sql1 = sql1 & ":"
                        sql0 = sql0 & "H" & CStr(fila)
                        sql1 = sql1 & "I" & CStr(fila)
                    End If
                Next i
                If sql0 <> "" Then
                    .Range("H" & CStr(filaVII2)).Value = "=SUM(" & sql0 & ")"
                End If
                If sql1 <> "" Then
                    .Range("I" & CStr(filaVII2)).Value = "=SUM(" & sql1 & ")"
                End If

            End With
        End If
        'TOTAL B. ACTIVO CORRIENTE *****************************
        With exHoja
            ' The current assets total adds section header rows, including the III row, and never
            ' the group rows 1 to 3, because those are already inside the III subtotal.
            Dim sqlTot0 As String = "="
            Dim sqlTot1 As String = "="
            If filaI2 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaI2)
                sqlTot1 = sqlTot1 & "I" & CStr(filaI2)
            End If
            If filaII2 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaII2)
                sqlTot1 = sqlTot1 & "I" & CStr(filaII2)
            End If
            ' filaIII2 was set when the III header was written, so this check always passes and
            ' the III row is always part of the B total.
            If filaIII2 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaIII2)
                sqlTot1 = sqlTot1 & "I" & CStr(filaIII2)
            End If
            If filaIV2 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaIV2)
                sqlTot1 = sqlTot1 & "I" & CStr(filaIV2)
            End If
            If filaV2 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaV2)
                sqlTot1 = sqlTot1 & "I" & CStr(filaV2)
            End If
            If filaVI2 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaVI2)
                sqlTot1 = sqlTot1 & "I" & CStr(filaVI2)
            End If
            If filaVII2 <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaVII2)
                sqlTot1 = sqlTot1 & "I" & CStr(filaVII2)
            End If
            ' sqlTot0 and sqlTot1 are strings that start as "=", so IsNothing is always false and
            ' both B cells are always written. filaIII2 guarantees that each string holds at least
            ' one term.
            If Not IsNothing(sqlTot0) Then .Range("H" & CStr(filaB)).Value = sqlTot0
            If Not IsNothing(sqlTot1) Then .Range("I" & CStr(filaB)).Value = sqlTot1
        End With

        ' TOTAL ACTIVO goes on the row straight after the last row of block B, with no blank row
        ' in between.
        fila += 1
        With exHoja.Range("A" & CStr(fila) & ":G" & CStr(fila))
            .Merge(True)
            .Value = "TOTAL ACTIVO"
            .Font.Bold = True
        End With
        ' The border is on the top edge of this row rather than the bottom edge of the row above,
        ' so it stays with the total however many rows come before it.
        With exHoja.Range("A" & CStr(fila) & ":I" & CStr(fila)).Borders(XlBordersIndex.xlEdgeTop)
            .LineStyle = XlLineStyle.xlContinuous
            .Weight = XlBorderWeight.xlMedium
        End With
        With exHoja
            ' filaA and filaB are always set to real rows before this point, so both checks pass
            ' and the grand total is always the two block header cells. For example, A at row 4
            ' and B at row 30 give "=H4+H30".
            Dim sqlTot0 As String = "="
            Dim sqlTot1 As String = "="
            If filaA <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaA)
                sqlTot1 = sqlTot1 & "I" & CStr(filaA)
            End If
            If filaB <> 0 Then
                If sqlTot0 <> "=" Then sqlTot0 = sqlTot0 & "+"
                If sqlTot1 <> "=" Then sqlTot1 = sqlTot1 & "+"
                sqlTot0 = sqlTot0 & "H" & CStr(filaB)
                sqlTot1 = sqlTot1 & "I" & CStr(filaB)
            End If
            ' The grand total cell is on the same row as the TOTAL ACTIVO label, which is the last
            ' row this method writes.
            If Not IsNothing(sqlTot0) Then .Range("H" & CStr(fila)).Value = sqlTot0
            ' Each block cell already holds the sum of its own sections, so the grand total
            ' reaches every account through exactly one chain of subtotals and references no
            ' account row directly.
            If Not IsNothing(sqlTot1) Then .Range("I" & CStr(fila)).Value = sqlTot1
        End With
    End Sub

End Module
