' Builds two reports, a list of projects and a single project's report, and sends each either to a
' PDF file at a given path or to the printer. For each report, a private builder fills in the data
' and parameters and returns the document; the PDF and print routines both go through that
' builder. Those routines set the output options, export or print, then close the document. Every
' report carries the company's full name and CIF, taken from RWEMPRESA, and a logo chosen by
' activity id through modComunes.obtenerLogo.
Imports ElreLix.InformesCrystal

Module modInformesProyectos
    ''' <summary>
    ''' Created once for the module. Both print routines read only its PrinterName, which a new
    ''' PrinterSettings takes from the system default printer.
    ''' </summary>
    Private impresorapredeterminada As New Printing.PrinterSettings

#Region " listadoProyectos "


    ''' <summary>
    ''' Writes the project list to a PDF at ruta. The table arrives already filled and is used as
    ''' the report's data source unchanged.
    ''' </summary>
    Friend Sub listadoProyectoPdf(tbProyectos As DataTable, idActividad As Integer, ruta As String)
        Dim diskOpts As New DiskFileDestinationOptions
        Dim pdfFormatOpts As New PdfRtfWordFormatOptions
        Dim document = documentoListadoProyectos(tbProyectos, idActividad)

        diskOpts.DiskFileName = ruta

        ' Export reads these three settings, so they must all be set before the call: the disk
        ' file holding ruta, the PDF format and the disk-file destination.
        With document.ExportOptions
            .DestinationOptions = diskOpts
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        document.Export()
        ' Closing right after output releases the report document. No caller keeps a reference to
        ' it.
        document.Close()
    End Sub

    Friend Sub listadoProyectoImprimir(tbProyectos As DataTable, idActividad As Integer)
        Dim document = documentoListadoProyectos(tbProyectos, idActividad)
        document.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Asks for one copy, uncollated, with both page-range arguments passed as 0.
        document.PrintToPrinter(1, False, 0, 0)
        document.Close()
    End Sub

    ''' <summary>
    ''' Has no As clause, so it returns Object. Callers reach ExportOptions, PrintOptions, Export
    ''' and Close through late binding.
    ''' </summary>
    Private Function documentoListadoProyectos(tbProyectos As DataTable, idActividad As Integer)
        Dim document As New rptIlstadoProyectos
        document.SetDataSource(tbProyectos)

        ' Parameter names such as "img", "prmNombreEmpresa" and "prmCifEmpresa" must match the
        ' parameters defined in the .rpt file.
        document.SetParameterValue("img", modComunes.obtenerLogo(idActividad))
        ' Joins nombre, apellido1 and apellido2 with single spaces. For example, "Ana", "Ruiz" and
        ' "Gil" become "Ana Ruiz Gil".
        document.SetParameterValue("prmNombreEmpresa", RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2"))
        document.SetParameterValue("prmCifEmpresa", RWEMPRESA("cif"))

        Return document
    End Function

#End Region

#Region " informeProyecto "
    ''' <summary>
    ''' Same export sequence as the list PDF. The totals, desfase and rendimiento are passed through
    ''' as strings the caller has already formatted.
    ''' </summary>
    Friend Sub imformeProyectoPdf(rwProyecto As DataRow, tbBalance As DataTable, tbTareas As DataTable, totalEstudio As String, totalEjecucion As String, desfase As String, rendimiento As String, ruta As String)
        Dim diskOpts As New DiskFileDestinationOptions
        Dim pdfFormatOpts As New PdfRtfWordFormatOptions
        Dim document = documentoInformeProyecto(rwProyecto, tbBalance, tbTareas, totalEstudio, totalEjecucion, desfase, rendimiento)

        diskOpts.DiskFileName = ruta

        With document.ExportOptions
            .DestinationOptions = diskOpts
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        document.Export()
        document.Close()
    End Sub
    Friend Sub imformeProyectoImprimir(rwProyecto As DataRow, tbBalance As DataTable, tbTareas As DataTable, totalEstudio As String, totalEjecucion As String, desfase As String, rendimiento As String)
        Dim document = documentoInformeProyecto(rwProyecto, tbBalance, tbTareas, totalEstudio, totalEjecucion, desfase, rendimiento)
        ' Uses the same default-printer name as the list print routine.
        document.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        document.PrintToPrinter(1, False, 0, 0)
        document.Close()

    End Sub
    ''' <summary>
    ''' The main report gets no data source of its own, only parameters. The task table feeds the
    ''' "comparativa" subreport and the balance table feeds "balance". The logo depends on the
    ''' project row's idactividad.
    ''' </summary>
    Private Function documentoInformeProyecto(rwProyecto As DataRow, tbBalance As DataTable, tbTareas As DataTable, totalEstudio As String, totalEjecucion As String, desfase As String, rendimiento As String)
        Dim idActividad As Integer = rwProyecto("idactividad")
        Dim document = New rptInformeProyecto
        ' Subreports are looked up by name, so these names must match those inside
        ' rptInformeProyecto.rpt.
        Dim subinforme As ReportDocument = document.Subreports.Item("comparativa")
        Dim subinformeBalance As ReportDocument = document.Subreports.Item("balance")

        subinforme.SetDataSource(tbTareas)
        subinformeBalance.SetDataSource(tbBalance)

        document.SetParameterValue("img", modComunes.obtenerLogo(idActividad))
        document.SetParameterValue("prmNombreEmpresa", RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2"))
        document.SetParameterValue("prmCifEmpresa", RWEMPRESA("cif"))

        ' Header fields are copied from the project row as they are, with no formatting.
        document.SetParameterValue("prmNumero", rwProyecto("numero"))
        document.SetParameterValue("prmFecha", rwProyecto("fecha"))
        document.SetParameterValue("prmNombreProyecto", rwProyecto("nombre"))
        document.SetParameterValue("prmCliente", rwProyecto("cliente"))

        ' The report shows these four strings exactly as received, so any number formatting must
        ' happen before this call.
        document.SetParameterValue("prmTotalEstudio", totalEstudio)
        document.SetParameterValue("prmTotalEjecucion", totalEjecucion)
        document.SetParameterValue("prmDesfase", desfase)
        document.SetParameterValue("prmRendimiento", rendimiento)

        Return document
    End Function
#End Region
End Module
