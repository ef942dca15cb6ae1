' Fills Crystal Reports documents from a caller-supplied DataTable and a set of header parameters,
' then either sends them to a printer or exports them to a PDF file on disk. Each report class has
' a pair of routines: one prints and one exports, and both set the same parameters. Every routine
' follows the same order: create the report, bind the table, set the parameters, produce the
' output, and close the report. The company name and tax ID are read from labels on frmPrincipal,
' so the header shows whatever those labels hold at call time. The only shared state is the
' module-level printer settings used by the printing routines.
Imports System.Drawing.Printing
Imports ElreLix.InformesCrystal

Partial Module modLibros
    ''' <summary>
    ''' Created once for the whole module; a PrinterSettings built with no printer name reports the
    ''' system default printer, which is the only printer the print routines send to.
    ''' </summary>
    Dim impresorapredeterminada As New PrinterSettings


    ''' <summary>
    ''' Prints one copy of the rptLibroDiario report for the given period; the table must match the
    ''' report's schema, and fechaDesde must be a date string CDate can parse.
    ''' </summary>
    Friend Sub imprimirLibroDiario(tabla As DataTable, fechaDesde As String, fechaHasta As String)
        Dim informe As New rptLibroDiario
        informe.SetDataSource(tabla)
        ' Parameter keys must match the parameter names defined in the report exactly, or the
        ' report engine throws when the value is set or when the report is rendered.
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        ' CDate parses the start date using the current culture and throws InvalidCastException if
        ' it cannot. "yyyy" then keeps only the four-digit year, so the fiscal year is always
        ' taken from the start of the range, even when the range crosses a year boundary.
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        ' Output goes to the default printer captured by the module field; no print dialog is
        ' shown.
        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Arguments are: one copy, not collated, and start and end page 0, which Crystal Reports
        ' treats as all pages.
        informe.PrintToPrinter(1, False, 0, 0)
        ' Close releases the report document; each call builds a new report, so nothing carries
        ' over between calls.
        informe.Close()
    End Sub
    ''' <summary>
    ''' Same data and parameters as imprimirLibroDiario, but the report is written as a PDF to the
    ''' path in ruta instead of being printed.
    ''' </summary>
    Friend Sub imprimirLibroDiarioPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, ruta As String)
        Dim destino As New DiskFileDestinationOptions
        Dim formato As New PdfRtfWordFormatOptions
        Dim informe As New rptLibroDiario
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        ' ruta is used as given, so the caller must supply a full file name in a folder that
        ' already exists and can be written to.
        destino.DiskFileName = ruta
        ' All three export settings are needed before Export: the destination object carrying the
        ' file name, PDF as the format, and disk file as the destination type.
        With informe.ExportOptions
            .DestinationOptions = destino
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        ' Export runs the report synchronously and writes the file; any error from the engine or
        ' the file system reaches the caller before Close is called.
        informe.Export()
        informe.Close()
    End Sub
    ''' <summary>
    ''' Prints the rptPyg report; on top of the common header it passes actividad through unchanged
    ''' as prmActividad.
    ''' </summary>
    Friend Sub ImprimirPyG(tabla As DataTable, actividad As String, fechaDesde As String, fechaHasta As String)
        Dim informe As New rptPyg
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmActividad", actividad)
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        informe.PrintToPrinter(1, False, 0, 0)
        informe.Close()
    End Sub
    ''' <summary>
    ''' PDF counterpart of ImprimirPyG, setting the same parameters, including prmActividad, before
    ''' exporting to ruta.
    ''' </summary>
    Friend Sub ImprimirPyGPdf(tabla As DataTable, actividad As String, fechaDesde As String, fechaHasta As String, ruta As String)
        Dim destino As New DiskFileDestinationOptions
        Dim formato As New PdfRtfWordFormatOptions
        Dim informe As New rptPyg
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmActividad", actividad)
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        destino.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = destino
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()
    End Sub
    ''' <summary>
    ''' Prints the rptBalanceSituacion report with only the common header parameters; the period
    ''' strings are shown as given, and only the start year is derived.
    ''' </summary>
    Friend Sub ImprimirBS(tabla As DataTable, fechaDesde As String, fechaHasta As String)
        Dim informe As New rptBalanceSituacion
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        informe.PrintToPrinter(1, False, 0, 0)
        informe.Close()
    End Sub
    ''' <summary>
    ''' PDF counterpart of ImprimirBS, exporting to ruta with identical parameters.
    ''' </summary>
    Friend Sub ImprimirBSPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, ruta As String)
        Dim destino As New DiskFileDestinationOptions
        Dim formato As New PdfRtfWordFormatOptions
        Dim informe As New rptBalanceSituacion
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        destino.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = destino
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()
    End Sub
    ''' <summary>
    ''' Prints rptSumasySaldos. The four totals are computed by the caller and passed in as
    ''' already-formatted text, not computed by the report from the table.
    ''' </summary>
    Friend Sub ImprimirSumasySaldos(tabla As DataTable, fechaDesde As String, fechaHasta As String, totalSumasDebe As Double, totalSumasHaber As Double, totalSaldosDebe As Double, totalSaldosHaber As Double)
        Dim informe As New rptSumasySaldos
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        ' FormatNumber with default arguments rounds to two decimals and uses the current
        ' culture's separators, so 1234.5 becomes "1,234.50" under en-US and "1.234,50" under
        ' es-ES.
        informe.SetParameterValue("prmTotalSumasDebe", FormatNumber(totalSumasDebe))
        informe.SetParameterValue("prmTotalSumasHaber", FormatNumber(totalSumasHaber))
        informe.SetParameterValue("prmTotalSaldosDebe", FormatNumber(totalSaldosDebe))
        informe.SetParameterValue("prmTotalSaldosHaber", FormatNumber(totalSaldosHaber))

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        informe.PrintToPrinter(1, False, 0, 0)
        informe.Close()
    End Sub
    ''' <summary>
    ''' PDF counterpart of ImprimirSumasySaldos, with the same four formatted totals and the same
    ''' file-path requirements.
    ''' </summary>
    Friend Sub ImprimirSumasySaldosPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, totalSumasDebe As Double, totalSumasHaber As Double, totalSaldosDebe As Double, totalSaldosHaber As Double, ruta As String)
        Dim destino As New DiskFileDestinationOptions
        Dim formato As New PdfRtfWordFormatOptions
        Dim informe As New rptSumasySaldos
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        informe.SetParameterValue("prmTotalSumasDebe", FormatNumber(totalSumasDebe))
        informe.SetParameterValue("prmTotalSumasHaber", FormatNumber(totalSumasHaber))
        informe.SetParameterValue("prmTotalSaldosDebe", FormatNumber(totalSaldosDebe))
        informe.SetParameterValue("prmTotalSaldosHaber", FormatNumber(totalSaldosHaber))

        destino.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = destino
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()
    End Sub
    ''' <summary>
    ''' Prints rptLibroFacturaEmitidas with five caller-supplied totals (base, IVA, RE, retention
    ''' and grand total), each formatted to two decimals before it is handed to the report.
    ''' </summary>
    Friend Sub ImprimirFacturasEmitidas(tabla As DataTable, fechaDesde As String, fechaHasta As String, totalBase As Double, totaliva As Double, totalRe As Double, totalRet As Double, totalTotal As Double)
        Dim informe As New rptLibroFacturaEmitidas
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        informe.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        informe.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        informe.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        ' The keys prmToralRet and prmToralTotal must stay spelled exactly as the report defines
        ' them; renaming only one side breaks parameter binding.
        informe.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        informe.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        informe.PrintToPrinter(1, False, 0, 0)
        informe.Close()
    End Sub
    ''' <summary>
    ''' PDF counterpart of ImprimirFacturasEmitidas, passing the same five totals and header values
    ''' before exporting.
    ''' </summary>
    Friend Sub ImprimirFacturasEmitidasPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, totalBase As Double, totaliva As Double, totalRe As Double, totalRet As Double, totalTotal As Double, ruta As String)
        Dim destino As New DiskFileDestinationOptions
        Dim formato As New PdfRtfWordFormatOptions
        Dim informe As New rptLibroFacturaEmitidas
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        informe.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        informe.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        informe.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        informe.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        informe.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        destino.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = destino
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        ' Export and Close are the last steps here too; if ruta points to a missing folder, the
        ' failure happens at this call.
        informe.Export()
        informe.Close()
    End Sub

End Module
