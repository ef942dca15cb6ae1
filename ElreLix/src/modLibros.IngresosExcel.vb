' Builds an Excel income listing through Office interop from a DataTable of invoice lines and
' leaves the workbook open on screen. ExportarIngresosExcel writes the header block and one sheet
' row per table row, and only the first row of each document shows its number, date and
' description. While writing, it passes rates to nuevoIva and nuevaRetencion, which fill two
' in-memory tables. It then uses those tables to lay out per-rate SUMIF summary rows and a TOTAL
' row of SUM formulas. The hard-coded first data row 7 in every formula relies on the fixed header
' layout above it.
Imports System.Data.OleDb
Partial Module modLibros


    ''' <summary>
    ''' tabla must have the columns numero, fecha, descripcion, concepto, base, tipoiva, tipore,
    ''' cuotaiva, cuotare, tiporet, coutaret and total. frmProgreso's bar is moved forward one step
    ''' per row of tabla.
    ''' </summary>
    Friend Sub ExportarIngresosExcel(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal actividad As String, totalBase As Double, totaliva As Double, totalRe As Double, totalRet As Double, totalTotal As Double, ByVal frmProgreso As frmProgreso)
        ' tablaIvas collects the VAT and R.E. rate pairs for the summary block, and filaIvas is
        ' the spare row handed to nuevoIva on every call.
        Dim tablaIvas As New DataTable("impuestos")
        Dim columnaImpuesto As DataColumn
        columnaImpuesto = New DataColumn("iva")
        columnaImpuesto.DataType = System.Type.GetType("System.Decimal")
        tablaIvas.Columns.Add(columnaImpuesto)
        columnaImpuesto = New DataColumn("re")
        columnaImpuesto.DataType = System.Type.GetType("System.Decimal")
        tablaIvas.Columns.Add(columnaImpuesto)
        columnaImpuesto = New DataColumn("retencion")
        columnaImpuesto.DataType = System.Type.GetType("System.Decimal")
        tablaIvas.Columns.Add(columnaImpuesto)
        Dim filaIvas As DataRow = tablaIvas.NewRow

        ' tablaRetenciones is filled in the same way through nuevaRetencion, but only for rows
        ' whose tiporet is not null.
        Dim tablaRetenciones As New DataTable("retenciones")
        Dim columnaRetencion As DataColumn
        columnaRetencion = New DataColumn("retencion")
        columnaRetencion.DataType = System.Type.GetType("System.Decimal")
        tablaRetenciones.Columns.Add(columnaRetencion)
        Dim filaRetenciones As DataRow = tablaRetenciones.NewRow

        Dim Excel As Microsoft.Office.Interop.Excel.Application
        Dim libro As Microsoft.Office.Interop.Excel.Workbook
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet
        ' Uses the first sheet of a new workbook from the Excel instance that CrearExcel returns.
        Excel = CrearExcel()
        libro = Excel.Workbooks.Add
        hoja = libro.Worksheets(1)
        ' linea is the sheet row being written. The layout is title on 1, company on 2, activity
        ' on 3, date on 5, headers on 6 and data from 7.
        Dim linea As Integer = 1
        With hoja
            ' The title is merged across A:N, one column wider than the A:M table.
            With .Range("A" & linea & ":" & "N" & linea)
                .Merge(True)
                .Value = "Listado de ingresos"
                .Font.Bold = True
                .Font.Size = 18
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With
        End With
        linea += 1
        With hoja
            .Range("A" & linea).Value = "Empresa:"
            With .Range("B" & linea)
                ' Reads the tax id and name from labels on the main form, so that form must be
                ' loaded when this runs.
                .Value = frmPrincipal.lbCif.Text & "  " & frmPrincipal.lbNombre.Text
                .Font.Bold = True
            End With
        End With
        linea += 1
        With hoja
            .Range("A" & linea).Value = "Actividad: "
            With .Range("B" & linea)
                .Value = actividad
                .Font.Bold = True
            End With
        End With
        ' Skips a row so that row 4 stays blank.
        linea += 2
        With hoja
            With .Range("A" & linea)
                ' This is the date the listing is generated, not a date from the data.
                .Value = Date.Now.ToShortDateString
                .Font.Bold = True
            End With
            With .Range("M" & linea)
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlRight
                .Value = "Entre " & fechaDesde & " y " & fechaHasta
                .Font.Bold = True
            End With
        End With
        linea += 1
        With hoja
            .Range("A" & linea).Value = "Nº. orden"
            .Range("A" & linea).ColumnWidth = 10
            .Range("B" & linea).Value = "Nº Documento"
            .Range("B" & linea).ColumnWidth = 14
            .Range("C" & linea).Value = "Fecha"
            .Range("C" & linea).ColumnWidth = 12
            .Range("D" & linea).Value = "Concepto"
            .Range("D" & linea).ColumnWidth = 40
            .Range("E" & linea).Value = "Descripcion"
            .Range("E" & linea).ColumnWidth = 40
            .Range("F" & linea).Value = "Base Imp."
            .Range("F" & linea).ColumnWidth = 13
            .Range("G" & linea).Value = "% (IVA)"
            .Range("G" & linea).ColumnWidth = 13
            .Range("H" & linea).Value = "IVA"
            .Range("H" & linea).ColumnWidth = 13
            .Range("I" & linea).Value = "% (R.E.)"
            .Range("I" & linea).ColumnWidth = 13
            .Range("J" & linea).Value = "R.E."
            .Range("J" & linea).ColumnWidth = 13
            .Range("K" & linea).Value = "% (Ret.)"
            .Range("K" & linea).ColumnWidth = 13
            .Range("L" & linea).Value = "Ret."
            .Range("L" & linea).ColumnWidth = 13
            .Range("M" & linea).Value = "Total"
            .Range("M" & linea).ColumnWidth = 13
            .Range("A" & linea & ":" & "M" & linea).Font.Bold = True
            .Range("A" & linea & ":" & "M" & linea).BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium,
                                                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic,
                                                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            ' Text format on the whole of column C keeps the short-date strings written below as
            ' plain text instead of letting Excel convert them.
            .Columns("C").NumberFormat = "@"
        End With

        ' linea is now 7. The SUMIF ranges below start at G7/F7/K7, so a change to the header rows
        ' must move those too.
        linea += 1

        ' fecha holds the previous row's numero, not a date. It starts empty so the first row
        ' always opens a new document group.
        Dim fecha As String = ""
        For Fila As Integer = 0 To tabla.Rows.Count - 1
            With hoja
                ' Consecutive rows with the same numero are lines of one document, so the
                ' identifying cells are written only when numero changes.
                If fecha <> tabla.Rows(Fila).Item("numero") Then
                    ' The order number is Fila + 1, the row's position in tabla. A document
                    ' spanning three rows shows 1, and the next document shows 4.
                    .Range("A" & linea).Value = Fila + 1
                    .Range("B" & linea).Value = tabla.Rows(Fila).Item("numero")
                    .Range("B" & linea).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlRight
                    .Range("C" & linea).Value = CDate(tabla.Rows(Fila).Item("fecha")).ToShortDateString
                    .Range("C" & linea).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlLeft
                    .Range("D" & linea).Value = tabla.Rows(Fila).Item("descripcion")
                    ' A thin line goes under the last row of the previous document. It is skipped
                    ' for the first row because the header row already has a border.
                    If Fila <> 0 Then
                        With hoja.Range("A" & linea - 1 & ":" & "M" & linea - 1).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                        End With
                    End If
                End If
                ' These cells are written for every row, including the continuation lines of a
                ' document.
                .Range("E" & linea).Value = tabla.Rows(Fila).Item("concepto")
                .Range("F" & linea).Value = tabla.Rows(Fila).Item("base")

                .Range("F" & linea).NumberFormat = "###0.00"
                ' A null tipoiva becomes 0, so such rows match the 0.00 summary row in the SUMIF
                ' formulas.
                Dim tipoiva As Double = 0
                Dim tipore As Double = 0
                If Not IsDBNull(tabla.Rows(Fila).Item("tipoiva")) Then tipoiva = tabla.Rows(Fila).Item("tipoiva")
                .Range("G" & linea).Value = (tipoiva)
                .Range("G" & linea).NumberFormat = "###0.00"

                If Not IsDBNull(tabla.Rows(Fila).Item("tipoiva")) Then tipoiva = tabla.Rows(Fila).Item("tipoiva")
                If Not IsDBNull(tabla.Rows(Fila).Item("tipore")) Then tipore = tabla.Rows(Fila).Item("tipore")

                ' The summary rates come only from tablaIvas, and this call is the only place that
                ' touches it.
                nuevoIva(tablaIvas, filaIvas, tipoiva, tipore)

                .Range("H" & linea).Value = tabla.Rows(Fila).Item("cuotaiva")
                .Range("H" & linea).NumberFormat = "###0.00"
                ' Null retention rates are not collected, but column K is still written below with
                ' the row's value.
                If Not IsDBNull(tabla.Rows(Fila).Item("tiporet")) Then nuevaRetencion(tablaRetenciones, filaRetenciones, tabla.Rows(Fila).Item("tiporet"))
                .Range("I" & linea).Value = tabla.Rows(Fila).Item("tipore")
                .Range("I" & linea).NumberFormat = "###0.00"
                .Range("J" & linea).Value = tabla.Rows(Fila).Item("cuotare")
                .Range("J" & linea).NumberFormat = "###0.00"
                .Range("K" & linea).Value = tabla.Rows(Fila).Item("tiporet")
                .Range("K" & linea).NumberFormat = "###0.00"
                .Range("L" & linea).Value = tabla.Rows(Fila).Item("coutaret")
                .Range("L" & linea).NumberFormat = "###0.00"
                .Range("M" & linea).Value = tabla.Rows(Fila).Item("total")
                .Range("M" & linea).NumberFormat = "###0.00"
                fecha = tabla.Rows(Fila).Item("numero")
            End With
            linea += 1
            ' Advances the progress bar by one from its current value on each row.
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next
        ' The loop leaves linea one past the last data row. With an empty tabla this steps back to
        ' header row 6.
        linea -= 1
        With hoja.Range("A" & linea & ":" & "M" & linea).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium
        End With
        ' linea_comun is the last data row. It ends every SUMIF range and anchors the summary
        ' block below it.
        Dim linea_comun As Integer = linea
        ' This leaves one blank row, so the summary headings go on linea_comun + 2.
        linea += 2

        ' A nonzero count counts as True. The retention summary is also inside this block, so it
        ' appears only when at least one VAT rate was collected.
        If tablaIvas.Rows.Count Then
            ' ToTable returns a sorted copy and replaces the reference, so the loop below walks
            ' the rates from highest to lowest.
            tablaIvas.DefaultView.Sort = "iva DESC"
            tablaIvas = tablaIvas.DefaultView.ToTable
            With hoja
                With .Range("E" & linea & ":" & "H" & linea)
                    .Merge(True)
                    .Value = "Suma IVA"
                    .Font.Bold = True
                    .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                    .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                  Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                  Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                End With
                With .Range("I" & linea & ":" & "J" & linea)
                    .Merge(True)
                    .Value = "Suma R.E."
                    .Font.Bold = True
                    .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                    .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                End With
                With .Range("K" & linea & ":" & "L" & linea)
                    .Merge(True)
                    .Value = "Suma Retenciones"
                    .Font.Bold = True
                    .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                    .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                  Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                  Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                End With
            End With
            ' The first rate row is linea_comun + 3.
            linea += 1
            For i = 0 To tablaIvas.Rows.Count - 1
                With hoja
                    .Range("G" & linea).Value = tablaIvas.Rows(i).Item("iva")
                    .Range("G" & linea).NumberFormat = "###0.00"
                    ' Example: with the last data row 20 and 21.00 written in G23, F23 gets
                    ' =SUMIF(G7:G20,G23,F7:F20), the base of all lines taxed at 21.
                    .Range("F" & linea).Value = "=SUMIF(G7:G" & linea_comun & ",G" & linea & ",F7:F" & linea_comun & ")"
                    .Range("F" & linea).NumberFormat = "###0.00"
                    .Range("H" & linea).Value = "=SUMIF(G7:G" & linea_comun & ",G" & linea & ",H7:H" & linea_comun & ")"
                    .Range("H" & linea).NumberFormat = "###0.00"
                    If tablaIvas.Rows(i).Item("re") <> 0 Then
                        .Range("I" & linea).Value = tablaIvas.Rows(i).Item("re")
                        .Range("I" & linea).NumberFormat = "###0.00"
                        .Range("J" & linea).Value = "=SUMIF(I7:I" & linea_comun & ",I" & linea & ",J7:J" & linea_comun & ")"
                        .Range("J" & linea).NumberFormat = "###0.00"
                    End If

                End With
                linea += 1
            Next

            'retencione
            Dim lineaRetenciones As Integer = linea_comun + 3
            ' Retentions start on the same row as the first VAT rate and sit beside the VAT rows
            ' in K:L, with their own row count.
            For i = 0 To tablaRetenciones.Rows.Count - 1 Step 1
                With hoja
                    .Range("K" & lineaRetenciones + i).Value = tablaRetenciones.Rows(i).Item("retencion")
                    .Range("K" & lineaRetenciones + i).NumberFormat = "###0.00"
                    .Range("L" & lineaRetenciones + i).Value = "=SUMIF(K7:K" & linea_comun & ",K" & lineaRetenciones + i & ",L7:L" & linea_comun & ")"
                    .Range("L" & lineaRetenciones + i).NumberFormat = "###0.00"
                End With
            Next
            ' The TOTAL row must come after the longer list. For example, two rates from row 23
            ' leave linea at 25, three retentions end at 25, so linea becomes max(25, 23+3) = 26.
            linea = Math.Max(linea, lineaRetenciones + tablaRetenciones.Rows.Count)

        End If


        ' linea is now the row after the last VAT or retention summary line. The TOTAL row goes there.
        With hoja.Range("F" & linea & ":" & "L" & linea).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop)
            ' A thick top border on F:L sets the totals apart from the summary rows above.
            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThick
        End With
        With hoja
            With .Range("E" & linea)
                .Value = "TOTAL"
                .Font.Bold = True
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlRight
            End With

            With .Range("F" & linea)
                ' The totals add up only the summary rows from linea_comun + 3 to the row before
                ' TOTAL, not the detail lines.
                .Value = "=SUM(F" & linea_comun + 3 & ":F" & linea - 1 & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("H" & linea)
                .Value = "=SUM(H" & linea_comun + 3 & ":H" & linea - 1 & ")"
                .NumberFormat = "###0.00"
            End With

            With .Range("J" & linea)
                .Value = "=SUM(J" & linea_comun + 3 & ":J" & linea - 1 & ")"
                .NumberFormat = "###0.00"
            End With

            With .Range("L" & linea)
                .Value = "=SUM(L" & linea_comun + 3 & ":L" & linea - 1 & ")"
                .NumberFormat = "###0.00"
            End With

            With .Range("M" & linea)
                .Value = "=SUM(F" & linea & ":L" & linea & ")"
                .NumberFormat = "###0.00"
                .Font.Bold = True
            End With
        End With

        ' Shows Excel with the unsaved workbook. Quit is never called, so the user takes over the
        ' instance.
        Excel.Application.Visible = True
        ' Drops the .NET references to the sheet and the application. The workbook variable libro
        ' is not cleared.
        hoja = Nothing
        Excel = Nothing
    End Sub

End Module
