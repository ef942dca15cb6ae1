' Builds the delivery-note listing, the cash listing and proforma documents as reports, then
' prints them to the default printer, saves them as a PDF at a given path, or exports a PDF to the
' temp folder and opens it through the shell. The cash movements can also be written into a new
' Excel workbook. documentoCajaAlbaranes and documentoProforma return a ready report, and the
' print and PDF routines only choose where it goes. Company name and tax id are read from labels
' on frmPrincipal, so that form must exist when any report is built.
Imports System.Data.OleDb
Imports Microsoft.Office.Core
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports ElreLix.InformesCrystal

Partial Module modIngresos

    ''' <summary>
    ''' Takes the logo from the first row's idactividad, so tabla needs at least one row. "Guardar"
    ''' exports to ruta exactly as given, "Abrir" exports into the temp folder and opens the file,
    ''' and any other accion only builds and closes the report.
    ''' </summary>
    Friend Sub listadoAlbaranesPdf(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal ruta As String, accion As String)
        Dim DiskOpts As New InformesCrystal.DiskFileDestinationOptions
        Dim rtfOpts As New InformesCrystal.PdfRtfWordFormatOptions
        Dim reporte As New rptListadoAlbaranes
        reporte.SetDataSource(tabla)
        reporte.SetParameterValue("img", obtenerLogo(tabla(0)("idactividad")))
        reporte.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        reporte.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        reporte.SetParameterValue("prmFechaDesde", fechaDesde)
        reporte.SetParameterValue("prmFechaHasta", fechaHasta)
        ' The year parameter is the four-digit year of fechaDesde, so fechaDesde must be a string
        ' CDate can parse or this line throws before any output is produced.
        reporte.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))


        Select Case accion
            Case "Guardar"
                DiskOpts.DiskFileName = ruta
                With reporte.ExportOptions
                    .DestinationOptions = DiskOpts
                    .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                    .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile

                End With
                reporte.Export()
            Case "Abrir"
                ' An empty ruta becomes informe.pdf in the temp folder; otherwise only the file
                ' name is kept, so "D:\docs\listado.pdf" is written as listado.pdf under the temp
                ' folder, never in D:\docs.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileName(ruta)
                End If

                ' An export error here is treated as the target PDF still being open in a viewer,
                ' which is what the message asks the user to close; the report is closed before
                ' leaving so it is not left loaded.
                Try
                    DiskOpts.DiskFileName = ruta
                    With reporte.ExportOptions
                        .DestinationOptions = DiskOpts
                        .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                        .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                    End With
                    reporte.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation, "Aviso")
                    reporte.Close()
                    Exit Sub
                End Try
                ' UseShellExecute is needed so the PDF path is opened by whatever application is
                ' associated with .pdf, since the file itself is not an executable.
                Dim lanzarHtml As New Process
                lanzarHtml.StartInfo.CreateNoWindow = False
                lanzarHtml.StartInfo.FileName = ruta
                lanzarHtml.StartInfo.UseShellExecute = True
                lanzarHtml.Start()
        End Select

        ' Reached after "Guardar", after a successful "Abrir", and when accion matches neither
        ' case, so the report is released on every path except the early exit, which closes it
        ' itself.
        reporte.Close()
    End Sub
    ''' <summary>
    ''' Prints one copy of the cash listing; PrintToPrinter(1, False, 0, 0) means one copy, not
    ''' collated, with page bounds 0 and 0 meaning all pages.
    ''' </summary>
    Friend Sub listadoCajaAlbaranes(ByVal tabla As DataTable, ByVal idActividad As Integer, ByVal fechaDesde As String, ByVal fechaHasta As String)
        Dim reporte = documentoCajaAlbaranes(tabla, idActividad, fechaDesde, fechaHasta)
        reporte.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub
    ''' <summary>
    ''' Same Guardar/Abrir flow as listadoAlbaranesPdf, but the logo comes from idActividad rather
    ''' than from the table, so an empty tbCaja does not fail at the logo step.
    ''' </summary>
    Friend Sub listadoCajaAlbaranesPdf(ByVal tbCaja As DataTable, ByVal idActividad As Integer, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal ruta As String, accion As String)
        Dim DiskOpts As New InformesCrystal.DiskFileDestinationOptions
        Dim rtfOpts As New InformesCrystal.PdfRtfWordFormatOptions
        Dim reporte = documentoCajaAlbaranes(tbCaja, idActividad, fechaDesde, fechaHasta)
        Select Case accion
            Case "Guardar"
                DiskOpts.DiskFileName = ruta
                With reporte.ExportOptions
                    .DestinationOptions = DiskOpts
                    .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                    .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile

                End With
                reporte.Export()
            Case "Abrir"
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileName(ruta)
                End If

                Try
                    DiskOpts.DiskFileName = ruta
                    With reporte.ExportOptions
                        .DestinationOptions = DiskOpts
                        .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                        .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                    End With
                    reporte.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation, "Aviso")
                    reporte.Close()
                    Exit Sub
                End Try
                Dim lanzarHtml As New Process
                lanzarHtml.StartInfo.CreateNoWindow = False
                lanzarHtml.StartInfo.FileName = ruta
                lanzarHtml.StartInfo.UseShellExecute = True
                lanzarHtml.Start()
        End Select

        reporte.Close()
    End Sub
    ''' <summary>
    ''' Declared without a return type, so it returns Object and the callers' calls on PrintOptions,
    ''' ExportOptions and Close are late-bound.
    ''' </summary>
    Private Function documentoCajaAlbaranes(ByVal tbCaja As DataTable, ByVal idActividad As Integer, ByVal fechaDesde As String, ByVal fechaHasta As String)
        Dim reporte As New rptListadoCaja
        reporte.SetDataSource(tbCaja)
        reporte.SetParameterValue("img", obtenerLogo(idActividad))
        reporte.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        reporte.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        reporte.SetParameterValue("prmFechaDesde", fechaDesde)
        reporte.SetParameterValue("prmFechaHasta", fechaHasta)
        reporte.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        Return reporte
    End Function

    ''' <summary>
    ''' Called from a BackgroundWorker. It lays out a merged title on row 1, headers on row 3 and
    ''' one data row per table row from row 4, then a total below the data, and finally shows Excel
    ''' to the user instead of saving the workbook.
    ''' </summary>
    Friend Sub exportarExcelCajaAlbaranes(ByVal bgwExportacion As BackgroundWorker, ByVal tbCaja As DataTable)
        Dim xls As Excel.Application = CrearExcel()
        Dim hoja As Excel.Worksheet, rango As Excel.Range
        ' Adds a new workbook and writes into its first worksheet.
        hoja = xls.Workbooks.Add.Worksheets(1)

        Dim cont As Integer
        cont = 1
        rango = hoja.Range("A" & cont & ":F" & cont)
        rango.Merge(True)
        rango.Value = "Movimientos de tesoreria"
        rango.Font.Bold = True
        rango.Font.Size = 18
        rango.HorizontalAlignment = Excel.Constants.xlCenter

        ' Moves from row 1 to row 3, leaving row 2 blank; inicio keeps the header row as the start
        ' of the SUM range.
        cont += 2
        Dim inicio As Integer
        inicio = cont
        Dim dtCaja As DataTable
        dtCaja = tbCaja
        'ponemos los titulos
        With hoja
            .Range("A" & cont).Value = "Fecha"
            .Range("A" & cont).ColumnWidth = 10
            .Range("B" & cont).Value = "Concepto"
            .Range("B" & cont).ColumnWidth = 50
            .Range("C" & cont).Value = "F. Albaran"
            .Range("C" & cont).ColumnWidth = 10
            .Range("D" & cont).Value = "N. Albaran"
            .Range("D" & cont).ColumnWidth = 10
            .Range("E" & cont).Value = "Cobrado"
            .Range("E" & cont).ColumnWidth = 13
            .Range("F" & cont).Value = "Fuente"
            .Range("F" & cont).ColumnWidth = 40

            .Range("A" & cont & ":F" & cont & "").Font.Bold = True
            .Range("A" & cont & ":F" & cont & "").BorderAround(Excel.XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
            ' Columns A and C are set to text so the short-date strings written below stay as
            ' written instead of being converted by Excel into date values.
            .Columns("A").NumberFormat = "@"
            .Columns("C").NumberFormat = "@"
        End With
        cont += 1
        Dim numfilas As Integer
        ' First data row (row 4).
        numfilas = cont
        'ponemos los valores
        For contador As Integer = 0 To dtCaja.Rows.Count - 1 Step 1
            With hoja
                ' fecha and fechaFactura must be convertible by CDate; a DBNull in either column
                ' throws and stops the export partway through.
                .Range("A" & cont).Value = CDate(dtCaja.Rows(contador)("fecha")).ToShortDateString
                .Range("A" & cont).HorizontalAlignment = Excel.Constants.xlLeft
                .Range("B" & cont).Value = dtCaja.Rows(contador)("cliente")
                .Range("C" & cont).Value = CDate(dtCaja.Rows(contador)("fechaFactura")).ToShortDateString
                .Range("C" & cont).HorizontalAlignment = Excel.Constants.xlLeft
                ' Number and series are joined without a separator, so numero 12 and serie "A"
                ' give "12A".
                .Range("D" & cont).Value = dtCaja.Rows(contador)("numero") & dtCaja.Rows(contador)("serie")
                .Range("E" & cont).Value = dtCaja.Rows(contador)("importe")
                .Range("E" & cont).NumberFormat = "###0.00"
                .Range("F" & cont).Value = dtCaja.Rows(contador)("fuente")

                cont += 1
                ' The progress value is the zero-based row index, not a percentage, so the
                ' worker's progress handler has to read it as a row count.
                bgwExportacion.ReportProgress(contador)
            End With
        Next
        ' Steps back to the last written row to draw its bottom border; with no data rows this
        ' lands on header row 3.
        cont -= 1
        With hoja.Range("A" & cont & ":F" & cont & "").Borders(XlBordersIndex.xlEdgeBottom)
            .LineStyle = XlLineStyle.xlContinuous
            .Weight = XlBorderWeight.xlMedium
        End With
        cont += 1
        ' The total goes one row below the data; with 5 rows the data fill E4:E8 and E9 holds
        ' =SUM(E3:E8), whose header text SUM ignores. With no rows it covers only the header, so it gives 0.
        With hoja.Range("E" & cont)
            .Value = "=SUM(E" & inicio & ":E" & (cont - 1) & ")"
            .NumberFormat = "###0.00"
        End With
        ' Making Excel visible hands the workbook to the user; the local references are then
        ' dropped.
        xls.Application.Visible = True
        hoja = Nothing
        xls = Nothing
    End Sub

    ''' <summary>
    ''' Prints one copy of the delivery-note listing with the same parameters as
    ''' listadoAlbaranesPdf, so tabla must have at least one row and fechaDesde must parse as a
    ''' date.
    ''' </summary>
    Friend Sub listadoAlbaranes(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String)
        Dim reporte As New rptListadoAlbaranes
        reporte.SetDataSource(tabla)
        reporte.SetParameterValue("img", obtenerLogo(tabla(0)("idactividad")))
        reporte.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        reporte.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        reporte.SetParameterValue("prmFechaDesde", fechaDesde)
        reporte.SetParameterValue("prmFechaHasta", fechaHasta)
        reporte.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        reporte.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Prints the proforma with the requested number of copies, not collated and with all pages,
    ''' then closes the report.
    ''' </summary>
    Friend Sub imprimirProforma(ByVal idProforma As Integer, ByVal copias As Integer)
        Dim reporte = documentoProforma(idProforma)
        reporte.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        reporte.PrintToPrinter(copias, False, 0, 0)
        reporte.Close()
    End Sub

    ''' <summary>
    ''' Uses the same Guardar/Abrir flow as the other PDF routines, applied to the proforma report
    ''' for idProforma.
    ''' </summary>
    Friend Sub ProformaPdf(ByVal idProforma As Integer, ByVal ruta As String, accion As String)
        Dim DiskOpts As New InformesCrystal.DiskFileDestinationOptions
        Dim rtfOpts As New InformesCrystal.PdfRtfWordFormatOptions
        Dim reporte = documentoProforma(idProforma)
        Select Case accion
            Case "Guardar"
                DiskOpts.DiskFileName = ruta
                With reporte.ExportOptions
                    .DestinationOptions = DiskOpts
                    .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                    .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile

                End With
                reporte.Export()
            Case "Abrir"
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Path.GetFileName(ruta)
                End If

                Try
                    DiskOpts.DiskFileName = ruta
                    With reporte.ExportOptions
                        .DestinationOptions = DiskOpts
                        .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                        .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                    End With
                    reporte.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", vbInformation, "Aviso")
                    reporte.Close()
                    Exit Sub
                End Try
                Dim lanzarHtml As New Process
                lanzarHtml.StartInfo.CreateNoWindow = False
                lanzarHtml.StartInfo.FileName = ruta
                lanzarHtml.StartInfo.UseShellExecute = True
                lanzarHtml.Start()
        End Select

        reporte.Close()
    End Sub


End Module
