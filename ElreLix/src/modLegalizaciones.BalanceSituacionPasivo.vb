' Builds the equity-and-liabilities page of a balance sheet on an Excel worksheet through Office
' interop. It fills the page from account balances for two years that sqlSituacion returns. One
' routine moves a row cursor down the sheet. For each account group it queries the data, writes a
' bold header and the non-zero detail lines, and puts a SUM of those lines in the header row.
' Heading rows whose children come later are recorded as integers first and get their "+" formulas
' only once every child header row is known, so a parent is always completed after its children.
' Group row variables left at 0 mark groups that were not printed; at the end the three section
' headings are added into a grand total on the last row.
Imports Microsoft.Office.Interop
Imports ElreLix.clDatos

Partial Module modLegalizaciones

    ''' <summary>
    ''' Writes the equity and liabilities side of the balance sheet for ejercicio on exHoja,
    ''' starting at row 1. Labels go in A:G (merged per row), amounts in H and I. Detail lines come
    ''' from sqlSituacion, one query per account group. Every subtotal and total is an Excel
    ''' formula, so the sheet recalculates if a detail cell is edited. The routine expects an empty
    ''' sheet, because it writes from row 1 without clearing anything.
    ''' </summary>
    Private Sub balanceSituacionPasivo(exHoja As Microsoft.Office.Interop.Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer)

        ' row is the cursor that moves down the sheet. It only ever increases: by one for each
        ' header and by one for each printed detail line, so no two blocks share a row.
        Dim row As Integer
        ' rgName is a scratch handle that each block points at a new range before writing to it.
        ' Formatting set through it, such as Font.Bold, reaches only the range it was last
        ' assigned, so no style carries from one block to the next. A new block that skipped the
        ' reassignment would restyle the previous block's cells instead of its own.
        Dim rgName As Excel.Range

        ' Row 1 is the title, merged across A:G and centred.
        row = 1
        ' Range addresses are built as text from column letters and the cursor, so with row = 1
        ' this address is "A1:G1". Every block below forms its addresses the same way, which is
        ' why the cursor must already hold the intended row before each Range call.
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        ' Merge(True) merges across each row of the range separately. For a one-row range such as
        ' A1:G1 that gives one merged cell whose value lives in A1. Merging first means the Value,
        ' font and alignment set next all land on that merged cell.
        rgName.Merge(True)
        rgName.Value = "Balance situacion"
        rgName.Font.Bold = True
        rgName.Font.Size = 24
        ' The centring is applied after the merge, so the title is centred across the full A:G
        ' width rather than inside column A alone.
        rgName.HorizontalAlignment = Excel.Constants.xlCenter

        ' Row 2 shows the company: the label in A and the identification in the merged B:G.
        row += 1
        ' Only A2 holds the label and it is not merged. The merged B2:G2 beside it receives the
        ' company text.
        exHoja.Range("A" & CStr(row)).Value = "Empresa:"
        exHoja.Range("A" & CStr(row)).Font.Bold = True
        ' The company line reads the columns cif, nombre, apellido1 and apellido2 by name from
        ' rwEmpresa, so the DataRow passed in must belong to a table that has all four columns.
        ' Asking a DataRow for a column its table lacks raises an exception, and then the company
        ' text is not written.
        rgName = exHoja.Range("B" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        ' Parts are joined with single spaces and then trimmed. When the last parts are empty,
        ' only the trailing spaces go; a gap in the middle stays as a double space.
        rgName.Value = (rwEmpresa.Item("cif") & " - " & rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")).ToString.Trim

        ' Row 3 is the column header. The section title sits in A:G, the two years in H and I, and
        ' a medium bottom border runs across A:I.
        row += 1
        ' The row 3 label A3:G3 is merged like the title, so the section word sits in the same
        ' label area that every heading and detail line below uses.
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "PASIVO"
        rgName.Font.Bold = True
        rgName = exHoja.Range("H" & CStr(row))
        rgName.Merge(True)
        rgName.Value = ejercicio
        rgName.Font.Bold = True
        rgName = exHoja.Range("I" & CStr(row))
        rgName.Merge(True)
        rgName.Value = ejercicio - 1
        rgName.Font.Bold = True
        ' The border spans A:I, so it also runs under the two year cells and not only under the
        ' merged label.
        With exHoja.Range("A" & CStr(row) & ":I" & CStr(row)).Borders(Excel.XlBordersIndex.xlEdgeBottom)
            ' The medium continuous bottom edge under A3:I3 is one of only two borders on the
            ' sheet; the other is the top edge of the total row. It separates the header block
            ' from the body.
            .LineStyle = Excel.XlLineStyle.xlContinuous
            .Weight = Excel.XlBorderWeight.xlMedium
        End With

        row += 1
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "A) PATRIMONIO NETO"
        rgName.Font.Bold = True

        ' ipDesc1, ipDesc2 and ipDesc3 record heading rows now, before the rows beneath them
        ' exist. Their formulas are written only after the child groups are laid out, because only
        ' then are the child row numbers known. With the fixed top block they are rows 4, 5 and 6.
        Dim ipDesc1 As Integer = row
        ' ipDesc1 is captured before the cursor moves, so it names the A) heading row itself and
        ' not the A-1 row written next.
        row += 1
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "A-1. Fondos propios"
        rgName.Font.Bold = True

        ' ipDesc2 names the A-1 row. The A-1 formula can be built only after group IX, because the
        ' headers of groups II to IX are placed between here and that point.
        Dim ipDesc2 As Integer = row
        row += 1
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "        I. Capital"
        rgName.Font.Bold = True

        ' ipDesc3 is the "I. Capital" row (row 6). This heading is always printed and adds up its
        ' two sub-groups, 1 and 2.
        Dim ipDesc3 As Integer = row

        ' Each iCuenta variable holds the sheet row of one group's header line. It keeps its
        ' default 0 when the group's query returned no rows and no header was written. Row 0 never
        ' exists in a worksheet, so the parent subtotals treat 0 as "not printed" and leave that
        ' group out of their formulas.
        Dim iCuenta100 As Integer
        Dim iCuenta102 As Integer
        Dim iCuenta108 As Integer
        Dim iCuenta110 As Integer
        Dim iCuenta111 As Integer
        Dim iCuenta112 As Integer
        Dim iCuenta113 As Integer
        Dim iCuenta118 As Integer
        Dim iCuenta120 As Integer
        Dim iCuenta129 As Integer
        Dim iCuenta130 As Integer
        Dim iCuenta557 As Integer
        Dim iCuenta14 As Integer
        Dim iCuenta1605 As Integer
        Dim iCuenta1625 As Integer
        Dim iCuenta1172 As Integer
        Dim iCuenta1603 As Integer
        Dim iCuenta479 As Integer
        Dim iCuenta181 As Integer
        Dim iCuenta585 As Integer
        Dim iCuenta49 As Integer
        Dim iCuenta5105 As Integer
        Dim iCuenta5125 As Integer
        Dim iCuenta1034 As Integer
        Dim iCuenta5103 As Integer
        Dim iCuenta400 As Integer
        Dim iCuenta41 As Integer
        Dim iCuenta485 As Integer

        ' The account list is passed to sqlSituacion as one comma-separated string. The caller
        ' reads back the columns cuenta, descripcion, ejer_0 and ejer_1 from each returned row.
        Dim dtAux As DataTable = sqlSituacion("100,101,102", ejercicio)
        ' Rows.Count is used as a condition, so any non-zero count counts as True. With no rows,
        ' the whole group, header included, is left out and iCuenta100 stays 0.
        If dtAux.Rows.Count Then
            ' The outer With targets exHoja, and the nested With exHoja inside the loop names the
            ' same worksheet. So every unqualified .Range call in the block, inner or outer,
            ' writes to that one sheet.
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                ' The group header takes the next free row. The detail rows follow directly below
                ' it.
                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "             1. Capital excriturado."
                rgName.Font.Bold = True

                ' iCuenta100 is stored before the loop moves row on. The SUM written after the
                ' loop, and the "I. Capital" formula, both point at this row.
                iCuenta100 = row

                ' Rows are printed in the order sqlSituacion returns them. Nothing here sorts
                ' them.
                For i = 0 To dtAux.Rows.Count - 1
                    ' A line is printed when either year is non-zero. A line with a value in one
                    ' year only gets an empty cell for the other year, and SUM counts that empty
                    ' cell as 0.
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        ' The cursor advances only for a printed line, so skipped zero lines leave
                        ' no blank rows between printed ones. The printed detail rows of a group
                        ' therefore sit one after another, directly under the header.
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            ' The line label is the account number in brackets followed by its
                            ' description. The leading spaces indent it under its group.
                            rgName.Value = "                (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            ' Column H, headed with ejercicio, is filled from ejer_1. Column I,
                            ' headed with ejercicio - 1, is filled from ejer_0. Every subtotal
                            ' adds down its own column, so moving a value to the other column also
                            ' moves it to the other year's totals.
                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                ' The amount is written with its sign flipped, so -1500.25 shows
                                ' as 1500.25 and 320 shows as -320. Subtotals add these flipped
                                ' cells, so the sign is changed once per detail line and never
                                ' again.
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                ' The format "###0.00" shows two decimals and no thousands
                                ' separator, so 1234.5 displays as 1234.50.
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            ' Column I, headed ejercicio - 1, takes ejer_0 with the same sign flip
                            ' and format. ejer_0 = 800 writes -800 into I, and ejer_0 = 0 leaves
                            ' the cell empty.
                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        ' Detail references are joined with ":" instead of ",", so three detail
                        ' rows 8, 9 and 10 give "=SUM(H8:H9:H10)". Excel reads chained ":" as one
                        ' block from the first to the last cell, here H8:H10. That matches the
                        ' listed cells only because every detail row of a group comes right after
                        ' the previous one. Writing any other row inside a group's loop would put
                        ' that row into the group's sum.
                        If sHFormulaA <> "" Then
                            ' The separator is added before every reference except the first,
                            ' which is detected by the string still being empty. The first printed
                            ' row 8 gives "H8", and the second printed row turns it into "H8:H9".
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        ' Both columns get a reference for every printed line, even when that
                        ' line's cell in one year was left empty.
                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                ' The SUM goes into the group's own header row. If the query returned rows but
                ' every row was zero in both years, no detail line is printed and this cell stays
                ' empty. The header is still written and its row is still recorded, so parent
                ' formulas read that empty cell as 0.
                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta100)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta100)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "2. (Capital no exigido.)" follows the same pattern as group 1. Its header row is
        ' stored in iCuenta102 and feeds the "I. Capital" subtotal.
        dtAux = sqlSituacion("1030,1040", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "             2. (Capital no exigido.)"
                rgName.Font.Bold = True

                ' Continuing the example with group 1 on rows 7 to 10, this header falls on row 11
                ' and iCuenta102 becomes 11. Its own detail lines then start on row 12.
                iCuenta102 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "                (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                ' Group 2's lines get the same sign flip as group 1, so the "I.
                                ' Capital" subtotal can add the two group sums directly with "+".
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta102)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta102)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Builds the "I. Capital" subtotal on row ipDesc3 (row 6) from the group headers that were
        ' printed. With capital at row 7 and "Capital no exigido" at row 10, the formula is
        ' "=H7+H10". If only the first group exists, it is "=H7".
        With exHoja
            ' Each formula string starts as a bare "=". The later tests compare against that exact
            ' text to tell whether a reference has been added yet. Changing the starting text
            ' would upset both the "+" placement and the final check that decides whether anything
            ' is written.
            Dim sHFormulaH As String = "="
            Dim sHFormulaI As String = "="

            ' Group 1 is added only if its header was printed. A missing group is simply left out,
            ' not treated as zero.
            If iCuenta100 <> 0 Then
                ' A "+" is added only once the formula holds more than the leading "=". This way
                ' the first reference follows "=" directly, and each later reference is joined
                ' with "+".
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta100)
                sHFormulaI &= "I" & CStr(iCuenta100)
            End If

            ' Group 2 is tested after group 1, so the references follow the same top-to-bottom
            ' order as the sheet. With only group 2 printed, its header lands on row 7 and the
            ' formula is "=H7".
            If iCuenta102 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta102)
                sHFormulaI &= "I" & CStr(iCuenta102)
            End If

            ' The completed formula goes into the "I. Capital" row recorded before the groups were
            ' written.
            If sHFormulaH <> "=" Then
                ' When neither group was printed, the strings stay "=" and H6 and I6 are left
                ' empty. The A-1 formula still adds H6 and reads the empty cell as 0.
                .Range("H" & CStr(ipDesc3)).Value = sHFormulaH
            End If
            If sHFormulaI <> "=" Then
                .Range("I" & CStr(ipDesc3)).Value = sHFormulaI
            End If
        End With

        ' Group "II. Prima de emisión." sits directly under A-1. Its header row is stored in
        ' iCuenta110.
        dtAux = sqlSituacion("110", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                ' The cursor continues from wherever the groups above left it, so group II starts
                ' on the row right after the last line written. For example, it starts on row 14
                ' when group 2 ended on row 13.
                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        II. Prima de emisión."
                rgName.Font.Bold = True

                ' Groups II to IX sit directly under A-1 with no subtotal between them. Their
                ' header rows therefore go straight into the A-1 formula, unlike groups 1 and 2,
                ' which first pass through "I. Capital".
                iCuenta110 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            ' Detail lines of the roman-numeral groups have fewer leading spaces
                            ' than those under sub-groups 1 and 2. This keeps each line indented
                            ' just inside its own header.
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    ' The group II sum lands in its header row iCuenta110. For example, a single
                    ' printed line on row 15 under header row 14 gives =SUM(H15) in H14.
                    .Range("H" & CStr(iCuenta110)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta110)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "III. Reservas." keeps its header row in iCuenta112, whatever the first account in
        ' its list is.
        dtAux = sqlSituacion("112,113,114,115,119", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        III. Reservas."
                rgName.Font.Bold = True

                ' iCuenta112 records the "III. Reservas." header. Every printed line from the five
                ' accounts queried is added into this one header row's SUM.
                iCuenta112 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta112)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta112)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "IV. (Acciones y participaciones en patrimonio propias.)" keeps its header row in
        ' iCuenta108. Its lines are added into A-1 with "+" like every other group; the sign comes
        ' only from the flipped amounts.
        dtAux = sqlSituacion("108,109", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        IV. (Acciones y participaciones en patrimonio propias.)"
                rgName.Font.Bold = True

                ' iCuenta108 records group IV's header. The flip turns a stored ejer_1 of 500 into
                ' -500 in column H. When A-1 adds this header with "+", the group lowers A-1 by
                ' 500.
                iCuenta108 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta108)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta108)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "V. Resultados de ejercicios anteriores" keeps its header row in iCuenta120.
        dtAux = sqlSituacion("120,121", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        V. Resultados de ejercicios anteriores"
                rgName.Font.Bold = True

                ' iCuenta120 records group V. Its detail lines follow the shared rule, so an
                ' ejer_1 of -2000 shows as 2000 in H and raises A-1 by 2000.
                iCuenta120 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta120)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta120)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "VI. Otras aportaciones de socios" keeps its header row in iCuenta118.
        dtAux = sqlSituacion("118", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        VI. Otras aportaciones de socios"
                rgName.Font.Bold = True

                ' iCuenta118 records group VI. It is printed after group V even though its
                ' variable carries a lower number. Print order follows the order of the blocks,
                ' not the numbers in the names.
                iCuenta118 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta118)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta118)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "VII. Resultado del ejercicio" keeps its header row in iCuenta129.
        dtAux = sqlSituacion("129", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        VII. Resultado del ejercicio"
                rgName.Font.Bold = True

                ' iCuenta129 records group VII. When sqlSituacion returns no rows for account 129,
                ' the whole block is skipped, iCuenta129 stays 0 and the A-1 formula leaves this
                ' group out.
                iCuenta129 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta129)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta129)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "VIII. (Dividendo a cuenta)" keeps its header row in iCuenta557. Like group IV, it
        ' is added with "+" and relies on the flipped sign of its lines.
        dtAux = sqlSituacion("557", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        VIII. (Dividendo a cuenta)"
                rgName.Font.Bold = True

                ' iCuenta557 records group VIII. With ejer_1 = 1000 the line shows -1000 in H, and
                ' the header SUM lowers A-1 by 1000.
                iCuenta557 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta557)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta557)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "IX. Otros instrumentos de patrimonio neto." is the last group under A-1. Its
        ' header row is stored in iCuenta111.
        dtAux = sqlSituacion("111", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        IX. Otros instrumentos de patrimonio neto."
                rgName.Font.Bold = True

                ' iCuenta111 records group IX, the last header the A-1 formula reads. After this
                ' block the cursor sits on the last printed line of IX, or on an earlier line if
                ' IX was skipped, and A-2 begins on the row after.
                iCuenta111 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta111)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta111)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Builds the "A-1. Fondos propios" formula on row ipDesc2 (row 5). It adds the "I.
        ' Capital" row and the header of each printed group II to IX, in that order, for example
        ' "=H6+H12+H15+H20".
        With exHoja
            ' The A-1 formula adds "I. Capital" and the printed headers of groups II to IX. Each
            ' term is a header that already sums its own lines, so no detail row is counted twice.
            Dim sHFormulaH As String = "="
            Dim sHFormulaI As String = "="

            ' ipDesc3 was taken from a real row, so it is never 0 and "I. Capital" always opens
            ' the A-1 formula.
            If ipDesc3 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(ipDesc3)
                sHFormulaI &= "I" & CStr(ipDesc3)
            End If

            ' Group II enters A-1 only if its header exists. The "+" goes in front of it because
            ' "I. Capital" is already in the formula at this point.
            If iCuenta110 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta110)
                sHFormulaI &= "I" & CStr(iCuenta110)
            End If

            If iCuenta112 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta112)
                sHFormulaI &= "I" & CStr(iCuenta112)
            End If

            ' The tests run II, III, IV, V, VI, VII, VIII, IX, matching sheet order. The matching
            ' variables are iCuenta110, 112, 108, 120, 118, 129, 557 and 111, so the numbers in
            ' their names do not follow that order.
            If iCuenta108 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta108)
                sHFormulaI &= "I" & CStr(iCuenta108)
            End If

            If iCuenta120 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta120)
                sHFormulaI &= "I" & CStr(iCuenta120)
            End If

            If iCuenta118 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta118)
                sHFormulaI &= "I" & CStr(iCuenta118)
            End If

            If iCuenta129 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta129)
                sHFormulaI &= "I" & CStr(iCuenta129)
            End If

            If iCuenta557 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta557)
                sHFormulaI &= "I" & CStr(iCuenta557)
            End If

            If iCuenta111 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta111)
                sHFormulaI &= "I" & CStr(iCuenta111)
            End If

            ' This must run after group IX, because iCuenta111 is only set inside that block.
            If Not IsNothing(sHFormulaH) Then
                ' Because "I. Capital" is always added first, the A-1 formula always holds at
                ' least one reference, for example "=H6" when no group from II to IX was printed.
                ' It is written to H5 and I5.
                .Range("H" & CStr(ipDesc2)).Value = sHFormulaH
            End If
            If Not IsNothing(sHFormulaI) Then
                .Range("I" & CStr(ipDesc2)).Value = sHFormulaI
            End If
        End With

        ' "A-2. Ajustes por cambios de valor" is printed as a group directly after the A-1 groups,
        ' not as a separate heading with its own sub-groups.
        dtAux = sqlSituacion("133,1340,137", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                ' The A-2 header goes on the next free row after the last A-1 line. It is added
                ' into A) directly, beside A-1, and is not part of the A-1 formula built above.
                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        A-2. Ajustes por cambios de valor"
                rgName.Font.Bold = True

                ' The A-2 header row is kept in iCuenta113. The name does not match the account
                ' list queried above, but the variable is used only for this header row.
                iCuenta113 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                ' The A-2 sum goes into its own header row iCuenta113, which the A) formula below
                ' reads.
                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta113)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta113)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With

        End If

        ' "A-3. Subvenciones, donaciones y legados recibidos." keeps its header row in iCuenta130.
        dtAux = sqlSituacion("130,131,132", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        A-3. Subvenciones, donaciones y legados recibidos."
                rgName.Font.Bold = True

                ' iCuenta130 records the A-3 header, the last row the A) formula reads.
                iCuenta130 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta130)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta130)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Builds the "A) PATRIMONIO NETO" formula on row ipDesc1 (row 4) from A-1, plus A-2 and
        ' A-3 when they were printed. For example, "=H5+H30+H33".
        With exHoja
            Dim sHFormulaH As String = "="
            Dim sHFormulaI As String = "="

            ' ipDesc2 is a real row, so A-1 always opens the A) formula. A-2 and A-3 are added
            ' only when their headers were printed, giving for example "=H5+H33" when A-2 was
            ' skipped.
            If ipDesc2 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(ipDesc2)
                sHFormulaI &= "I" & CStr(ipDesc2)
            End If

            If iCuenta113 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta113)
                sHFormulaI &= "I" & CStr(iCuenta113)
            End If

            If iCuenta130 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta130)
                sHFormulaI &= "I" & CStr(iCuenta130)
            End If

            If Not IsNothing(sHFormulaH) Then
                ' The A) total is written into row 4, the row recorded as ipDesc1 before any of
                ' its children existed.
                .Range("H" & CStr(ipDesc1)).Value = sHFormulaH
            End If
            If Not IsNothing(sHFormulaI) Then
                .Range("I" & CStr(ipDesc1)).Value = sHFormulaI
            End If
        End With

        ' The B) heading takes the row right after the last line of section A; no blank row
        ' separates the sections.
        row += 1
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "B) PASIVO NO CORRIENTE"
        rgName.Font.Bold = True

        ' ipDesc4 remembers the B) heading row for its own formula and for the final total.
        Dim ipDesc4 As Integer = row
        ' Group "I. Provisiones a largo plazo." keeps its header row in iCuenta14.
        dtAux = sqlSituacion("14", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        I. Provisiones a largo plazo."
                rgName.Font.Bold = True

                iCuenta14 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta14)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta14)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' The "II. Deudas a largo plazo." heading is always printed, even if none of its three
        ' sub-groups returns rows. Its row is kept in ipDesc5.
        row += 1
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "        II. Deudas a largo plazo."
        rgName.Font.Bold = True

        Dim ipDesc5 As Integer = row
        ' Sub-group "1. Deudas con entidades de crédito." keeps its header row in iCuenta1605.
        dtAux = sqlSituacion("1605,170", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "             1. Deudas con entidades de crédito."
                rgName.Font.Bold = True

                ' iCuenta1605 records sub-group 1 under "II. Deudas a largo plazo." It feeds only
                ' the II formula, and reaches B) through the II heading.
                iCuenta1605 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta1605)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta1605)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Sub-group "2. Acreedores por arrendamiento financiero." keeps its header row in
        ' iCuenta1625.
        dtAux = sqlSituacion("1625,174", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "             2. Acreedores por arrendamiento financiero."
                rgName.Font.Bold = True

                ' iCuenta1625 records sub-group 2 under heading II, tested after sub-group 1 when
                ' the II formula is built.
                iCuenta1625 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta1625)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta1625)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Sub-group "3. Otras deudas a largo plazo." covers the longest list in this section. Its
        ' header row is stored in iCuenta1172.
        dtAux = sqlSituacion("1615,1635,171,172,173,175,176,177,178,179,180,185,189", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "             3. Otras deudas a largo plazo."
                rgName.Font.Bold = True

                ' iCuenta1172 records sub-group 3 under heading II. Every printed line from the
                ' thirteen accounts in its list goes into this single header's SUM.
                iCuenta1172 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta1172)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta1172)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Builds the "II. Deudas a largo plazo." formula on row ipDesc5 from the printed
        ' sub-groups 1 to 3. For example, "=H40+H43+H45".
        With exHoja
            Dim sHFormulaH As String = "="
            Dim sHFormulaI As String = "="

            ' Sub-groups are added in print order 1, 2, 3. With only sub-groups 1 and 3 printed on
            ' rows 40 and 45, the formula is "=H40+H45".
            If iCuenta1605 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta1605)
                sHFormulaI &= "I" & CStr(iCuenta1605)
            End If

            If iCuenta1625 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta1625)
                sHFormulaI &= "I" & CStr(iCuenta1625)
            End If

            If iCuenta1172 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta1172)
                sHFormulaI &= "I" & CStr(iCuenta1172)
            End If

            ' If none of the three sub-groups was printed, the formula stays "=" and the II cells
            ' remain empty. B) still adds ipDesc5 and reads those cells as 0.
            If sHFormulaH <> "=" Then
                .Range("H" & CStr(ipDesc5)).Value = sHFormulaH
            End If
            If sHFormulaI <> "=" Then
                .Range("I" & CStr(ipDesc5)).Value = sHFormulaI
            End If
        End With

        ' Group "III. Deudas con empresas del grupo y asociadas a largo plazo." keeps its header
        ' row in iCuenta1603.
        dtAux = sqlSituacion("1603,1604,1613,1614,1623,1624,1633,1634", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        III. Deudas con empresas del grupo y asociadas a largo plazo."
                rgName.Font.Bold = True

                ' iCuenta1603 records group III of section B, which is added straight into B) and
                ' not under heading II.
                iCuenta1603 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta1603)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta1603)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "IV. Pasivos por impuesto diferido." keeps its header row in iCuenta479.
        dtAux = sqlSituacion("479", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        IV. Pasivos por impuesto diferido."
                rgName.Font.Bold = True

                ' iCuenta479 records group IV of section B. It follows group III in both the sheet
                ' and the B) formula.
                iCuenta479 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta479)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta479)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "V. Periodificaciones a largo plazo." keeps its header row in iCuenta181.
        dtAux = sqlSituacion("181", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        V. Periodificaciones a largo plazo."
                rgName.Font.Bold = True

                ' iCuenta181 records group V, the last possible term of the B) formula.
                iCuenta181 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta181)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta181)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Builds the "B) PASIVO NO CORRIENTE" formula on row ipDesc4. It adds group I, the "II"
        ' heading and the printed groups III to V. The "II" heading already sums its sub-groups,
        ' so those sub-groups are not added again here.
        With exHoja
            Dim sHFormulaH As String = "="
            Dim sHFormulaI As String = "="

            If iCuenta14 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta14)
                sHFormulaI &= "I" & CStr(iCuenta14)
            End If

            ' ipDesc5 is a real row, so the "II" heading is always part of the B) sum.
            If ipDesc5 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(ipDesc5)
                sHFormulaI &= "I" & CStr(ipDesc5)
            End If

            If iCuenta1603 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta1603)
                sHFormulaI &= "I" & CStr(iCuenta1603)
            End If

            If iCuenta479 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta479)
                sHFormulaI &= "I" & CStr(iCuenta479)
            End If

            If iCuenta181 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta181)
                sHFormulaI &= "I" & CStr(iCuenta181)
            End If

            If Not IsNothing(sHFormulaH) Then
                ' Because ipDesc5 is always added, the B) formula always holds at least the II
                ' heading row, for example "=H39". It is written to the B) heading row ipDesc4.
                .Range("H" & CStr(ipDesc4)).Value = sHFormulaH
            End If
            If Not IsNothing(sHFormulaI) Then
                .Range("I" & CStr(ipDesc4)).Value = sHFormulaI
            End If
        End With

        ' The "C) PASIVO CORRIENTE" heading is always printed. Its row is kept in ipDesc6, and its
        ' formula is filled after group VI.
        row += 1
        ' The C) heading follows the last line of section B directly, just as B) followed section
        ' A.
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "C) PASIVO CORRIENTE"
        rgName.Font.Bold = True

        Dim ipDesc6 As Integer = row
        ' Group "I. Pasivos vinculados con activos no corrientes mantenidos para la venta." keeps
        ' its header row in iCuenta585.
        dtAux = sqlSituacion("585,586,587,588,589", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        I. Pasivos vinculados con activos no corrientes mantenidos para la venta."
                rgName.Font.Bold = True

                iCuenta585 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta585)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta585)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Group "II. Provisiones a corto plazo." keeps its header row in iCuenta49.
        dtAux = sqlSituacion("499,529", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        II. Provisiones a corto plazo."
                rgName.Font.Bold = True

                ' iCuenta49 records group II of section C, queried from accounts 499 and 529. It
                ' is added straight into C).
                iCuenta49 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta49)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta49)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' The "III. Deudas a corto plazo." heading is always printed. Its row is kept in ipDesc7
        ' and summed from sub-groups 1 to 3.
        row += 1
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "        III. Deudas a corto plazo."
        rgName.Font.Bold = True

        Dim ipDesc7 As Integer = row
        ' Sub-group "1. Deudas con entidades de crédito." keeps its header row in iCuenta5105.
        ' Unlike its siblings, this header is not set to bold.
        dtAux = sqlSituacion("5105,520,527", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "                1. Deudas con entidades de crédito."

                ' iCuenta5105 records sub-group 1 under heading III. It feeds only the III formula
                ' and reaches C) through that heading.
                iCuenta5105 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta5105)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta5105)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Sub-group "2. Acreedores por arrendamiento financiero." keeps its header row in
        ' iCuenta5125.
        dtAux = sqlSituacion("5125,524", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "                2. Acreedores por arrendamiento financiero."
                rgName.Font.Bold = True

                ' iCuenta5125 records sub-group 2 under heading III, tested after sub-group 1 in
                ' the III formula.
                iCuenta5125 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta5125)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta5125)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Sub-group "3. Otras deudas a corto plazo." gathers many account numbers into one group.
        ' Its header row is stored in iCuenta1034.
        dtAux = sqlSituacion("1034,1044,190,192,194,500,501,505,506,509,5115,5135,5145,521,522,523,525,526,528,551,5525,5530,5532,555,5565,5566,5595,5598,560,561,569", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "                3. Otras deudas a corto plazo."
                rgName.Font.Bold = True

                ' iCuenta1034 records sub-group 3 under heading III. Each non-zero account in the
                ' long list prints its own line here, in the order returned, and all of them go
                ' into this one SUM.
                iCuenta1034 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta1034)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta1034)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Builds the "III. Deudas a corto plazo." formula on row ipDesc7 from the printed
        ' sub-groups 1 to 3.
        With exHoja
            Dim sHFormulaH As String = "="
            Dim sHFormulaI As String = "="

            ' The III formula adds sub-groups 1, 2 and 3 in print order, for example "=H66+H70"
            ' when only 1 and 2 were printed.
            If iCuenta5105 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta5105)
                sHFormulaI &= "I" & CStr(iCuenta5105)
            End If

            If iCuenta5125 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta5125)
                sHFormulaI &= "I" & CStr(iCuenta5125)
            End If

            If iCuenta1034 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta1034)
                sHFormulaI &= "I" & CStr(iCuenta1034)
            End If

            ' When none of the three sub-groups was printed, the III heading cells stay empty and
            ' C) reads them as 0 through ipDesc7.
            If sHFormulaH <> "=" Then
                .Range("H" & CStr(ipDesc7)).Value = sHFormulaH
            End If
            If sHFormulaI <> "=" Then
                .Range("I" & CStr(ipDesc7)).Value = sHFormulaI
            End If
        End With

        ' Group "IV. Deudas con empresas del grupo a corto plazo." keeps its header row in
        ' iCuenta5103. It builds its detail lines and SUM the same way as the other groups.
        dtAux = sqlSituacion("5103,5104,5113,5114,5123,5124,5133,5134,5143,5144,5523,5524,5563,5564", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        IV. Deudas con empresas del grupo a corto plazo."
                rgName.Font.Bold = True

                ' iCuenta5103 records group IV of section C. It is added directly into C), between
                ' heading III and heading V.
                iCuenta5103 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "             (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") < 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") < 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta5103)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta5103)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' The "V. Acreedores comerciales y otras cuentas a pagar." heading is always printed. Its
        ' row is kept in ipDesc8 and summed from the groups below it.
        row += 1
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "        V. Acreedores comerciales y otras cuentas a pagar."
        rgName.Font.Bold = True

        Dim ipDesc8 As Integer = row
        ' Sub-group "1. Proveedores." keeps its header row in iCuenta400.
        dtAux = sqlSituacion("400,401,403,404,405,406", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "             1. Proveedores."
                rgName.Font.Bold = True

                ' iCuenta400 records sub-group 1 under heading V, the first term tested in the V
                ' formula.
                iCuenta400 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "                (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta400)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta400)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Sub-group "2. Otros acreedores." keeps its header row in iCuenta41.
        dtAux = sqlSituacion("41,438,465,466,475,476,477", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "             2. Otros acreedores."
                rgName.Font.Bold = True

                ' iCuenta41 records sub-group 2 under heading V.
                iCuenta41 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "                (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta41)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta41)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Builds the formula for heading V on row ipDesc8 from the printed sub-groups that come
        ' before this point.
        With exHoja
            Dim sHFormulaH As String = "="
            Dim sHFormulaI As String = "="

            ' The V formula adds the printed sub-groups in print order. With sub-group 1 at row 80
            ' and sub-group 2 at row 86, it is "=H80+H86".
            If iCuenta400 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta400)
                sHFormulaI &= "I" & CStr(iCuenta400)
            End If

            If iCuenta41 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta41)
                sHFormulaI &= "I" & CStr(iCuenta41)
            End If

            If iCuenta485 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta485)
                sHFormulaI &= "I" & CStr(iCuenta485)
            End If

            ' When neither sub-group was printed, the V heading cells stay empty and C) reads them
            ' as 0 through ipDesc8.
            If sHFormulaH <> "=" Then
                .Range("H" & CStr(ipDesc8)).Value = sHFormulaH
            End If
            If sHFormulaI <> "=" Then
                .Range("I" & CStr(ipDesc8)).Value = sHFormulaI
            End If
        End With

        ' Group "VI. Periodificaciones a corto plazo." keeps its header row in iCuenta485. The C)
        ' formula below reads that row, so this block must run before it.
        dtAux = sqlSituacion("485,568", ejercicio)
        If dtAux.Rows.Count Then
            With exHoja
                Dim i As Integer
                Dim sHFormulaA As String = ""
                Dim sHFormulaB As String = ""

                row += 1
                rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                rgName.Merge(True)
                rgName.Value = "        VI. Periodificaciones a corto plazo."
                rgName.Font.Bold = True

                ' iCuenta485 records group VI of section C, the last group written before the
                ' grand total.
                iCuenta485 = row

                For i = 0 To dtAux.Rows.Count - 1
                    If dtAux.Rows(i).Item("ejer_0") <> 0 Or dtAux.Rows(i).Item("ejer_1") <> 0 Then
                        row += 1

                        With exHoja
                            rgName = .Range("A" & CStr(row) & ":G" & CStr(row))
                            rgName.Merge(True)
                            rgName.Value = "      (" & dtAux.Rows(i).Item("cuenta") & ") " & dtAux.Rows(i).Item("descripcion")

                            If dtAux.Rows(i).Item("ejer_1") <> 0 Then
                                .Range("H" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_1")
                                .Range("H" & CStr(row)).NumberFormat = "###0.00"
                            End If

                            If dtAux.Rows(i).Item("ejer_0") <> 0 Then
                                .Range("I" & CStr(row)).Value = -dtAux.Rows(i).Item("ejer_0")
                                .Range("I" & CStr(row)).NumberFormat = "###0.00"
                            End If
                        End With

                        If sHFormulaA <> "" Then
                            sHFormulaA &= ":"
                        End If
                        If sHFormulaB <> "" Then
                            sHFormulaB &= ":"
                        End If

                        sHFormulaA &= "H" & CStr(row)
                        sHFormulaB &= "I" & CStr(row)
                    End If
                Next

                If sHFormulaA <> "" Then
                    .Range("H" & CStr(iCuenta485)).Value = "=SUM(" & sHFormulaA & ")"
                End If
                If sHFormulaB <> "" Then
                    .Range("I" & CStr(iCuenta485)).Value = "=SUM(" & sHFormulaB & ")"
                End If
            End With
        End If

        ' Builds the C) formula on row ipDesc6 in sheet order: group I, group II, heading III,
        ' group IV, heading V and group VI. Groups are included only when printed, for example
        ' "=H61+H64+H67+H75+H78+H85".
        With exHoja
            Dim sHFormulaH As String = "="
            Dim sHFormulaI As String = "="

            If iCuenta585 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta585)
                sHFormulaI &= "I" & CStr(iCuenta585)
            End If

            If iCuenta49 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta49)
                sHFormulaI &= "I" & CStr(iCuenta49)
            End If

            ' ipDesc7 and ipDesc8 are always real rows, so headings III and V are always part of
            ' the C) sum.
            If ipDesc7 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(ipDesc7)
                sHFormulaI &= "I" & CStr(ipDesc7)
            End If

            ' Group IV sits between the always-present headings III and V, so it is tested between
            ' them to keep the terms in sheet order.
            If iCuenta5103 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta5103)
                sHFormulaI &= "I" & CStr(iCuenta5103)
            End If

            If ipDesc8 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(ipDesc8)
                sHFormulaI &= "I" & CStr(ipDesc8)
            End If

            ' Group VI is the last term. Its header row is known here because its block ran just
            ' above.
            If iCuenta485 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(iCuenta485)
                sHFormulaI &= "I" & CStr(iCuenta485)
            End If

            If Not IsNothing(sHFormulaH) Then
                ' The C) formula always contains the III and V heading rows, so it is never a bare
                ' "=" when written to ipDesc6.
                .Range("H" & CStr(ipDesc6)).Value = sHFormulaH
            End If
            If Not IsNothing(sHFormulaI) Then
                .Range("I" & CStr(ipDesc6)).Value = sHFormulaI
            End If
        End With

        ' The grand total uses the next free row, directly after the last printed line of group VI
        ' or earlier.
        row += 1
        ' This is the cursor's last move, so the total row sits one below the last line written,
        ' with nothing in between.
        rgName = exHoja.Range("A" & CStr(row) & ":G" & CStr(row))
        rgName.Merge(True)
        rgName.Value = "TOTAL PATRIMONIO NETO Y PASIVO"
        rgName.Font.Bold = True
        ' The top border spans A:I, separating the total from the lines above it in both year
        ' columns.
        With exHoja.Range("A" & CStr(row) & ":I" & CStr(row)).Borders(Excel.XlBordersIndex.xlEdgeTop)
            .LineStyle = Excel.XlLineStyle.xlContinuous
            .Weight = Excel.XlBorderWeight.xlMedium
        End With

        With exHoja
            Dim sHFormulaH As String = "="
            Dim sHFormulaI As String = "="

            ' The total adds only the three section headings A), B) and C). Each of these already
            ' contains its own sub-totals, so the total is, for example, "=H4+H38+H60".
            If ipDesc1 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(ipDesc1)
                sHFormulaI &= "I" & CStr(ipDesc1)
            End If

            ' ipDesc4 is the B) heading row and is never 0, so section B always contributes to the
            ' total.
            If ipDesc4 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(ipDesc4)
                sHFormulaI &= "I" & CStr(ipDesc4)
            End If

            If ipDesc6 <> 0 Then
                If sHFormulaH <> "=" Then
                    sHFormulaH &= "+"
                End If
                If sHFormulaI <> "=" Then
                    sHFormulaI &= "+"
                End If

                sHFormulaH &= "H" & CStr(ipDesc6)
                sHFormulaI &= "I" & CStr(ipDesc6)
            End If

            ' The total goes into the current row, which is the same row as the "TOTAL PATRIMONIO
            ' NETO Y PASIVO" label.
            If Not IsNothing(sHFormulaH) Then
                .Range("H" & CStr(row)).Value = sHFormulaH
            End If
            If Not IsNothing(sHFormulaI) Then
                .Range("I" & CStr(row)).Value = sHFormulaI
            End If
        End With
    End Sub

End Module
