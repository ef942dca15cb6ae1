' Builds the reservations listing report from a DataTable, then either prints it or exports it to
' PDF. Both paths get the report from documentoReservas, which binds the table and sets the logo,
' the company name and CIF from frmPrincipal's labels, and today's date. Each caller then closes
' the report itself.
Imports System.Data
Imports System.ComponentModel
Imports ElreLix.InformesCrystal
Imports System.Drawing.Printing


Module modReservasPlaning
    ''' <summary>
    ''' A new PrinterSettings starts with the default printer's name, so printing goes to whichever
    ''' printer was default when the module was initialised.
    ''' </summary>
    Dim impresorapredeterminada As New PrinterSettings

    Friend Sub listadoReservasImprimir(ByVal tbReservas As DataTable)
        Dim rptReporte As Object

        rptReporte = documentoReservas(tbReservas)

        rptReporte.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Prints one uncollated copy. Start and end pages of 0 request every page.
        rptReporte.PrintToPrinter(1, False, 0, 0)


        rptReporte.Close()
    End Sub

    Private Function documentoReservas(ByVal tbReservas As DataTable)
        Dim rptReporte As New rptListadoReservas

        rptReporte.SetDataSource(tbReservas)

        rptReporte.SetParameterValue("img", modComunes.obtenerLogo(0))

        rptReporte.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rptReporte.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rptReporte.SetParameterValue("prmFecha", Date.Now.ToShortDateString)

        Return rptReporte
    End Function

    Friend Sub listadoReservasPdf(ByVal tbReservas As DataTable, ByVal ruta As String)
        Dim rptReporte As Object
        Dim diskOpts As New DiskFileDestinationOptions
        Dim formatOpts As New PdfRtfWordFormatOptions

        rptReporte = documentoReservas(tbReservas)

        diskOpts.DiskFileName = ruta

        ' Writes a PDF to the path in ruta.
        With rptReporte.ExportOptions
            .DestinationOptions = diskOpts

            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        rptReporte.Export()

        rptReporte.Close()
    End Sub

End Module

Public Class rptListadoReservas
    Inherits ReportDocument
    ''' <summary>
    ''' Loads the layout from the file rptListadoReservas.rpt.
    ''' </summary>
    Public Sub New()
        MyBase.New("rptListadoReservas.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptListadoReservas
    Inherits Component

End Class
