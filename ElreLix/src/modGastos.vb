' Fills report documents for the supplier list, the purchase list and the purchase receipts list
' from a DataTable supplied by the caller. Each list is then either sent to a printer or exported
' to a PDF file. Each routine creates a new report, binds the table and sets the header
' parameters: a logo and the main form's name and tax-id labels. The dated lists also get the date
' range and a year. Only then does the routine print or export, and it always closes the report at
' the end. Every print routine uses the printer name from one module-level PrinterSettings.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports ElreLix.mdlGeneral
Imports ElreLix.InformesCrystal

''' <summary>
''' ToolboxItem(False) keeps this empty component out of the designer toolbox; it adds no members.
''' </summary>
<ToolboxItem(False)>
Public Class CachedrptListadoGastos
    Inherits Component
End Class
''' <summary>
''' Report bound to the rptListadoGastos.rpt layout; the parameters set below are looked up by name
''' in that layout.
''' </summary>
Public Class rptListadoGastos
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptListadoGastos.rpt")
    End Sub
End Class
Module modGastos
    ''' <summary>
    ''' Created once, when the module is first used. A new PrinterSettings holds the system default
    ''' printer at that moment, so a default changed later in the session is not seen by the print
    ''' routines.
    ''' </summary>
    Dim impresorapredeterminada As PrinterSettings = New PrinterSettings

    Friend Sub listadoProveedoresPrint(tabla As DataTable)
        'Impresión del informe listado
        Dim rptlistadoProveedores As New rptListadoProveedores

        rptlistadoProveedores.SetDataSource(tabla)
        ' The header values are read straight from frmPrincipal's labels, so whatever text they
        ' show at call time appears on the report.
        rptlistadoProveedores.SetParameterValue("img", modComunes.obtenerLogo(0))
        rptlistadoProveedores.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rptlistadoProveedores.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        rptlistadoProveedores.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        ' Prints one copy, uncollated; a start and end page of 0 prints every page. Close releases
        ' the report straight after.
        rptlistadoProveedores.PrintToPrinter(1, False, 0, 0)
        rptlistadoProveedores.Close()
    End Sub
    Friend Sub listadoProveedoresPdf(tabla As DataTable, ruta As String)
        'Exportación del listado a pdf
        Dim rDestTick As New DiskFileDestinationOptions()
        Dim pdfFormatoTick As New PdfRtfWordFormatOptions()
        Dim objReportTick As New rptListadoProveedores

        objReportTick.SetDataSource(tabla)
        objReportTick.SetParameterValue("img", modComunes.obtenerLogo(0))
        objReportTick.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        objReportTick.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        rDestTick.DiskFileName = ruta

        With objReportTick.ExportOptions
            .DestinationOptions = rDestTick
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With

        ' Export writes the PDF to ruta. Close then releases the report, whether or not the export succeeded.
        Try
            objReportTick.Export()
        Finally
            objReportTick.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same parameters as the PDF variant below, but the output goes to the shared default printer
    ''' instead of a file.
    ''' </summary>
    Friend Sub listadoComprasPrint(tabla As DataTable, fechaDesde As String, fechaHasta As String)
        'Impresión del informe listado
        Dim rptlistadoGastos As New rptListadoGastos

        rptlistadoGastos.SetDataSource(tabla)

        rptlistadoGastos.SetParameterValue("img", modComunes.obtenerLogo(0))
        rptlistadoGastos.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rptlistadoGastos.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rptlistadoGastos.SetParameterValue("prmFechaDesde", fechaDesde)
        rptlistadoGastos.SetParameterValue("prmFechaHasta", fechaHasta)
        ' CDate parses fechaDesde with the current culture, and "yyyy" keeps its four-digit year.
        ' fechaHasta is not consulted, so a range that runs into the next year is labelled with
        ' the start year. An unparsable fechaDesde throws InvalidCastException before anything is
        ' printed.
        rptlistadoGastos.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        rptlistadoGastos.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        rptlistadoGastos.PrintToPrinter(1, False, 0, 0)
        rptlistadoGastos.Close()
    End Sub
    Friend Sub listadoComprasPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, ruta As String)
        'Exportación del listado a pdf
        Dim rDestTick As New DiskFileDestinationOptions()
        Dim pdfFormatoTick As New PdfRtfWordFormatOptions()
        Dim objReportTick As New rptListadoGastos

        objReportTick.SetDataSource(tabla)

        objReportTick.SetParameterValue("img", modComunes.obtenerLogo(0))
        objReportTick.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        objReportTick.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        objReportTick.SetParameterValue("prmFechaDesde", fechaDesde)
        objReportTick.SetParameterValue("prmFechaHasta", fechaHasta)
        objReportTick.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        rDestTick.DiskFileName = ruta

        With objReportTick.ExportOptions
            .DestinationOptions = rDestTick
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With

        ' A failure in Export propagates to the caller before Close runs, unlike the supplier
        ' export above.
        objReportTick.Export()
        objReportTick.Close()
    End Sub
    ''' <summary>
    ''' Uses the receipts layout with the same date parameters and year rule as the purchase list.
    ''' </summary>
    Friend Sub listadoRecibosPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, ruta As String)
        'Exportación del listado a pdf
        Dim rDestTick As New DiskFileDestinationOptions()
        Dim pdfFormatoTick As New PdfRtfWordFormatOptions()
        Dim objReportTick As New rptListadoRecibosCompra

        objReportTick.SetDataSource(tabla)

        objReportTick.SetParameterValue("img", modComunes.obtenerLogo(0))
        objReportTick.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        objReportTick.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        objReportTick.SetParameterValue("prmFechaDesde", fechaDesde)
        objReportTick.SetParameterValue("prmFechaHasta", fechaHasta)
        objReportTick.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        rDestTick.DiskFileName = ruta

        With objReportTick.ExportOptions
            .DestinationOptions = rDestTick
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With

        objReportTick.Export()
        objReportTick.Close()
    End Sub
    ''' <summary>
    ''' Printed counterpart of listadoRecibosPdf: same data and parameters, sent to the shared
    ''' default printer.
    ''' </summary>
    Friend Sub listadoRecibos(tabla As DataTable, fechaDesde As String, fechaHasta As String)
        Dim rDestTick As New DiskFileDestinationOptions()
        Dim pdfFormatoTick As New PdfRtfWordFormatOptions()
        Dim objReportTick As New rptListadoRecibosCompra

        objReportTick.SetDataSource(tabla)

        objReportTick.SetParameterValue("img", modComunes.obtenerLogo(0))
        objReportTick.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        objReportTick.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        objReportTick.SetParameterValue("prmFechaDesde", fechaDesde)
        objReportTick.SetParameterValue("prmFechaHasta", fechaHasta)
        objReportTick.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        objReportTick.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        objReportTick.PrintToPrinter(1, False, 0, 0)
        objReportTick.Close()
    End Sub

End Module
