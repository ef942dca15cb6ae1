' Builds an expense report in a new Excel workbook through Excel automation. It lists expense
' records grouped by document number, then adds subtotals per rate and a grand total.
' ExportarGastosExcel moves down the sheet with one hand-advanced row cursor: header rows first,
' column headings on row 6, one line per input row from row 7, then summary blocks placed relative
' to the last detail row. As each row is written, its VAT/RE rates and retention rate are passed
' to nuevoIva and nuevaRetencion together with two in-memory tables, and the rows of those tables
' later drive SUMIF formulas that Excel computes over the detail rows. A progress form is stepped
' once per input row, and the workbook is left open and unsaved for the user.
Imports System.Data.OleDb
Imports Spire.Pdf
Imports Renci.SshNet
Imports System.Net.Mail
Imports Excel = Microsoft.Office.Interop.Excel
Imports Newtonsoft.Json
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports Microsoft.Win32


Partial Module modLibros

    Friend Sub ExportarGastosExcel(tabla As DataTable, fechaDesde As String, fechaHasta As String, actividad As String, totalBase As Double, totaliva As Double, totalRe As Double, totalRet As Double, totalTotal As Double, frmProgreso As frmProgreso)

        ' tablaImpuestos holds VAT and RE rate pairs and tablaRetenciones holds retention rates.
        ' Each table has one reusable DataRow, which is passed with its table to nuevoIva or
        ' nuevaRetencion on every detail row.
        Dim tablaImpuestos As New DataTable("impuestos")
        Dim ColIva As New DataColumn("iva")
        ColIva.DataType = System.Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(ColIva)

        Dim ColRe As New DataColumn("re")
        ColRe.DataType = System.Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(ColRe)

        Dim ColAux As New DataColumn("retencion")
        ColAux.DataType = System.Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(ColAux)
        Dim renImpuesto As DataRow = tablaImpuestos.NewRow

        Dim tablaRetenciones As New DataTable("retenciones")
        Dim colRetenciones As New DataColumn("retencion")
        colRetenciones.DataType = System.Type.GetType("System.Decimal")
        tablaRetenciones.Columns.Add(colRetenciones)
        Dim renRetenciones As DataRow = tablaRetenciones.NewRow

        ' CrearExcel supplies the Excel application, and the report is written to the first sheet
        ' of a freshly added workbook.
        Dim app As Excel.Application = CrearExcel()
        Dim libro As Excel.Workbook = app.Workbooks.Add()
        Dim hoja As Excel.Worksheet = CType(libro.Worksheets(1), Excel.Worksheet)

        ' i is the current sheet row and is advanced by hand throughout; the SUMIF ranges further
        ' down hard-code row 7 as the first detail row, so adding or removing a header row here
        ' means changing those formulas as well.
        Dim i As Integer = 1
        Dim rango = hoja.Range("A" & i & ":N" & i)
        ' Merge(True) merges each row of the range across its columns, so the title spans columns
        ' A to N of row 1 and can be centred over the whole report.
        rango.Merge(True)
        rango.Value = "Listado de gastos"
        rango.Font.Bold = True
        rango.Font.Size = 18
        rango.HorizontalAlignment = Excel.Constants.xlCenter

        i = i + 1
        With hoja
            .Range("A" & i).Value = "Empresa:"
            rango = .Range("B" & i)
            rango.Value = frmPrincipal.lbCif.Text & "  " & frmPrincipal.lbNombre.Text
            rango.Font.Bold = True
        End With

        i = i + 1
        With hoja
            .Range("A" & i).Value = "Actividad: "
            rango = .Range("B" & i)
            rango.Value = actividad
            rango.Font.Bold = True
        End With

        i = i + 1
        ' Row 4 is left blank; row 5 carries the current date at the left and the requested period
        ' right-aligned in column M.
        i = i + 1
        With hoja
            rango = hoja.Range("A" & i)
            rango.Value = Date.Now.ToShortDateString
            rango.Font.Bold = True
        End With
        With hoja
            rango = .Range("M" & i)
            rango.HorizontalAlignment = Excel.Constants.xlRight
            rango.Value = "Entre " & fechaDesde & " y " & fechaHasta
            rango.Font.Bold = True
        End With

        ' Row 6 holds the column headings and sets the widths of columns A to M; the medium border
        ' frames only this heading row.
        i = i + 1
        With hoja
            .Range("A" & i).Value = "Nº. orden"
            .Range("A" & i).ColumnWidth = 10
            .Range("B" & i).Value = "Nº Documento"
            .Range("B" & i).ColumnWidth = 14
            .Range("C" & i).Value = "Fecha"
            .Range("C" & i).ColumnWidth = 12
            .Range("D" & i).Value = "Concepto"
            .Range("D" & i).ColumnWidth = 40
            .Range("E" & i).Value = "Descripcion"
            .Range("E" & i).ColumnWidth = 40
            .Range("F" & i).Value = "Base Imp."
            .Range("F" & i).ColumnWidth = 13
            .Range("G" & i).Value = "% (IVA)"
            .Range("G" & i).ColumnWidth = 13
            .Range("H" & i).Value = "IVA"
            .Range("H" & i).ColumnWidth = 13
            .Range("I" & i).Value = "% (R.E.)"
            .Range("I" & i).ColumnWidth = 13
            .Range("J" & i).Value = "R.E."
            .Range("J" & i).ColumnWidth = 13
            .Range("K" & i).Value = "% (Ret.)"
            .Range("K" & i).ColumnWidth = 13
            .Range("L" & i).Value = "Ret."
            .Range("L" & i).ColumnWidth = 13
            .Range("M" & i).Value = "Total"
            .Range("M" & i).ColumnWidth = 13
            .Range("A" & i & ":M" & i & "").Font.Bold = True
            .Range("A" & i & ":M" & i & "").BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)

            ' Column C is given text format before any detail value is written, so the dates
            ' placed there as short-date strings stay as typed text instead of being reinterpreted
            ' by Excel.
            .Columns("C").NumberFormat = "@"
        End With
        i = i + 1


        ' doc keeps the numero of the previous input row, so rows of one document must arrive
        ' consecutively; a document split by other rows would start a second group.
        Dim doc As String = ""
        For indice = 0 To tabla.Rows.Count - 1
            With hoja
                ' Only the first row of a group writes the order number, document number, date and
                ' column D; later rows of the same numero fill columns E to M only. The order
                ' number is the row position, so for numeros A, A, B the groups are numbered 1 and
                ' 3.
                If doc <> tabla.Rows(indice).Item("numero") Then
                    .Range("A" & i).Value = indice + 1
                    .Range("B" & i).Value = tabla.Rows(indice).Item("numero")
                    .Range("B" & i).HorizontalAlignment = Excel.Constants.xlRight
                    .Range("C" & i).Value = CDate(tabla.Rows(indice).Item("fecha")).ToShortDateString()
                    .Range("C" & i).HorizontalAlignment = Excel.Constants.xlLeft
                    .Range("D" & i).Value = tabla.Rows(indice).Item("descripcion")
                    ' Starting a new group draws a thin line under the previous sheet row, closing
                    ' the group above; the first input row has no group above it to close.
                    If indice <> 0 Then
                        With hoja
                            With DirectCast(.Range("A" & (i - 1) & ":M" & (i - 1)), Excel.Range)
                                With DirectCast(.Borders(Excel.XlBordersIndex.xlEdgeBottom), Excel.Border)
                                    .LineStyle = Excel.XlLineStyle.xlContinuous
                                    .Weight = Excel.XlBorderWeight.xlThin
                                End With
                            End With
                        End With
                    End If
                End If
                .Range("E" & i).Value = tabla.Rows(indice).Item("concepto")
                .Range("F" & i).Value = tabla.Rows(indice).Item("base")
                .Range("F" & i).NumberFormat = "###0.00"
                ' A null tipoiva or tipore is taken as 0, so lines without those rates are still
                ' passed to nuevoIva with a 0 rate.
                Dim tipoIva As Double = 0
                Dim tipoRe As Double = 0
                If Not IsDBNull(tabla.Rows(indice).Item("tipoiva")) Then
                    tipoIva = tabla.Rows(indice).Item("tipoiva")
                End If

                .Range("G" & i).Value = tipoIva
                .Range("G" & i).NumberFormat = "###0.00"
                If Not IsDBNull(tabla.Rows(indice).Item("tipoiva")) Then
                    tipoIva = tabla.Rows(indice).Item("tipoiva")
                End If
                If Not IsDBNull(tabla.Rows(indice).Item("tipore")) Then
                    tipoRe = tabla.Rows(indice).Item("tipore")
                End If
                ' The rate pair is handed over for every input row, whether or not it starts a new
                ' document group.
                nuevoIva(tablaImpuestos, renImpuesto, tipoIva, tipoRe)
                .Range("H" & i).Value = tabla.Rows(indice).Item("cuotaiva")
                .Range("H" & i).NumberFormat = "###0.00"
                ' A retention rate is handed to nuevaRetencion only when tiporet is not null; rows
                ' without one leave tablaRetenciones untouched.
                If Not IsDBNull(tabla.Rows(indice).Item("tiporet")) Then
                    nuevaRetencion(tablaRetenciones, renRetenciones, CDbl(tabla.Rows(indice).Item("tiporet")))
                End If
                .Range("I" & i).Value = tabla.Rows(indice).Item("tipore")
                .Range("I" & i).NumberFormat = "###0.00"
                .Range("J" & i).Value = tabla.Rows(indice).Item("cuotare")
                .Range("J" & i).NumberFormat = "###0.00"
                .Range("K" & i).Value = tabla.Rows(indice).Item("tiporet")
                .Range("K" & i).NumberFormat = "###0.00"
                .Range("L" & i).Value = tabla.Rows(indice).Item("coutaret")
                .Range("L" & i).NumberFormat = "###0.00"
                .Range("M" & i).Value = tabla.Rows(indice).Item("total")
                .Range("M" & i).NumberFormat = "###0.00"
                doc = tabla.Rows(indice).Item("numero")
            End With
            ' The cursor moves one sheet row per input row, so detail rows run from row 7 to row 6
            ' + tabla.Rows.Count.
            i = i + 1
            ' The progress bar is stepped from its current value, one step per input row.
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next

        ' Stepping back leaves i on the last detail row, which gets a medium bottom line; with an
        ' empty tabla this lands on the heading row 6.
        i = i - 1
        With hoja
            With DirectCast(.Range("A" & (i) & ":M" & (i)), Excel.Range)
                With DirectCast(.Borders(Excel.XlBordersIndex.xlEdgeBottom), Excel.Border)
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = Excel.XlBorderWeight.xlMedium
                End With
            End With
        End With

        ' fila is the last detail row and bounds every SUMIF below; one row is left blank and the
        ' summary headings go on fila + 2.
        Dim fila As Integer = i
        i = i + 2

        ' The whole summary block, retentions included, is written only when tablaImpuestos holds
        ' at least one row.
        If tablaImpuestos.Rows.Count <> 0 Then
            ' Sorting through DefaultView and ToTable replaces the table with a copy ordered by
            ' VAT rate, highest first, which sets the order of the summary rows.
            tablaImpuestos.DefaultView.Sort = "iva DESC"
            tablaImpuestos = tablaImpuestos.DefaultView.ToTable()
            With hoja
                rango = .Range("E" & i & ":H" & i)
                rango.Merge(True)
                rango.Value = "Suma IVA"
                rango.Font.Bold = True
                rango.HorizontalAlignment = Excel.Constants.xlCenter
                rango.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
                rango = .Range("I" & i & ":J" & i)
                rango.Merge(True)
                rango.Value = "Suma R.E."
                rango.Font.Bold = True
                rango.HorizontalAlignment = Excel.Constants.xlCenter
                rango.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
                rango = .Range("K" & i & ":L" & i)
                rango.Merge(True)
                rango.Value = "Suma Retenciones"
                rango.Font.Bold = True
                rango.HorizontalAlignment = Excel.Constants.xlCenter
                rango.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            i = i + 1
            ' The summary writes one row per entry, starting at fila + 3. The rate goes in G, and
            ' SUMIF adds the base (F) and VAT (H) of every detail row whose G equals it. With fila
            ' = 20 and i = 23, F23 becomes =SUMIF(G7:G20,G23,F7:F20).
            For indice = 0 To tablaImpuestos.Rows.Count - 1
                With hoja
                    .Range("G" & i).Value = tablaImpuestos.Rows(indice).Item("iva")
                    .Range("G" & i).NumberFormat = "###0.00"
                    .Range("F" & i).Value = "=SUMIF(G7:G" & fila & ",G" & i & ",F7:F" & fila & ")"
                    .Range("F" & i).NumberFormat = "###0.00"
                    .Range("H" & i).Value = "=SUMIF(G7:G" & fila & ",G" & i & ",H7:H" & fila & ")"
                    .Range("H" & i).NumberFormat = "###0.00"
                    If tablaImpuestos.Rows(indice).Item("re") <> 0 Then
                        .Range("I" & i).Value = tablaImpuestos.Rows(indice).Item("re")
                        .Range("I" & i).NumberFormat = "###0.00"
                        .Range("J" & i).Value = "=SUMIF(I7:I" & fila & ",I" & i & ",J7:J" & fila & ")"
                        .Range("J" & i).NumberFormat = "###0.00"
                    End If
                End With
                i = i + 1
            Next
            ' Retentions form a separate list in K and L that starts on the same row as the VAT
            ' summary, so the two lists sit side by side and may differ in length.
            Dim ftab As Integer = fila + 3
            For indice = 0 To tablaRetenciones.Rows.Count - 1
                With hoja
                    .Range("K" & ftab + indice).Value = tablaRetenciones.Rows(indice).Item("retencion")
                    .Range("K" & ftab + indice).NumberFormat = "###0.00"
                    .Range("L" & ftab + indice).Value = "=SUMIF(K7:K" & fila & ",K" & ftab + indice & ",L7:L" & fila & ")"
                    .Range("L" & ftab + indice).NumberFormat = "###0.00"
                End With
            Next
            ' The totals row goes below whichever list is longer. For example, three VAT rows and
            ' five retentions starting at fila + 3 leave i at fila + 6 and fila + 8, so the totals
            ' go on fila + 8.
            i = Math.Max(i, ftab + tablaRetenciones.Rows.Count)
        End If
        ' The totals row gets a thick top line across columns F to L, separating it from the
        ' summary rows above.
        With hoja
            With DirectCast(.Range("F" & i & ":L" & i & ""), Excel.Range)
                With DirectCast(.Borders(Excel.XlBordersIndex.xlEdgeTop), Excel.Border)
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = Excel.XlBorderWeight.xlThick
                End With
            End With
            With .Range("E" & i)
                .Value = "TOTAL"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlRight
            End With
            ' filaIni is the first summary row, so each SUM adds the summary lines above the
            ' totals row rather than the detail rows.
            Dim filaIni As Integer = fila + 3
            With .Range("F" & i)
                .Value = "=SUM(F" & filaIni & ":F" & (i - 1) & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("H" & i)
                .Value = "=SUM(H" & filaIni & ":H" & (i - 1) & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("J" & i)
                .Value = "=SUM(J" & filaIni & ":J" & (i - 1) & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("L" & i)
                .Value = "=SUM(L" & filaIni & ":L" & (i - 1) & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("M" & i)
                ' The grand total in M adds the base, VAT, RE and retention totals of this row as
                ' the cells stand, with no sign change applied.
                .Value = "=SUM(F" & i & ",H" & i & ",J" & i & ",L" & i & ")"
                .NumberFormat = "###0.00"
                .Font.Bold = True
            End With
        End With

        ' Excel is shown with the workbook unsaved and the local references are dropped, leaving
        ' the report open for the user to review or save.
        app.Application.Visible = True
        hoja = Nothing
        app = Nothing

    End Sub

End Module
