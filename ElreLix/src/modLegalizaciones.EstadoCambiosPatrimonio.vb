' Builds one Excel worksheet through Office Interop. It writes a title, a company line and a
' two-row column header, then walks down the sheet filling balance rows and label-only movement
' rows. Each balance cell comes from a separate sqlEcpn call for a year derived from ejercicio,
' and each filled balance row gets a SUM formula. A single row counter drives every address, so
' the rows appear in the order the blocks run, and the closing font and border pass must run last
' so that the counter already points at the final row. The Imports line lets the code write
' Excel.Worksheet, Excel.Constants and Excel.XlLineStyle instead of the full
' Microsoft.Office.Interop.Excel names.
Imports Microsoft.Office.Interop
Partial Module modLegalizaciones
    ''' <summary>
    ''' Fills a worksheet with the "B) Estado total de cambios en el patrimonio neto" layout.
    ''' Columns B to L each hold one equity item and M holds the row total. numLinea is the only
    ''' source of row numbers, so every address and SUM formula follows from it. With the current
    ''' labels the title is row 1, the company is row 2, the headings are rows 3 and 4, and the
    ''' balance rows A, B, C, D and E land on rows 5, 8, 20, 23 and 35.
    ''' </summary>
    Private Sub ecpn_b(exHoja As Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer)
        ' Excel rows are 1-based, so starting at 1 puts the title on the sheet's first row. Every
        ' later write uses numLinea's current value and each += 1 moves it down one row, so the
        ' order of the blocks below is the order of the rows on the sheet.
        Dim numLinea As Integer = 1

        ' Merge(True) merges each row of the range separately. Here the range is a single row, so
        ' A:M becomes one cell.
        With exHoja.Range("A" & numLinea & ":M" & numLinea)
            .Merge(True)
            .Value = "B) Estado total de cambios en el patrimonio neto"
            .Font.Bold = True
            .Font.Size = 24
            ' The centring applies to the merged A:M cell as a whole, so the title sits in the
            ' middle of the thirteen columns rather than in A.
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        numLinea += 1

        With exHoja.Range("A" & numLinea & ":M" & numLinea)
            .Merge(True)
            ' Trim removes the trailing blanks left when the surname fields are empty.
            .Value = "Empresa: " & (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
            .Font.Bold = True
        End With
        numLinea += 1
        ' numLinea1 keeps the first heading row so the final font size and borders cover the
        ' headings and the body. The 24-point title and the company line are left out of that
        ' formatting.
        Dim numLinea1 As Integer = numLinea

        ' Capital spans B:C on the first heading row and its two sub-headings sit below it on the
        ' second row. D to M are each merged down across both heading rows instead.
        With exHoja.Range("B" & numLinea & ":C" & numLinea)
            ' The merge is limited to B:C on this one row because the two sub-headings below need
            ' their own cells. A Capital merge that reached down to the second heading row would
            ' cover Escriturado and No exigido.
            .Merge(True)
            ' RowHeight applies to the whole row and is measured in points, giving the wrapped
            ' heading text room to show.
            .RowHeight = 31
            .Value = "Capital"
            .Font.Bold = True
        End With
        ' The two Capital sub-headings go in B and C of the second heading row, which is not
        ' merged.
        exHoja.Range("B" & numLinea + 1).Value = "Escriturado"
        exHoja.Range("B" & numLinea + 1).Font.Bold = True
        exHoja.Range("C" & numLinea + 1).Value = "No exigido"
        exHoja.Range("C" & numLinea + 1).Font.Bold = True
        ' MergeCells = True joins the whole two-row range into one cell. Merge(True) would merge
        ' each row on its own and give no vertical merge, so it would not span both heading rows
        ' the way D to M need.
        With exHoja.Range("D" & numLinea & ":D" & numLinea + 1)
            .MergeCells = True
            .Value = "Prima de emisión"
            .Font.Bold = True
        End With
        With exHoja.Range("E" & numLinea & ":E" & numLinea + 1)
            .MergeCells = True
            .Value = "Reservas"
            .Font.Bold = True
        End With
        With exHoja.Range("F" & numLinea & ":F" & numLinea + 1)
            .MergeCells = True
            .Value = "Acciones y participaciones en patrimonio propias"
            .Font.Bold = True
        End With
        With exHoja.Range("G" & numLinea & ":G" & numLinea + 1)
            .MergeCells = True
            .Value = "Resultados de ejercicios anteriores"
            .Font.Bold = True
        End With
        With exHoja.Range("H" & numLinea & ":H" & numLinea + 1)
            .MergeCells = True
            .Value = "Otras aportaciones de socios"
            .Font.Bold = True
        End With
        With exHoja.Range("I" & numLinea & ":I" & numLinea + 1)
            .MergeCells = True
            .Value = "Resultado del ejercicio"
            .Font.Bold = True
        End With
        With exHoja.Range("J" & numLinea & ":J" & numLinea + 1)
            .MergeCells = True
            .Value = "Dividendo a cuenta"
            .Font.Bold = True
        End With
        With exHoja.Range("K" & numLinea & ":K" & numLinea + 1)
            .MergeCells = True
            .Value = "Ajustes por cambios de valor"
            .Font.Bold = True
        End With
        With exHoja.Range("L" & numLinea & ":L" & numLinea + 1)
            .MergeCells = True
            .Value = "Subvenciones donaciones y legados recibidos"
            .Font.Bold = True
        End With
        With exHoja.Range("M" & numLinea & ":M" & numLinea + 1)
            .MergeCells = True
            .Value = "TOTAL"
            .Font.Bold = True
        End With
        ' Only the first heading row gets wrapping and centring. The D to M headings are merged
        ' areas whose top-left cell is on this row, so they take this formatting and their long
        ' text wraps inside the merged area.
        With exHoja.Range("A" & numLinea & ":M" & numLinea)
            .WrapText = True
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With

        ' Skips both heading rows so the first balance row sits directly below them.
        numLinea += 2

        ' Inside this With, a leading dot means exHoja. The nested With .Range only redirects the
        ' dot until its End With, so the query blocks after it address the sheet again.
        With exHoja
            With .Range("A" & numLinea)
                ' & binds more loosely than -, so the year is computed before it is appended to
                ' the label and no parentheses are needed.
                .Value = "A. SALDO, FINAL DEL EJERCICIO " & ejercicio - 2
                ' Bold is set only on A of the balance row. The numbers written into B to M on the
                ' same row keep the default weight.
                .Font.Bold = True
                ' ColumnWidth applies to the whole of column A, so setting it once here also sizes
                ' the indented labels further down. The width is counted in characters of the
                ' standard font.
                .ColumnWidth = 41
            End With

            ' A column cell is written only when the query returns at least one row, its "total"
            ' is not DBNull and it is not zero. Otherwise the cell stays empty, which the row's
            ' SUM counts as zero. Only row 0 of the result is read; any further rows are ignored.
            Dim dtValores As DataTable = sqlEcpn("100,101,102", ejercicio - 2, "")
            ' Rows(0)("total") is an Object, so the <> comparison and the unary minus below are
            ' late-bound. This only compiles with Option Strict Off, and the actual numeric type
            ' returned by the query decides the type of the written value.
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    ' A total of exactly 0 leaves the cell blank instead of writing 0.00. A blank
                    ' balance cell in the output can therefore mean zero, DBNull or an empty
                    ' result, and the three cases cannot be told apart on the sheet.
                    If dtValores.Rows(0)("total") <> 0 Then
                        ' The balance is written with its sign reversed, so a total of -1500 shows
                        ' as 1500.00 and a total of 200 shows as -200.00.
                        .Range("B" & numLinea).Value = -dtValores.Rows(0)("total")
                        ' "###0.00" always shows two decimals and no thousands separator, so
                        ' 12345.6 appears as 12345.60.
                        .Range("B" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            ' dtValores is reused for every column, and each call replaces the previous table.
            ' Only the current column's row 0 is read before the next call overwrites it, so no
            ' values carry over between columns.
            dtValores = sqlEcpn("1030,1040", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("C" & numLinea).Value = -dtValores.Rows(0)("total")
                        ' NumberFormat is set only on cells that receive a value. The M formula
                        ' cells never get one, so they keep Excel's General format, where a sum of
                        ' 1500.5 shows as 1500.5 rather than 1500.50.
                        .Range("C" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            ' Each column's comma-separated list and year are written out again in every balance
            ' row. Changing which figures feed a column means editing the matching block in rows
            ' A, B, C and D, because nothing shares the lists between rows.
            dtValores = sqlEcpn("110", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("D" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("D" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("112,113,114,115,119", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("E" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("E" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("108,109", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("F" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("F" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("108,109", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("F" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("F" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("120,121", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("G" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("G" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("118", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("H" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("H" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("129", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("I" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("I" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("557", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("J" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("J" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("133,1340,137", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("K" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("K" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            ' L is the last column queried, and the SUM in M stops at L. Adding a column would
            ' mean widening the header, every balance block, the SUM range and the A:M ranges used
            ' for wrapping, font size and borders.
            dtValores = sqlEcpn("130,131,132", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("L" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("L" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            ' M holds a live formula over B to L rather than a computed number, so it follows any
            ' later edit of the row. On this first balance row it reads =SUM(B5:L5).
            .Range("M" & numLinea).Value = "=SUM(B" & numLinea & ":L" & numLinea & ")"
        End With

        ' Moves to the first adjustment row below A. With the current layout the two adjustment
        ' labels land on rows 6 and 7, which puts row B on row 8.
        numLinea += 1
        ' The adjustment rows carry labels only. No values and no total are written, so their
        ' cells stay empty.
        exHoja.Range("A" & numLinea).Value = "  I. Ajustes por cambios de criterio " & ejercicio - 2 & " y anteriores"
        ' The label year is computed before concatenation, as on row A, so for ejercicio 2020 this
        ' reads "2018 y anteriores".
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "  II. Ajustes por errores " & ejercicio - 2 & " y anteriores"
        numLinea += 1

        With exHoja
            With .Range("A" & numLinea)
                ' The label shows ejercicio - 1, but the values below are queried for ejercicio -
                ' 2, the same year as row A.
                .Value = "B. SALDO AJUSTADO, INICIO DEL EJERCICIO " & ejercicio - 1 & ""
                .Font.Bold = True
            End With

            ' This Dim is allowed even though row A also declared dtValores, because each With
            ' block is its own scope; a second Dim inside the same block would not compile. The
            ' lists and year match row A exactly, and the two adjustment rows between them carry
            ' no values. As a result B to L here repeat row A's figures, provided the data does
            ' not change between the calls.
            Dim dtValores As DataTable = sqlEcpn("100,101,102", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("B" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("B" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("1030,1040", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("C" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("C" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("110", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("D" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("D" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("112,113,114,115,119", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("E" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("E" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("108,109", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("F" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("F" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("108,109", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("F" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("F" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("120,121", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("G" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("G" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("118", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("H" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("H" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("129", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("I" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("I" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("557", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("J" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("J" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("133,1340,137", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("K" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("K" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("130,131,132", ejercicio - 2, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("L" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("L" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            ' The total uses the same numLinea as its row, so with the current layout it reads
            ' =SUM(B8:L8).
            .Range("M" & numLinea).Value = "=SUM(B" & numLinea & ":L" & numLinea & ")"
        End With

        ' Moves to the result row, row 9 with the current layout. Unlike the label rows that
        ' follow, it gets a value and a SUM.
        numLinea += 1
        With exHoja.Range("A" & numLinea)
            .Value = "  I. Resultado de la cuenta de pérdidas y ganancias"
            .Font.Bold = True
        End With
        Dim dtCuenta As DataTable = sqlEcpn("129", ejercicio - 1, "")
        If dtCuenta.Rows.Count > 0 Then
            If IsDBNull(dtCuenta.Rows(0)("total")) = False Then
                If dtCuenta.Rows(0)("total") <> 0 Then
                    exHoja.Range("I" & numLinea).Value = -dtCuenta.Rows(0)("total")
                    exHoja.Range("I" & numLinea).NumberFormat = "###0.00"
                End If
            End If
        End If
        ' With the current layout this total is =SUM(B9:L9).
        exHoja.Range("M" & numLinea).Value = "=SUM(B" & numLinea & ":L" & numLinea & ")"

        numLinea += 1
        ' From here down to "2. Otras variaciones" the rows are labels only, with no values or
        ' totals. Each label takes one row, so adding or removing one shifts every later row,
        ' including rows C, D and E and their SUM formulas.
        exHoja.Range("A" & numLinea).Value = "  II. Ingresos y gastos reconocidos en patrimonio neto"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    1. Ingresos fiscales a distribuir en varios ejercicios"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    2. Otros ingresos y gastos reconocidos en patrimonio neto"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "  III. Operaciones con socios o propietarios"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    1. Aumentos de capital"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    2. (-) Reducciones de capital"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    3. Otras operaciones con socios o propietarios"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "  IV. Otras variaciones del patrimonio neto"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    1. Movimiento de la reserva de revalorización"
        numLinea += 1
        ' With the current layout this last label is row 19, so the increment below places row C
        ' on row 20.
        exHoja.Range("A" & numLinea).Value = "    2. Otras variaciones"

        numLinea += 1
        With exHoja.Range("A" & numLinea)
            ' The label year here is ejercicio - 1, the same year as the result row above.
            .Value = "C. SALDO, FINAL DEL EJERCICIO " & ejercicio - 1 & ""
            ' Only A is bolded on row C, matching the other balance rows.
            .Font.Bold = True
        End With

        With exHoja
            ' Row C moves the query year to ejercicio - 1, one year later than rows A and B, while
            ' using the same comma-separated lists column for column.
            Dim dtValores As DataTable = sqlEcpn("100,101,102", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("B" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("B" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("1030,1040", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("C" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("C" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("110", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("D" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("D" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("112,113,114,115,119", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("E" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("E" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("108,109", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("F" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("F" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("108,109", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("F" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("F" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("120,121", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("G" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("G" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("118", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("H" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("H" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("129", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("I" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("I" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("557", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("J" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("J" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("133,1340,137", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("K" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("K" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("130,131,132", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("L" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("L" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            ' With the current layout this total is =SUM(B20:L20).
            .Range("M" & numLinea).Value = "=SUM(B" & numLinea & ":L" & numLinea & ")"
        End With

        ' The adjustment rows after C land on rows 21 and 22 with the current layout. Their labels
        ' append ejercicio - 1 without the "y anteriores" suffix used after row A.
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "  I. Ajustes por cambios de criterio " & ejercicio - 1
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "  II. Ajustes por errores " & ejercicio - 1
        numLinea += 1

        With exHoja
            With .Range("A" & numLinea)
                ' Row D's label uses ejercicio itself, the latest year passed in.
                .Value = "D. SALDO AJUSTADO, INICIO DEL EJERCICIO " & ejercicio
                .Font.Bold = True
            End With

            ' Row D repeats row C's lists and year (ejercicio - 1), even though its label shows
            ' ejercicio. With the adjustment rows between them empty, D's B to L match C's.
            Dim dtValores As DataTable = sqlEcpn("100,101,102", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("B" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("B" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("1030,1040", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("C" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("C" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("110", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("D" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("D" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("112,113,114,115,119", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("E" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("E" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("108,109", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("F" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("F" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("108,109", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("F" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("F" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("120,121", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("G" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("G" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("118", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("H" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("H" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("129", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("I" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("I" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("557", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("J" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("J" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("133,1340,137", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("K" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("K" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            dtValores = sqlEcpn("130,131,132", ejercicio - 1, "")
            If dtValores.Rows.Count > 0 Then
                If IsDBNull(dtValores.Rows(0)("total")) = False Then
                    If dtValores.Rows(0)("total") <> 0 Then
                        .Range("L" & numLinea).Value = -dtValores.Rows(0)("total")
                        .Range("L" & numLinea).NumberFormat = "###0.00"
                    End If
                End If
            End If

            ' With the current layout this total is =SUM(B23:L23).
            .Range("M" & numLinea).Value = "=SUM(B" & numLinea & ":L" & numLinea & ")"
        End With

        ' Rows from here down to E carry labels only and get no values or totals.
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "  I. Resultado de la cuenta de pérdidas y ganancias"

        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "  II. Ingresos y gastos reconocidos en patrimonio neto"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    1. Ingresos fiscales a distribuir en varios ejercicios"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    2. Otros ingresos y gastos reconocidos en patrimonio neto"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "  III. Operaciones con socios o propietarios"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    1. Aumentos de capital"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    2. (-) Reducciones de capital"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    3. Otras operaciones con socios o propietarios"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "  IV. Otras variaciones del patrimonio neto"
        numLinea += 1
        exHoja.Range("A" & numLinea).Value = "    1. Movimiento de la reserva de revalorización"
        numLinea += 1
        ' With the current layout this is row 34, so row E follows on row 35.
        exHoja.Range("A" & numLinea).Value = "    2. Otras variaciones"

        numLinea += 1
        ' Row E gets only its label. No query runs for it, so B to L stay empty and M gets no SUM
        ' formula.
        With exHoja.Range("A" & numLinea)
            ' Row E is the last row written, and it closes the block formatted below.
            .Value = "E. SALDO, FINAL DEL EJERCICIO " & ejercicio
            .Font.Bold = True
        End With


        ' Size 8 applies from the first heading row through row E, which with the current layout
        ' is rows 3 to 35.
        With exHoja.Range("A" & numLinea1 & ":M" & numLinea).Font
            ' numLinea still points at row E here, so both passes end there. A row appended after
            ' E would fall outside this block unless these two passes stay at the end of the
            ' method. Setting Size leaves Bold unchanged, so the bold headings and balance labels
            ' stay bold at 8 points.
            .Size = 8
        End With
        ' Setting LineStyle on the whole Borders collection draws continuous lines on every cell
        ' edge of the block, inside lines included.
        With exHoja.Range("A" & numLinea1 & ":M" & numLinea).Borders
            .LineStyle = Excel.XlLineStyle.xlContinuous
        End With
    End Sub

End Module
