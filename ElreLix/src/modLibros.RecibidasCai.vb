' Writes received invoices from a DataTable into a new Excel workbook and saves it in a
' per-company, per-year "cai" folder. Consecutive source rows with the same cleaned invoice number
' are merged into one sheet row. The first of them fills the header columns and the first base,
' rate and quota. The second and third fill the second and third sets, and every row adds to the
' running total in column V. Excel is driven through COM interop, with a Finally block that closes
' and releases it, and the folder is opened in Explorer once the file is saved.
Imports System.IO
Imports System.Security.Cryptography
Imports Renci.SshNet
Imports System.Text.RegularExpressions
Imports Ionic.Zip
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports QRCoder
Imports Microsoft.Office.Interop
Imports System.Net.Mail
Imports System.Web

Partial Module modLibros

    ''' <summary>
    ''' Expects tabla ordered so that rows of one invoice sit next to each other, and to hold the
    ''' columns tipoiva, base, cuotaiva, coutaret, numero, cif, id, fecha, proveedor, cp, codigo and
    ''' tiporet. frmProgreso is advanced once per source row, so its bar should be sized to
    ''' tabla.Rows.Count.
    ''' </summary>
    Friend Sub ExportarFacturasRecibidasExcelCai(tabla As DataTable, fechaDesde As String, fechaHasta As String, actividad As String, totalBase As Double, totaliva As Double, totalRe As Double, totalRet As Double, totalTotal As Double, frmProgreso As frmProgreso)
        Dim impuestos As New DataTable("impuestos")
        Dim ivar As New DataColumn("iva")
        ivar.DataType = System.Type.GetType("System.Decimal")
        impuestos.Columns.Add(ivar)
        Dim rer As New DataColumn("re")
        rer.DataType = System.Type.GetType("System.Decimal")
        impuestos.Columns.Add(rer)
        Dim retencionr As New DataColumn("retencion")
        retencionr.DataType = System.Type.GetType("System.Decimal")
        impuestos.Columns.Add(retencionr)
        impuestos.NewRow()
        Dim retenciones As New DataTable("retenciones")
        Dim retencionc As New DataColumn("retencion")
        retencionc.DataType = System.Type.GetType("System.Decimal")
        retenciones.Columns.Add(retencionc)
        retenciones.NewRow()

        ' The configured storage path in RWCONTROL wins when it is neither DBNull nor empty;
        ' otherwise the application's own folder is used.
        Dim saveFolder As String = My.Application.Info.DirectoryPath
        If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "" Then
            saveFolder = RWCONTROL("almacenamiento_archivos")
        End If
        saveFolder = saveFolder & "\archivo\emp_" & IDEMPRESAACTIVA
        ' The year comes only from fechaDesde, so a range spanning two years is filed under the
        ' starting year.
        Dim anioFactura As Integer = CDate(fechaDesde).Year
        ' The timestamp down to the second becomes the file name prefix, so exports made in
        ' different seconds do not overwrite each other.
        Dim fecha As String = Date.Now.ToString("yyyyMMddHHmmss")
        saveFolder = saveFolder & "\" & anioFactura & "\cai"
        ' CreateDirectory also builds any missing parent folders and does nothing if the folder
        ' exists.
        Directory.CreateDirectory(saveFolder)

        Dim excel As Microsoft.Office.Interop.Excel.Application
        excel = CrearExcel()
        Dim libro As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim hoja As Excel.Worksheet = Nothing
        ' Everything that touches the workbook sits inside Try, so the Finally block can shut
        ' Excel down even if writing fails partway.
        Try
        libro = excel.Workbooks.Add()

        hoja = libro.Worksheets(1)
        Dim fila As Integer = 1

        With hoja
            .Range("A" & fila).Value = "Orden"
            .Range("A" & fila).ColumnWidth = 10
            .Range("B" & fila).Value = "Núm. de factura"
            .Range("B" & fila).ColumnWidth = 14
            .Range("C" & fila).Value = "Fecha de entrada"
            .Range("C" & fila).ColumnWidth = 12
            .Range("D" & fila).Value = "Fecha de factura"
            .Range("D" & fila).ColumnWidth = 12
            .Range("E" & fila).Value = "Pais"
            .Range("E" & fila).ColumnWidth = 10
            .Range("F" & fila).Value = "NIF"
            .Range("F" & fila).ColumnWidth = 13
            .Range("G" & fila).Value = "Nombre acreedor"
            .Range("G" & fila).ColumnWidth = 40
            .Range("H" & fila).Value = "C.P."
            .Range("H" & fila).ColumnWidth = 10
            .Range("I" & fila).Value = "Concepto"
            .Range("I" & fila).ColumnWidth = 10
            .Range("J" & fila).Value = "Importe BI 1"
            .Range("J" & fila).ColumnWidth = 13
            .Range("K" & fila).Value = "% IVA 1"
            .Range("K" & fila).ColumnWidth = 13
            .Range("L" & fila).Value = "Importe BI 2"
            .Range("L" & fila).ColumnWidth = 13
            .Range("M" & fila).Value = "% IVA 2"
            .Range("M" & fila).ColumnWidth = 13
            .Range("N" & fila).Value = "Importe BI 3"
            .Range("N" & fila).ColumnWidth = 13
            .Range("O" & fila).Value = "% IVA 3"
            .Range("O" & fila).ColumnWidth = 13
            .Range("P" & fila).Value = "IRPF"
            .Range("P" & fila).ColumnWidth = 13
            .Range("Q" & fila).Value = "Tipo operacion (340)"
            .Range("Q" & fila).ColumnWidth = 13
            .Range("R" & fila).Value = "Importe IVA 1"
            .Range("R" & fila).ColumnWidth = 13
            .Range("S" & fila).Value = "Importe IVA 2"
            .Range("S" & fila).ColumnWidth = 13
            .Range("T" & fila).Value = "Importe IVA 3"
            .Range("T" & fila).ColumnWidth = 13
            .Range("U" & fila).Value = "Cuota IRPF"
            .Range("U" & fila).ColumnWidth = 13
            .Range("V" & fila).Value = "Total factura"
            .Range("V" & fila).ColumnWidth = 13
            .Range("A" & fila & ":" & "V" & fila).Font.Bold = True
            .Range("A" & fila & ":" & "V" & fila).BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous, Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            ' Text format on the invoice number, date and tax ID columns stops Excel from turning
            ' them into numbers or dates. This keeps leading zeros and the dates exactly as
            ' written.
            .Columns("B").NumberFormat = "@"
            .Columns("C").NumberFormat = "@"
            .Columns("D").NumberFormat = "@"
            .Columns("F").NumberFormat = "@"
        End With

        ' facturaactual holds the cleaned number of the invoice on the current sheet row, and
        ' contiva counts how many rate lines of that invoice have been placed.
        Dim facturaactual As String = ""
        Dim contiva As Integer = 1
        Dim numfacactual As Integer = 0
        Dim cuotatotal As Double = 0

        For x = 0 To tabla.Rows.Count - 1
            Dim tipoiva As Double = 0
            ' A DBNull rate is written as 0; base, cuotaiva and coutaret have no such guard and
            ' must hold numbers.
            If Not IsDBNull(tabla.Rows(x).Item("tipoiva")) Then
                tipoiva = tabla.Rows(x).Item("tipoiva")
            End If
            Dim base As Double = tabla.Rows(x).Item("base")
            Dim cuotaiva As Double = tabla.Rows(x).Item("cuotaiva")
            Dim coutaret As Double = tabla.Rows(x).Item("coutaret")

            With hoja
                ' Non-word characters are stripped before comparing, so "A-12/3" and "A12/3" both
                ' become "A123" and are treated as the same invoice.
                If facturaactual <> Regex.Replace(tabla.Rows(x).Item("numero"), "[^\w]", "") Then
                    ' A new invoice starts a new sheet row and resets the running total and the
                    ' rate counter.
                    fila += 1
                    cuotatotal = 0
                    contiva = 1
                    numfacactual += 1
                    Dim pais As String = "ES"
                    Dim cif As String = tabla.Rows(x).Item("cif")
                    ' Two leading letters are read as a country prefix and cut off. For example,
                    ' "PT123456789" gives country PT and tax ID 123456789; otherwise the country
                    ' stays ES.
                    If cif.Length > 1 AndAlso Char.IsLetter(cif(0)) AndAlso Char.IsLetter(cif(1)) Then
                        pais = cif.Substring(0, 2)
                        cif = cif.Substring(2)
                    End If
                    Dim tipo As String = ""
                    facturaactual = Regex.Replace(tabla.Rows(x).Item("numero"), "[^\w]", "")

                    ' Column A takes the id of the first source row of the invoice only.
                    .Range("A" & fila).Value = tabla.Rows(x).Item("id")
                    .Range("B" & fila).Value = facturaactual
                    .Range("B" & fila).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlRight
                    ' Both date columns take the same fecha value, formatted with the current
                    ' culture's short date pattern.
                    .Range("C" & fila).Value = CDate(tabla.Rows(x).Item("fecha")).ToShortDateString
                    .Range("C" & fila).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlLeft
                    .Range("D" & fila).Value = CDate(tabla.Rows(x).Item("fecha")).ToShortDateString
                    .Range("D" & fila).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlLeft
                    .Range("E" & fila).Value = pais
                    .Range("F" & fila).Value = cif
                    .Range("G" & fila).Value = tabla.Rows(x).Item("proveedor")
                    .Range("H" & fila).Value = tabla.Rows(x).Item("cp")
                    .Range("I" & fila).Value = tabla.Rows(x).Item("codigo")
                    .Range("J" & fila).Value = base
                    .Range("J" & fila).NumberFormat = "###0.00"
                    .Range("K" & fila).Value = tipoiva
                    .Range("K" & fila).NumberFormat = "###0.00"
                    .Range("P" & fila).Value = tabla.Rows(x).Item("tiporet")
                    .Range("P" & fila).NumberFormat = "###0.00"
                    .Range("Q" & fila).Value = tipo
                    .Range("R" & fila).Value = cuotaiva
                    .Range("R" & fila).NumberFormat = "###0.00"
                    ' The withholding quota is shown with its sign flipped in column U. The total
                    ' in column V adds coutaret as stored.
                    .Range("U" & fila).Value = -coutaret
                    .Range("U" & fila).NumberFormat = "###0.00"
                Else
                    ' The second and third rows of an invoice go to the L/M/S and N/O/T columns. A
                    ' fourth or later row matches no Case and only adds to the total.
                    contiva += 1
                    Select Case contiva
                        Case 2
                            .Range("L" & fila).Value = base
                            .Range("L" & fila).NumberFormat = "###0.00"
                            .Range("M" & fila).Value = tipoiva
                            .Range("M" & fila).NumberFormat = "###0.00"
                            .Range("S" & fila).Value = cuotaiva
                            .Range("S" & fila).NumberFormat = "###0.00"
                        Case 3
                            .Range("N" & fila).Value = tabla.Rows(x).Item("base")
                            .Range("N" & fila).NumberFormat = "###0.00"
                            .Range("O" & fila).Value = tipoiva
                            .Range("O" & fila).NumberFormat = "###0.00"
                            .Range("T" & fila).Value = cuotaiva
                            .Range("T" & fila).NumberFormat = "###0.00"
                    End Select

                End If

                ' Example: a first row with base 100 and quota 21 and no withholding gives V =
                ' 121. A second row with base 50 and quota 5 for the same invoice raises V to 176.
                cuotatotal += base + cuotaiva + coutaret
                .Range("V" & fila).Value = cuotatotal
                .Range("V" & fila).NumberFormat = "###0.00"

            End With
            ' The progress bar moves once per source row, not once per invoice.
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)

        Next

        ' xlWorkbookNormal saves in the older Excel workbook format, and the extension is left for
        ' Excel to add.
        libro.SaveAs(saveFolder & "\" & fecha & "_recibidas", Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)
        Finally
            ' The workbook is closed without saving again, because any successful save has already
            ' happened above.
            If libro IsNot Nothing Then libro.Close(False)
            excel.Quit()

            'liberar objetos del proceso
            If hoja IsNot Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(hoja)
            ' Each COM object is released explicitly, and the references are cleared so the Excel
            ' process can end.
            If libro IsNot Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(libro)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(excel)
            hoja = Nothing
            libro = Nothing
            excel = Nothing
            ' Forcing collection and waiting for finalizers lets any remaining COM wrappers
            ' release Excel now rather than at some later collection.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

        ' This call sits after the Try block, so it runs only when the export finished without an
        ' exception.
        Process.Start("explorer.exe", saveFolder)

    End Sub

End Module
