' Writes a listing of investment-goods purchases from a DataTable into a new Excel worksheet
' through Office interop, then shows the workbook to the user. The single routine lays out a fixed
' header block, then one row per table row grouped by document number, then a summary block of
' SUMIF formulas per VAT, surcharge and withholding rate. The rates for that summary are collected
' into two helper DataTables during the row loop through nuevoIva and nuevaRetencion, so the loop
' must finish before the summary is written. Every formula range assumes the data starts at
' worksheet row 7, which the header layout fixes.
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq
Imports Spire.Pdf
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Security.Cryptography

Partial Module modLibros

    ''' <summary>
    ''' Reads the columns numero, fecha, descripcion, concepto, base, tipoiva, cuotaiva, tipore,
    ''' cuotare, tiporet, coutaret and total from each row of tabla, and fecha must convert with
    ''' CDate; the progress bar is advanced by one per data row.
    ''' </summary>
    Friend Sub ExportarBienesInversionExcel(tabla As DataTable, fechaDesde As String, fechaHasta As String, actividad As String, totalBase As Double, totaliva As Double, totalRe As Double, totalRet As Double, totalTotal As Double, frmProgreso As frmProgreso)
        ' Typed Decimal columns make the later "iva DESC" sort numeric rather than textual.
        Dim tIva As New DataTable("impuestos")
        Dim cIva As New DataColumn("iva")
        cIva.DataType = Type.GetType("System.Decimal")
        tIva.Columns.Add(cIva)
        Dim cRe As New DataColumn("re")
        cRe.DataType = Type.GetType("System.Decimal")
        tIva.Columns.Add(cRe)
        Dim cRet As New DataColumn("retencion")
        cRet.DataType = Type.GetType("System.Decimal")
        tIva.Columns.Add(cRet)

        ' The row is built from the tIva schema and handed to nuevoIva together with the table on
        ' every call.
        Dim filaIva As DataRow = tIva.NewRow

        ' Holds the withholding rates seen in the data, filled through nuevaRetencion and read
        ' back for the K-L summary lines.
        Dim tablaRet As New DataTable("retenciones")
        Dim cRete As New DataColumn("retencion")
        cRete.DataType = Type.GetType("System.Decimal")
        tablaRet.Columns.Add(cRete)

        Dim filaRet As DataRow = tablaRet.NewRow

        Dim Excel As Microsoft.Office.Interop.Excel.Application = modExcel.CrearExcel()
        'Creamos el libro y obtenemos la primera hoja
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = Excel.Workbooks.Add.Worksheets(1)

        'Numero de fila
        Dim numFila As Integer = 1
        ' The title is merged across A:N, one column wider than the A:M table below it.
        With hoja.Range("A" & numFila & ":N" & numFila)
            .Merge(True)
            .Value = "Listado de comra de Bienes de Inversión"
            .Font.Bold = True
            .Font.Size = 18
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
        End With

        numFila += 1

        With hoja
            .Range("A" & numFila).Value = "Empresa:"
            With .Range("B" & numFila)
                .Value = frmPrincipal.lbCif.Text & "  " & frmPrincipal.lbNombre.Text
                .Font.Bold = True
            End With
        End With

        numFila += 1

        With hoja
            .Range("A" & numFila).Value = "Actividad: "
            With .Range("B" & numFila)
                .Value = actividad
                .Font.Bold = True
            End With
        End With

        numFila += 1

        ' The double increment leaves row 4 blank, so the date line is row 5, the headings row 6
        ' and the data starts at row 7, the row hardcoded in every SUMIF range below.
        numFila += 1
        With hoja
            With .Range("A" & numFila)
                .Value = DateTime.Now().ToShortDateString
                .Font.Bold = True
            End With

            ' Right-aligning the period text in M makes it end at the right edge of the table.
            With .Range("M" & numFila)
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlRight
                .Value = "Entre " & fechaDesde & " y " & fechaHasta
                .Font.Bold = True
            End With

        End With


        numFila += 1
        With hoja
            .Range("A" & numFila).Value = "Nº. orden"
            .Range("A" & numFila).ColumnWidth = 10
            .Range("B" & numFila).Value = "Nº Documento"
            .Range("B" & numFila).ColumnWidth = 14
            .Range("C" & numFila).Value = "Fecha"
            .Range("C" & numFila).ColumnWidth = 12
            .Range("D" & numFila).Value = "Concepto"
            .Range("D" & numFila).ColumnWidth = 40
            .Range("E" & numFila).Value = "Descripcion"
            .Range("E" & numFila).ColumnWidth = 40
            .Range("F" & numFila).Value = "Base Imp."
            .Range("F" & numFila).ColumnWidth = 13
            .Range("G" & numFila).Value = "% (IVA)"
            .Range("G" & numFila).ColumnWidth = 13
            .Range("H" & numFila).Value = "IVA"
            .Range("H" & numFila).ColumnWidth = 13
            .Range("I" & numFila).Value = "% (R.E.)"
            .Range("I" & numFila).ColumnWidth = 13
            .Range("J" & numFila).Value = "R.E."
            .Range("J" & numFila).ColumnWidth = 13
            .Range("K" & numFila).Value = "% (Ret.)"
            .Range("K" & numFila).ColumnWidth = 13
            .Range("L" & numFila).Value = "Ret."
            .Range("L" & numFila).ColumnWidth = 13
            .Range("M" & numFila).Value = "Total"
            .Range("M" & numFila).ColumnWidth = 13

            .Range("A" & numFila & ":" & "M" & numFila & "").Font.Bold = True
            'Creamos las lineas del contorno 
            .Range("A" & numFila & ":" & "M" & numFila & "").BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous, Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            ' Column C is text-formatted so the ToShortDateString value stays as written instead
            ' of being reparsed by Excel as a date.
            .Columns("C").NumberFormat = "@"
        End With

        numFila += 1
        ' Holds the numero of the previous row; starting empty makes the first row open a group.
        Dim concepto As String = ""
        For indice = 0 To tabla.Rows.Count - 1
            With hoja
                ' Only the first of consecutive rows sharing a numero gets columns A-D, and the
                ' later lines of that document leave them blank; rows of one document must be
                ' adjacent, since only the previous row is compared.
                If concepto <> tabla.Rows(indice).Item("numero") Then
                    ' The order number is the row position plus one, not a document counter: a
                    ' document on indices 0 and 1 followed by another shows 1 and then 3.
                    .Range("A" & numFila).Value = indice + 1
                    .Range("B" & numFila).Value = tabla.Rows(indice).Item("numero")
                    .Range("B" & numFila).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlRight
                    .Range("C" & numFila).Value = CDate(tabla.Rows(indice).Item("fecha")).ToShortDateString
                    .Range("C" & numFila).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlLeft
                    .Range("D" & numFila).Value = tabla.Rows(indice).Item("descripcion")
                    ' A thin line under the previous row separates documents; the first row is
                    ' skipped because the heading row above already has its own border.
                    If indice <> 0 Then
                        With hoja.Range("A" & numFila - 1 & ":" & "M" & numFila - 1 & "").Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                        End With
                    End If
                End If
                .Range("E" & numFila).Value = tabla.Rows(indice).Item("concepto")

                .Range("F" & numFila).Value = tabla.Rows(indice).Item("base")
                .Range("F" & numFila).NumberFormat = "###0.00"

                ' Null rates become 0, so column G shows 0 and nuevoIva always receives a number.
                Dim tipoiva As Double = 0
                Dim tipoRe As Double = 0

                If Not IsDBNull(tabla.Rows(indice).Item("tipoiva")) Then
                    tipoiva = tabla.Rows(indice).Item("tipoiva")
                End If
                .Range("G" & numFila).Value = tipoiva
                .Range("G" & numFila).NumberFormat = "###0.00"
                If Not IsDBNull(tabla.Rows(indice).Item("tipoiva")) Then
                    tipoiva = tabla.Rows(indice).Item("tipoiva")
                End If
                If Not IsDBNull(tabla.Rows(indice).Item("tipore")) Then
                    tipoRe = tabla.Rows(indice).Item("tipore")
                End If

                ' Called for every data row, zero rates included, so the summary sees every IVA/RE
                ' combination present.
                nuevoIva(tIva, filaIva, tipoiva, tipoRe)

                .Range("H" & numFila).Value = tabla.Rows(indice).Item("cuotaiva")
                .Range("H" & numFila).NumberFormat = "###0.00"

                ' A withholding rate is registered only when tiporet is not null.
                If Not IsDBNull(tabla.Rows(indice).Item("tiporet")) Then
                    nuevaRetencion(tablaRet, filaRet, tabla.Rows(indice).Item("tiporet"))
                End If

                ' The raw value is written, so a null tipore leaves the cell empty, unlike column
                ' G, which shows 0.
                .Range("I" & numFila).Value = tabla.Rows(indice).Item("tipore")
                .Range("I" & numFila).NumberFormat = "###0.00"

                .Range("J" & numFila).Value = tabla.Rows(indice).Item("cuotare")
                .Range("J" & numFila).NumberFormat = "###0.00"

                .Range("K" & numFila).Value = tabla.Rows(indice).Item("tiporet")
                .Range("K" & numFila).NumberFormat = "###0.00"

                .Range("L" & numFila).Value = tabla.Rows(indice).Item("coutaret")
                .Range("L" & numFila).NumberFormat = "###0.00"

                .Range("M" & numFila).Value = tabla.Rows(indice).Item("total")
                .Range("M" & numFila).NumberFormat = "###0.00"
                concepto = tabla.Rows(indice).Item("numero")
            End With
            numFila += 1
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next
        ' Undoes the increment made after the last row so numFila points at the last data row;
        ' with an empty table it falls back to 6, the heading row.
        numFila -= 1
        'Contorno xlEdgeBottom
        With hoja
            With .Range("A" & numFila & ":" & "M" & numFila & "").Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium
            End With
        End With
        ' The last data row closes every SUMIF range in the summary.
        Dim lineaTemp As Integer = numFila
        ' Leaves one blank row between the data and the summary headings.
        numFila += 2

        ' The whole summary, retention lines included, is written only when at least one IVA entry
        ' was collected.
        If tIva.Rows.Count <> 0 Then

            tIva.DefaultView.Sort = "iva DESC"

            ' ToTable copies the rows in sorted order, because iterating tIva.Rows directly would
            ' ignore the DefaultView sort.
            tIva = tIva.DefaultView.ToTable()

            With hoja
                ' Headings sit on row lineaTemp+2; the rate lines start on lineaTemp+3.
                With .Range("E" & numFila & ":" & "H" & numFila)
                    .Merge(True)
                    .Value = "Suma IVA"
                    .Font.Bold = True
                    .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                    .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                End With

                With .Range("I" & numFila & ":" & "J" & numFila)
                    .Merge(True)
                    .Value = "Suma R.E."
                    .Font.Bold = True
                    .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                    .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                End With

                With .Range("K" & numFila & ":" & "L" & numFila)
                    .Merge(True)
                    .Value = "Suma Retenciones"
                    .Font.Bold = True
                    .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                    .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous, Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                End With

                numFila += 1

                For indice = 0 To tIva.Rows.Count - 1
                    With hoja
                        .Range("G" & numFila).Value = tIva.Rows(indice).Item("iva")
                        .Range("G" & numFila).NumberFormat = "###0.00"

                        ' Adds the bases of data rows whose IVA rate equals this line's rate; with
                        ' lineaTemp 12 and numFila 15 the cell gets =SUMIF(G7:G12,G15,F7:F12).
                        .Range("F" & numFila).Value = "=SUMIF(G7:G" & lineaTemp & ",G" & numFila & ",F7:F" & lineaTemp & ")"
                        .Range("F" & numFila).NumberFormat = "###0.00"

                        .Range("H" & numFila).Value = "=SUMIF(G7:G" & lineaTemp & ",G" & numFila & ",H7:H" & lineaTemp & ")"
                        .Range("H" & numFila).NumberFormat = "###0.00"

                        If tIva.Rows(indice).Item("re") <> 0 Then
                            .Range("I" & numFila).Value = tIva.Rows(indice).Item("re")
                            .Range("I" & numFila).NumberFormat = "###0.00"

                            ' Matches on the RE rate column alone, independently of the IVA rate
                            ' in column G.
                            .Range("J" & numFila).Value = "=SUMIF(I7:I" & lineaTemp & ",I" & numFila & ",J7:J" & lineaTemp & ")"
                            .Range("J" & numFila).NumberFormat = "###0.00"
                        End If


                    End With
                    numFila += 1
                Next

                ' Retention lines start on the same row as the first IVA line, in the parallel
                ' columns K-L, whatever the number of IVA lines.
                Dim lineaTempRet As Integer = lineaTemp + 3

                For indice2 = 0 To tablaRet.Rows.Count - 1
                    With hoja
                        .Range("K" & lineaTempRet + indice2).Value = tablaRet.Rows(indice2).Item("retencion")
                        .Range("K" & lineaTempRet + indice2).NumberFormat = "###0.00"


                        .Range("L" & lineaTempRet + indice2).Value = "=SUMIF(K7:K" & lineaTemp & ",K" & lineaTempRet + indice2 & ",L7:L" & lineaTemp & ")"


                        .Range("L" & lineaTempRet + indice2).NumberFormat = "###0.00"


                    End With

                Next
                ' Moves numFila past the longer of the two lists: with lineaTemp 10, two IVA lines
                ' end at 14 (numFila 15), while three retention lines fill rows 13-15 and push
                ' numFila to 16.
                If lineaTempRet + tablaRet.Rows.Count > numFila Then
                    numFila = lineaTempRet + tablaRet.Rows.Count
                End If

            End With

        End If

        With hoja
            ' The thick top border marks the total row over the summed columns F-L.
            With .Range("F" & numFila & ":" & "L" & numFila & "").Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop)
                .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThick
            End With
        End With

        With hoja
            With .Range("E" & numFila)
                .Value = "TOTAL"
                .Font.Bold = True
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlRight
            End With
            ' This must match the offset used for the subtotal lines, so the SUM covers all
            ' the subtotal rows above the total row.
            Dim lineaTempRet As Integer = lineaTemp + 3
            ' Adds every summary line between the first rate row and the row just above the total.
            With .Range("F" & numFila)
                .Value = "=SUM(F" & lineaTempRet & ":F" & numFila - 1 & ")"
                .NumberFormat = "###0.00"
            End With

            With .Range("H" & numFila)
                .Value = "=SUM(H" & lineaTempRet & ":H" & numFila - 1 & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("J" & numFila)
                .Value = "=SUM(J" & lineaTempRet & ":J" & numFila - 1 & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("L" & numFila)
                .Value = "=SUM(L" & lineaTempRet & ":L" & numFila - 1 & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("M" & numFila)
                .Value = "=SUM(F" & numFila & ":L" & numFila & ")"
                .NumberFormat = "###0.00"
                .Font.Bold = True
            End With
        End With


        'Le damos visibilidad al libro 
        Excel.Application.Visible = True
        'Liberamos la memoria 
        hoja = Nothing
        ' Only the local references are dropped; the Excel instance stays open and visible for the
        ' user.
        Excel = Nothing
    End Sub

End Module
