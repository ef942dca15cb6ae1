' Builds a services-listing report from a data table and a date string, then either sends it to
' the default printer or exports it as a PDF file. Both public routines get their document from
' the private builder, which binds the rows and fills the logo, company and date parameters, and
' each closes the document when done.
Imports System.Drawing.Printing
Imports ElreLix.InformesCrystal

Module modOrdenanza

''' <summary>
''' A new PrinterSettings starts on the system default printer, and its name is what printing uses.
''' </summary>
Dim impresorapredeterminada As New PrinterSettings


Friend Sub informeOrdenanzaImprimir(tbOrdenanza As DataTable, fecha As String)
    Dim documento = documentoInformeOrdenanza(tbOrdenanza, fecha)

    'Cambiar de impresora
    documento.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
    ' One copy, uncollated; start and end page 0 select the whole report.
    documento.PrintToPrinter(1, False, 0, 0)
    documento.Close()
End Sub

Friend Sub informeOrdenanzaPdf(tbOrdenanza As DataTable, fecha As String, ruta As String)

    Dim DestOpts As New InformesCrystal.DiskFileDestinationOptions
    Dim PdfOpts As New InformesCrystal.PdfRtfWordFormatOptions
    Dim Documento = documentoInformeOrdenanza(tbOrdenanza, fecha)
    DestOpts.DiskFileName = ruta

    With Documento.ExportOptions
        .DestinationOptions = DestOpts                           ' Establecer
        .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat  ' el
        .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile          ' formato
    End With

    Documento.Export()
    Documento.Close()

End Sub

    Private Function documentoInformeOrdenanza(tbOrdenanza As DataTable, fecha As String)
        Dim documento As New rptListadoServicios

        documento.SetDataSource(tbOrdenanza)

        ' These parameter names must match the ones defined in the report.
        documento.SetParameterValue("img", modComunes.obtenerLogo(0))
        documento.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        documento.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        documento.SetParameterValue("prmFecha", fecha)

        Return documento

    End Function

End Module
