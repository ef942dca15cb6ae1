''' <summary>
''' Produces the remittance listing for one remesa, either printed or exported as a PDF file. Both
''' procedures run the same three queries: the remesa header row, its receipts joined to their
''' clients and sorted by client name, and the active company's principal activity row. The receipts
''' table becomes the rptRemesa data source. Header fields, the logo and the main form's company
''' name and CIF labels fill the report parameters, and the report is closed after output.
''' </summary>
Module modRemesas

    ''' <summary>
    ''' A new PrinterSettings reports the system default printer as its PrinterName, which imprimir
    ''' uses as the target.
    ''' </summary>
    Private impresorapredeterminada As New Drawing.Printing.PrinterSettings
    Friend Sub imprimir(ByVal idRemesa As Integer)
        ' Rows(0) throws when no remesa has this id, so the id must exist.
        Dim remesa As DataRow = consultar("SELECT * FROM ing_remesas WHERE id=" & idRemesa, modConexionServer.bdEmpresaServer).Rows(0)
        ' Each row joins the client CIF and name into one cliente column. A remesa with no
        ' receipts still yields an empty table and an empty report.
        Dim tabla As DataTable = consultar("SELECT ing_recibos.idremesa, ing_recibos.vencimiento, ing_recibos.numero, CONCAT(ing_clientes.cif, ' ', ing_clientes.nombre) cliente, ing_recibos.iban, ing_recibos.importe" & _
                        " FROM ing_clientes INNER JOIN ing_recibos ON ing_clientes.id = ing_recibos.idcliente" & _
                        " WHERE (((ing_recibos.idremesa)=" & idRemesa & ")) ORDER BY ing_clientes.nombre", bdEmpresaServer)
        ' The active company needs a row with principal=1, because its id selects the logo passed
        ' as img.
        Dim datosActividad As DataRow = consultar("SELECT * FROM empresa_actividades WHERE idempresa= " & IDEMPRESAACTIVA & " AND principal=1", bdComunServer).Rows(0)

        Dim crReport As New rptRemesa
        crReport.SetDataSource(tabla)
        crReport.SetParameterValue("img", obtenerLogo(CInt(datosActividad("id"))))
        crReport.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        crReport.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        crReport.SetParameterValue("prmCuentaBancaria", remesa("cuenta"))
        crReport.SetParameterValue("prmFechaRemesa", remesa("fecha"))
        crReport.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' One uncollated copy; start and end page 0 print every page.
        crReport.PrintToPrinter(1, False, 0, 0)
        crReport.Close()
    End Sub

    Friend Sub imprimirPdf(ByVal idRemesa As Integer, ByVal ruta As String)
        Dim discop As New InformesCrystal.DiskFileDestinationOptions()
        Dim options1 As New InformesCrystal.PdfRtfWordFormatOptions()
        Dim remesa As DataRow = consultar("SELECT * FROM ing_remesas WHERE id=" & idRemesa, bdEmpresaServer).Rows(0)
        Dim tabla As DataTable = consultar("SELECT ing_recibos.idremesa, ing_recibos.vencimiento, ing_recibos.numero, CONCAT(ing_clientes.cif, ' ', ing_clientes.nombre) cliente, ing_recibos.iban, ing_recibos.importe" & _
                        " FROM ing_clientes INNER JOIN ing_recibos ON ing_clientes.id = ing_recibos.idcliente" & _
                        " WHERE (((ing_recibos.idremesa)=" & idRemesa & ")) ORDER BY ing_clientes.nombre", bdEmpresaServer)
        Dim datosActividad As DataRow = consultar("SELECT * FROM empresa_actividades WHERE idempresa= " & IDEMPRESAACTIVA & " AND principal=1", bdComunServer).Rows(0)

        Dim crReport As New rptRemesa
        crReport.SetDataSource(tabla)
        crReport.SetParameterValue("img", obtenerLogo(CInt(datosActividad("id"))))
        crReport.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        crReport.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        crReport.SetParameterValue("prmCuentaBancaria", remesa("cuenta"))
        crReport.SetParameterValue("prmFechaRemesa", remesa("fecha"))
        ' ruta is the full output path of the PDF.
        discop.DiskFileName = ruta
        Dim exportOpts As InformesCrystal.ExportOptions = crReport.ExportOptions
        With exportOpts
            .DestinationOptions = discop
            .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
        End With
        crReport.Export()
        crReport.Close()
    End Sub

End Module

''' <summary>
''' Builds the remittance report by passing its report file name to the base constructor.
''' </summary>
Public Class rptRemesa
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptRemesa.rpt")
    End Sub
End Class

''' <summary>
''' Hidden from the designer toolbox, and it adds no members to Component.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> Public Class CachedrptRemesa
    Inherits System.ComponentModel.Component
End Class
