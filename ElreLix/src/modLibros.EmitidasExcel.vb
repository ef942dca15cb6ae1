' Builds a new Excel workbook that lists issued invoices: a header block, one sheet row per line
' of the input table, a per-rate summary of IVA, R.E. and retentions, and a grand total row. It
' reads the rows of tabla in order, writes them into the first worksheet, and advances frmProgreso
' by one step per row. Along the way it passes each row's IVA/R.E. rate pair to nuevoIva and each
' non-null retention rate to nuevaRetencion, which fill tablaImpuestos and tablaRetenciones. Those
' two tables then drive the summary rows. The summary rows hold SUMIF formulas over the data rows.
' The workbook is left open and visible rather than saved.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Module modLibros
    Friend Sub ExportarFacturasEmitidasExcel(tabla As System.Data.DataTable, fechaDesde As String,
            fechaHasta As String, actividad As String, totalBase As Double, totaliva As Double,
            totalRe As Double, totalRet As Double, totalTotal As Double, frmProgreso As frmProgreso)
        Dim oExcel As Microsoft.Office.Interop.Excel.Application, oWkbs As Microsoft.Office.Interop.Excel.Workbooks, oWkb As Microsoft.Office.Interop.Excel.Workbook
        Dim oHojas As Microsoft.Office.Interop.Excel.Sheets
        Dim oHoja As Microsoft.Office.Interop.Excel.Worksheet
        ' Filled by nuevoIva during the data loop; after the loop, each of its rows becomes one
        ' line of the IVA/R.E. summary.
        Dim tablaImpuestos As New System.Data.DataTable("impuestos")
        Dim nuevaColumna As New DataColumn("iva")
        nuevaColumna.DataType = System.Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(nuevaColumna)
        nuevaColumna = New DataColumn("re")
        nuevaColumna.DataType = System.Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(nuevaColumna)
        nuevaColumna = New DataColumn("retencion")
        nuevaColumna.DataType = System.Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(nuevaColumna)
        Dim filaimpuestos As DataRow
        filaimpuestos = tablaImpuestos.NewRow
        ' Filled by nuevaRetencion only for rows whose tiporet is not null; each of its rows
        ' becomes one line of the retention summary in columns L and M.
        Dim tablaRetenciones As New System.Data.DataTable("retenciones")
        nuevaColumna = New DataColumn("retencion")
        nuevaColumna.DataType = System.Type.GetType("System.Decimal")
        tablaRetenciones.Columns.Add(nuevaColumna)
        Dim filaretenciones As DataRow
        filaretenciones = tablaRetenciones.NewRow
        ' The workbook is created through modExcel.CrearExcel, and its first worksheet receives
        ' everything written below.
        oExcel = modExcel.CrearExcel
        oWkbs = oExcel.Workbooks
        oWkb = oWkbs.Add
        oHojas = oWkb.Worksheets
        'Seleccionamos la primera hoja
        oHoja = oHojas(1)
        ' fila is the running sheet row. Title is row 1, company row 2, activity row 3, row 4 is
        ' left blank, date and range are row 5, and column headers are row 6. Data therefore
        ' starts at row 7, which the SUMIF ranges later hard-code as H7, G7 and so on.
        Dim fila As Integer = 1
        With oHoja
            ' The title is merged across A:N, the same width as the fourteen data columns.
            With .Range("A" & fila & ":" & "N" & fila)
                .Merge(True)
                .value = "Listado de facturas emitidas"
                .Font.Bold = True
                .Font.Size = 18
                .HorizontalAlignment = Constants.xlCenter
            End With
            fila = fila + 1
            With .Range("A" & fila)
                .Value = "Empresa:"
            End With
            With .Range("B" & fila)
                ' The company text is taken from the CIF and name labels on the main form, so that
                ' form must already be loaded.
                .Value = frmPrincipal.lbCif.Text & "  " & frmPrincipal.lbNombre.Text
                .Font.Bold = True
            End With
            fila = fila + 1
            With .Range("A" & fila)
                .Value = "Actividad: "
            End With
            With .Range("B" & fila)
                .Value = actividad
                .Font.Bold = True
            End With
            fila = fila + 1
            fila = fila + 1
            With .Range("A" & fila)
                ' The generation date goes on the left of row 5 and the requested period on the
                ' right, in column N.
                .Value = Now.ToShortDateString
                .Font.Bold = True
            End With
            With .Range("N" & fila)
                .HorizontalAlignment = Constants.xlRight
                .Value = "Entre " & fechaDesde & " y " & fechaHasta
                .Font.Bold = True
            End With
            fila = fila + 1
            ' Each header cell also sets its column width, so the widths apply to the whole column
            ' for the data rows.
            With .Range("A" & fila)
                .Value = "Nº. orden"
                .ColumnWidth = 10
            End With
            With .Range("B" & fila)
                .Value = "Nº Documento"
                .ColumnWidth = 14
            End With
            With .Range("C" & fila)
                .Value = "Fecha"
                .ColumnWidth = 12
            End With
            With .Range("D" & fila)
                .Value = "Cliente/Deudor"
                .ColumnWidth = 40
            End With
            With .Range("E" & fila)
                .Value = "NIF/CIF"
                .ColumnWidth = 13
            End With
            With .Range("F" & fila)
                .Value = "Concepto"
                .ColumnWidth = 40
            End With
            With .Range("G" & fila)
                .Value = "Base Imp."
                .ColumnWidth = 13
            End With
            With .Range("H" & fila)
                .Value = "% (IVA)"
                .ColumnWidth = 13
            End With
            With .Range("I" & fila)
                .Value = "IVA"
                .ColumnWidth = 13
            End With
            With .Range("J" & fila)
                .Value = "% (R.E.)"
                .ColumnWidth = 13
            End With
            With .Range("K" & fila)
                .Value = "R.E."
                .ColumnWidth = 13
            End With
            With .Range("L" & fila)
                .Value = "% (Ret.)"
                .ColumnWidth = 13
            End With
            With .Range("M" & fila)
                .Value = "Ret."
                .ColumnWidth = 13
            End With
            With .Range("N" & fila)
                .Value = "Total"
                .ColumnWidth = 13
            End With
            With .Range("A" & fila & ":" & "N" & fila)
                .Font.Bold = True
                .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
            End With
            ' Column C is set to text before any data is written, so the short date strings below
            ' stay as written instead of being converted by Excel.
            .Columns("C").NumberFormat = "@"
        End With
        'Insertamos los datos----------------------------------------------------------
        fila = fila + 1
        ' _Numero remembers the invoice number of the previous row. Consecutive rows with the same
        ' numero are treated as lines of one invoice.
        Dim _Numero As String = ""
        Dim impuesto As Double, retencion As Double
        For i As Integer = 0 To tabla.Rows.Count - 1
            Dim _Id As String = tabla.Rows(i).Item("id")
            With oHoja
                ' Identifying columns A to E are written only on the first row of each invoice.
                ' For example, rows numbered 5, 5, 6 fill A:E on the first and third sheet rows
                ' only. The order number in A is i + 1, the position in tabla, not a running
                ' invoice count.
                If _Numero <> tabla.Rows(i).Item("numero") Then
                    .Range("A" & fila).Value = (i + 1)
                    .Range("B" & fila).Value = tabla.Rows(i).Item("numero")
                    .Range("B" & fila).HorizontalAlignment = Constants.xlRight
                    .Range("C" & fila).Value = CDate(tabla.Rows(i).Item("fecha")).ToShortDateString
                    .Range("C" & fila).HorizontalAlignment = Constants.xlLeft
                    .Range("D" & fila).Value = tabla.Rows(i).Item("cliente")
                    .Range("E" & fila).Value = tabla.Rows(i).Item("cif")
                    If i <> 0 Then
                        ' A thin line under the previous row separates invoices. The first row is
                        ' skipped because the row above it is the header, which already has a
                        ' medium border.
                        With oHoja.Range("A" & (fila - 1) & ":" & "N" & (fila - 1)).Borders(XlBordersIndex.xlEdgeBottom)
                            .LineStyle = XlLineStyle.xlContinuous
                            .Weight = XlBorderWeight.xlThin
                        End With
                    End If
                End If
                ' Concept and all amounts are written for every row, including continuation lines
                ' of the same invoice.
                .Range("F" & fila).Value = tabla.Rows(i).Item("concepto")
                .Range("G" & fila).Value = tabla.Rows(i).Item("base")
                .Range("G" & fila).NumberFormat = "###0.00"
                impuesto = 0
                retencion = 0
                ' A null IVA rate is written as 0 in column H, so such rows are grouped under the
                ' 0 rate in the summary SUMIF.
                If Not IsDBNull(tabla.Rows(i).Item("tipoiva")) Then
                    impuesto = tabla.Rows(i).Item("tipoiva")
                End If
                .Range("H" & fila).Value = impuesto
                .Range("H" & fila).NumberFormat = "###0.00"
                '#comprobamos si hay iva en el vector
                If Not IsDBNull(tabla.Rows(i).Item("tipoiva")) Then
                    impuesto = tabla.Rows(i).Item("tipoiva")
                End If
                If Not IsDBNull(tabla.Rows(i).Item("tipore")) Then
                    retencion = tabla.Rows(i).Item("tipore")
                End If
                ' The IVA rate and the R.E. rate, each 0 when null, are handed to nuevoIva as a
                ' pair.
                nuevoIva(tablaImpuestos, filaimpuestos, impuesto, retencion)
                .Range("I" & fila).Value = tabla.Rows(i).Item("cuotaiva")
                .Range("I" & fila).NumberFormat = "###0.00"
                'retenciones
                If Not IsDBNull(tabla.Rows(i).Item("tiporet")) Then
                    nuevaRetencion(tablaRetenciones, filaretenciones, tabla.Rows(i).Item("tiporet"))
                End If
                ' re
                .Range("J" & fila).Value = tabla.Rows(i).Item("tipore")
                .Range("J" & fila).NumberFormat = "###0.00"
                .Range("K" & fila).Value = tabla.Rows(i).Item("cuotare")
                .Range("K" & fila).NumberFormat = "###0.00"
                ' ret
                .Range("L" & fila).Value = tabla.Rows(i).Item("tiporet")
                .Range("L" & fila).NumberFormat = "###0.00"
                .Range("M" & fila).Value = tabla.Rows(i).Item("coutaret")
                .Range("M" & fila).NumberFormat = "###0.00"
                .Range("N" & fila).Value = tabla.Rows(i).Item("total")
                .Range("N" & fila).NumberFormat = "###0.00"
                ' Updated after the row is written, so the comparison at the top of the next pass
                ' is against this row's number.
                _Numero = tabla.Rows(i).Item("numero")
            End With
            fila = fila + 1
            ' One progress step per table row, so the bar's maximum is expected to match
            ' tabla.Rows.Count.
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next
        ' Undoes the last increment so fila points at the last data row, which gets a medium
        ' bottom border closing the list.
        fila = fila - 1
        With oHoja.Range("A" & fila & ":" & "N" & fila).Borders(XlBordersIndex.xlEdgeBottom)
            .LineStyle = XlLineStyle.xlContinuous
            .Weight = XlBorderWeight.xlMedium
        End With
        ' filaUltima is the end of every SUMIF range below. With 14 data rows, the ranges are rows
        ' 7 to 20.
        Dim filaUltima As Integer = fila ' guardamos la ultima fila
        ' One blank row is left, then the summary headings, so summary data begins at filaUltima +
        ' 3.
        fila = fila + 2
        If tablaImpuestos.Rows.Count <> 0 Then
            'ordenamos tipoivas de manera descendente
            tablaImpuestos.DefaultView.Sort = "iva DESC"
            tablaImpuestos = tablaImpuestos.DefaultView.ToTable()
            With oHoja
                With .Range("G" & fila & ":" & "I" & fila)
                    .Merge(True)
                    .Value = "Suma IVA"
                    .Font.Bold = True
                    .HorizontalAlignment = Constants.xlCenter
                    .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin)
                End With
                With .Range("J" & fila & ":" & "K" & fila)
                    .Merge(True)
                    .Value = "Suma R.E."
                    .Font.Bold = True
                    .HorizontalAlignment = Constants.xlCenter
                    .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin)
                End With
                With .Range("L" & fila & ":" & "M" & fila)
                    .Merge(True)
                    .Value = "Suma Retenciones"
                    .Font.Bold = True
                    .HorizontalAlignment = Constants.xlCenter
                    .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin)
                End With
            End With
            fila = fila + 1
            For i As Integer = 0 To tablaImpuestos.Rows.Count - 1
                With oHoja
                    .Range("H" & fila).Value = tablaImpuestos.Rows(i).Item("iva")
                    .Range("H" & fila).NumberFormat = "###0.00"
                    .Range("G" & fila).Value = "=SUMIF(H7:H" & filaUltima & ",H" & fila & ",G7:G" & filaUltima & ")"
                    .Range("G" & fila).NumberFormat = "###0.00"
                    .Range("I" & fila).Value = "=SUMIF(H7:H" & filaUltima & ",H" & fila & ",I7:I" & filaUltima & ")"
                    .Range("I" & fila).NumberFormat = "###0.00"
                    ' R.E. cells are filled only for entries with a non-zero R.E. rate, so rows
                    ' without equivalence surcharge leave J and K empty.
                    If tablaImpuestos.Rows(i).Item("re") <> 0 Then
                        .Range("J" & fila).Value = tablaImpuestos.Rows(i).Item("re")
                        .Range("J" & fila).NumberFormat = "###0.00"
                        .Range("K" & fila).Value = "=SUMIF(J7:J" & filaUltima & ",J" & fila & ",K7:K" & filaUltima & ")"
                        .Range("K" & fila).NumberFormat = "###0.00"
                    End If
                End With
                fila = fila + 1
            Next
            ' Retention lines start on the same row as the first IVA line, filaUltima + 3, and are
            ' counted separately in columns L and M.
            Dim filaInicioRetencion As Integer = filaUltima + 3
            For i As Integer = 0 To tablaRetenciones.Rows.Count - 1
                With oHoja
                    .Range("L" & filaInicioRetencion + i).Value = tablaRetenciones.Rows(i).Item("retencion")
                    .Range("L" & filaInicioRetencion + i).NumberFormat = "###0.00"
                    .Range("M" & filaInicioRetencion + i).Value = "=SUMIF(L7:L" & filaUltima & ",L" & filaInicioRetencion + i & ",M7:M" & filaUltima & ")"
                    .Range("M" & filaInicioRetencion + i).NumberFormat = "###0.00"
                End With
            Next
            ' The total row goes under whichever list is longer. With filaUltima 20, three IVA
            ' rates end at 26 and one retention at 24, so fila becomes 26.
            fila = Math.Max(fila, filaInicioRetencion + tablaRetenciones.Rows.Count)
        End If
        ' A thick top border over G:M marks the total row off from the summary lines above it.
        With oHoja.Range("G" & fila & ":" & "M" & fila).Borders(XlBordersIndex.xlEdgeTop)
            .LineStyle = XlLineStyle.xlContinuous
            .Weight = XlBorderWeight.xlThick
        End With
        With oHoja
            With .Range("F" & fila)
                .Value = "TOTAL"
                .Font.Bold = True
                .HorizontalAlignment = Constants.xlRight
            End With
            ' Totals sum only the summary lines from filaUltima + 3 to the row above, not the data
            ' rows.
            Dim minimo As Integer = filaUltima + 3
            With .Range("G" & fila)
                ' The data rows are not summed directly, so each column total equals the sum of
                ' its per-rate SUMIF results.
                .Value = "=SUM(G" & minimo & ":G" & (fila - 1) & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("I" & fila)
                .Value = "=SUM(I" & minimo & ":I" & (fila - 1) & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("K" & fila)
                .Value = "=SUM(K" & minimo & ":K" & (fila - 1) & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("M" & fila)
                .Value = "=SUM(M" & minimo & ":M" & (fila - 1) & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("N" & fila)
                ' The grand total adds G through M of this row. H, J and L are empty here, so it
                ' is base plus IVA, R.E. and retention totals.
                .Value = "=SUM(G" & fila & ":M" & fila & ")"
                .NumberFormat = "###0.00"
                .Font.Bold = True
            End With
        End With
        ' The workbook is shown to the user unsaved, and the local references are then cleared.
        oExcel.Application.Visible = True
        oHoja = Nothing
        oExcel = Nothing
    End Sub

End Module
