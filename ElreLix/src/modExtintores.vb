' Produces the fire-equipment maintenance documents: a work-order report that is either exported
' to a PDF file or sent to a printer, and a maintenance contract written to an RTF file and then
' opened. Both work-order routines read the same three rows and fill the same rptParteTrabajo
' parameters. Those rows are the company from bdComunServer, and the work order and its client
' site from bdEmpresaServer. The routines differ only in the output step. The contract routine
' loads its rows with parameterised queries, joins the clauses into paragraphs for guardarRtf, and
' passes the resulting temp path on to be opened.
Imports System.Drawing.Printing

Module modExtintores



    ''' <summary>
    ''' A PrinterSettings built with no arguments refers to the system default printer.
    ''' imprimirParteTrabajo copies its PrinterName into the report, so printed work orders go
    ''' there.
    ''' </summary>
    Private impresorapredeterminada As PrinterSettings = New PrinterSettings

    ''' <summary>
    ''' The parameter setup here is duplicated in imprimirParteTrabajo, so a report parameter added
    ''' or renamed must be changed in both. Each Rows(0) assumes the row exists, so a missing
    ''' company, work order or site raises an exception before the report is created.
    ''' </summary>
    Friend Sub imprimirParteTrabajoPdf(ByVal idParteTrabajo As Integer, ByVal ruta As String)
        Dim informe As rptParteTrabajo
        Dim ExportFileDestOptions As New ElreLix.InformesCrystal.DiskFileDestinationOptions
        Dim ExportFormatOpt As New ElreLix.InformesCrystal.PdfRtfWordFormatOptions

        Dim dr As DataRow
        Dim drParteTrabajo As DataRow
        Dim drLocal As DataRow

        ' The company id is the text of frmPrincipal.lbId, concatenated straight into the SQL.
        dr = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        drParteTrabajo = consultar("SELECT * FROM extintor_partestrabajo WHERE id=" & idParteTrabajo & "", bdEmpresaServer).Rows(0)
        ' The site is found through the work order's idclientelocal, so the work order must be
        ' read first.
        drLocal = consultar("SELECT * FROM ing_clientes_locales WHERE id=" & drParteTrabajo("idclientelocal") & "", bdEmpresaServer).Rows(0)

        'INFORME PARTE TRABAJO 
        'CREA EL INFORME
        informe = New rptParteTrabajo
        informe.SetParameterValue("img", obtenerLogo(0))
        ' Only licence 35 gets a signature image, a PNG next to the executable. Every other
        ' licence receives an empty string, so the "firma" parameter always has a value before
        ' export or printing.
        If IDLICENCIA = 35 Then
            Dim rutaProyecto As String = My.Application.Info.DirectoryPath
            informe.SetParameterValue("firma", rutaProyecto & "\FIRMA_ABC.png")
        Else
            informe.SetParameterValue("firma", "")
        End If

        ' Each non-empty field is appended with a trailing space, and dashes or labels come before
        ' the postcode, phones, fax and email. For example, via "C/", direccion "Mayor", numero
        ' "5", codigopostal "28001", poblacion "Madrid" gives "C/ Mayor 5 - 28001 Madrid ",
        ' trailing space included.
        Dim direccionEmpresa As String = ""
        If dr("via") <> "" Then direccionEmpresa = direccionEmpresa & dr("via") & " "
        If dr("direccion") <> "" Then direccionEmpresa = direccionEmpresa & dr("direccion") & " "
        If dr("numero") <> "" Then direccionEmpresa = direccionEmpresa & dr("numero") & " "
        If dr("escalera") <> "" Then direccionEmpresa = direccionEmpresa & dr("escalera") & " "
        If dr("piso") <> "" Then direccionEmpresa = direccionEmpresa & dr("piso") & " "
        If dr("puerta") <> "" Then direccionEmpresa = direccionEmpresa & dr("puerta") & " "
        If dr("codigopostal") <> "" Then direccionEmpresa = direccionEmpresa & "- " & dr("codigopostal") & " "
        If dr("poblacion") <> "" Then direccionEmpresa = direccionEmpresa & dr("poblacion") & " "
        If dr("provincia") <> "" Then direccionEmpresa = direccionEmpresa & "(" & dr("provincia") & ") "
        If dr("pais") <> "" Then direccionEmpresa = direccionEmpresa & dr("pais") & " "
        If dr("telefono") <> "" Then direccionEmpresa = direccionEmpresa & "- Tefl.: " & dr("telefono") & " "
        If dr("telefono2") <> "" Then direccionEmpresa = direccionEmpresa & "- " & dr("telefono2") & " "
        If dr("fax") <> "" Then direccionEmpresa = direccionEmpresa & "- Fax: " & dr("fax") & " "
        If dr("email") <> "" Then direccionEmpresa = direccionEmpresa & "- Email: " & dr("email") & " "

        informe.SetParameterValue("prmNombreEmpresa", dr("nombre"))
        informe.SetParameterValue("prmCifEmpresa", dr("cif"))
        informe.SetParameterValue("prmNombreLocal", drLocal("nombrecomercial"))


        ' The site address uses different separators from the company one: a comma before the
        ' number, "Esc:" before the staircase, " - " before the floor, and the door glued to the
        ' floor. For example, "C/", "Sol", "3", piso "2", puerta "B" gives "C/ Sol, 3 - 2B". An
        ' empty via leaves a leading space.
        Dim direccionLocal As String = ""
        If drLocal("via") <> "" Then direccionLocal = drLocal("via")
        If drLocal("direccion") <> "" Then direccionLocal = direccionLocal & " " & drLocal("direccion")
        If drLocal("numero") <> "" Then direccionLocal = direccionLocal & ", " & drLocal("numero")
        If drLocal("escalera") <> "" Then direccionLocal = direccionLocal & " Esc:" & drLocal("escalera")
        If drLocal("piso") <> "" Then direccionLocal = direccionLocal & " - " & drLocal("piso")
        If drLocal("puerta") <> "" Then direccionLocal = direccionLocal & drLocal("puerta")
        informe.SetParameterValue("prmDireccionLocal", direccionLocal)

        ' Builds the postcode/town line, for example "28001 Madrid (Madrid)". An empty postcode
        ' leaves a leading space.
        Dim poblacion As String = ""
        If drLocal("codigopostal") <> "" Then poblacion = drLocal("codigopostal")
        If drLocal("poblacion") <> "" Then poblacion = poblacion & " " & drLocal("poblacion")
        If drLocal("provincia") <> "" Then poblacion = poblacion & " (" & drLocal("provincia") & ")"
        ' The country is appended only when it is non-empty and differs from "ESPAÑA", so domestic
        ' sites show no country. Because And is not short-circuiting, both comparisons are always
        ' evaluated.
        If drLocal("pais") <> "" And drLocal("pais") <> "ESPAÑA" Then poblacion = poblacion & " " & drLocal("pais")
        informe.SetParameterValue("prmPoblacionLocal", poblacion)


        informe.SetParameterValue("prmNumero", drParteTrabajo("numero"))
        informe.SetParameterValue("prmFecha", drParteTrabajo("fecha"))

        ' The parameter names, including this "pro" prefix, must match the names defined in
        ' rptParteTrabajo exactly.
        informe.SetParameterValue("proObservaciones", drParteTrabajo("observaciones"))
        informe.SetParameterValue("prmDireccionEmpresa", direccionEmpresa)

        'EXPORTAMOS A PDF

        ExportFileDestOptions.DiskFileName = ruta

        ' DiskFile plus PortableDocFormat, with the destination options that carry ruta, is what
        ' makes Export() write a PDF file at that path.
        With informe.ExportOptions
            .DestinationOptions = ExportFileDestOptions
            .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
        End With

        ' Close releases the report document, so it must come after the export has finished.
        informe.Export()
        '' detramosl el informe y cerramos

        informe.Close()
    End Sub

    ''' <summary>
    ''' Loads and fills exactly as imprimirParteTrabajoPdf does, but prints instead of exporting.
    ''' copias is passed straight through as the number of copies.
    ''' </summary>
    Friend Sub imprimirParteTrabajo(ByVal idParteTrabajo As Integer,
                                    ByVal copias As Integer)
        Dim informe As rptParteTrabajo
        Dim dr As DataRow
        Dim drParteTrabajo As DataRow
        Dim drLocal As DataRow

        dr = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        drParteTrabajo = consultar("SELECT * FROM extintor_partestrabajo WHERE id=" & idParteTrabajo & "", bdEmpresaServer).Rows(0)
        drLocal = consultar("SELECT * FROM ing_clientes_locales WHERE id=" & drParteTrabajo("idclientelocal") & "", bdEmpresaServer).Rows(0)

        'INFORME PARTE TRABAJO 
        'CREA EL INFORME
        informe = New rptParteTrabajo
        informe.SetParameterValue("img", obtenerLogo(0))
        If IDLICENCIA = 35 Then
            Dim rutaProyecto As String = My.Application.Info.DirectoryPath
            informe.SetParameterValue("firma", rutaProyecto & "\FIRMA_ABC.png")
        Else
            informe.SetParameterValue("firma", "")
        End If

        Dim direccionEmpresa As String = ""
        If dr("via") <> "" Then direccionEmpresa = direccionEmpresa & dr("via") & " "
        If dr("direccion") <> "" Then direccionEmpresa = direccionEmpresa & dr("direccion") & " "
        If dr("numero") <> "" Then direccionEmpresa = direccionEmpresa & dr("numero") & " "
        If dr("escalera") <> "" Then direccionEmpresa = direccionEmpresa & dr("escalera") & " "
        If dr("piso") <> "" Then direccionEmpresa = direccionEmpresa & dr("piso") & " "
        If dr("puerta") <> "" Then direccionEmpresa = direccionEmpresa & dr("puerta") & " "
        If dr("codigopostal") <> "" Then direccionEmpresa = direccionEmpresa & "- " & dr("codigopostal") & " "
        If dr("poblacion") <> "" Then direccionEmpresa = direccionEmpresa & dr("poblacion") & " "
        If dr("provincia") <> "" Then direccionEmpresa = direccionEmpresa & "(" & dr("provincia") & ") "
        If dr("pais") <> "" Then direccionEmpresa = direccionEmpresa & dr("pais") & " "
        If dr("telefono") <> "" Then direccionEmpresa = direccionEmpresa & "- Tefl.: " & dr("telefono") & " "
        If dr("telefono2") <> "" Then direccionEmpresa = direccionEmpresa & "- " & dr("telefono2") & " "
        If dr("fax") <> "" Then direccionEmpresa = direccionEmpresa & "- Fax: " & dr("fax") & " "
        If dr("email") <> "" Then direccionEmpresa = direccionEmpresa & "- Email: " & dr("email") & " "

        informe.SetParameterValue("prmNombreEmpresa", dr("nombre"))
        informe.SetParameterValue("prmCifEmpresa", dr("cif"))
        informe.SetParameterValue("prmNombreLocal", drLocal("nombrecomercial"))


        Dim direccionLocal As String = ""
        If drLocal("via") <> "" Then direccionLocal = drLocal("via")
        If drLocal("direccion") <> "" Then direccionLocal = direccionLocal & " " & drLocal("direccion")
        If drLocal("numero") <> "" Then direccionLocal = direccionLocal & ", " & drLocal("numero")
        If drLocal("escalera") <> "" Then direccionLocal = direccionLocal & " Esc:" & drLocal("escalera")
        If drLocal("piso") <> "" Then direccionLocal = direccionLocal & " - " & drLocal("piso")
        If drLocal("puerta") <> "" Then direccionLocal = direccionLocal & drLocal("puerta")
        informe.SetParameterValue("prmDireccionLocal", direccionLocal)

        Dim poblacion As String = ""
        If drLocal("codigopostal") <> "" Then poblacion = drLocal("codigopostal")
        If drLocal("poblacion") <> "" Then poblacion = poblacion & " " & drLocal("poblacion")
        If drLocal("provincia") <> "" Then poblacion = poblacion & " (" & drLocal("provincia") & ")"
        If drLocal("pais") <> "" And drLocal("pais") <> "ESPAÑA" Then poblacion = poblacion & " " & drLocal("pais")
        informe.SetParameterValue("prmPoblacionLocal", poblacion)


        informe.SetParameterValue("prmNumero", drParteTrabajo("numero"))
        informe.SetParameterValue("prmFecha", drParteTrabajo("fecha"))

        informe.SetParameterValue("proObservaciones", drParteTrabajo("observaciones"))
        informe.SetParameterValue("prmDireccionEmpresa", direccionEmpresa)

        'INFORME
        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' The arguments are copias, collation off, and start and end page 0, which Crystal treats
        ' as all pages. The report is closed only after the print call returns.
        informe.PrintToPrinter(copias, False, 0, 0)
        informe.Close()
    End Sub


    ''' <summary>
    ''' Redacta el contrato de mantenimiento de equipos contra incendios guardado con ese id (empresa,
    ''' cliente, local, equipos incluidos, duración y prórroga) y lo abre en Word.
    ''' </summary>
    Friend Sub imprimirContratoMantenimiento(idContrato As Integer)
        ' Uses @p0 parameters instead of concatenation. The contract and client must exist
        ' (Rows(0)), while the site and representative are kept as tables so that a missing one
        ' just drops its phrase from the text.
        Dim c As DataRow = modConexionServer.consultar("SELECT * FROM extintor_contratomantenimiento WHERE id=@p0", bdEmpresaServer, idContrato).Rows(0)
        Dim cliente As DataRow = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE id=@p0", bdEmpresaServer, c("idcliente")).Rows(0)
        Dim local As DataTable = modConexionServer.consultar("SELECT * FROM ing_clientes_locales WHERE id=@p0", bdEmpresaServer, c("idclientelocal"))
        Dim repre As DataTable = modConexionServer.consultar("SELECT * FROM ing_clientes_representante WHERE id=@p0", bdEmpresaServer, c("idrepresentante"))
        ' The company comes from IDEMPRESAACTIVA rather than from the main form label used by the
        ' work-order routines.
        Dim empresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=@p0", bdComunServer, IDEMPRESAACTIVA).Rows(0)
        Dim equipos As New List(Of String)
        ' Each true flag adds its phrase in a fixed order. If none is set, the first clause reads
        ' "ninguno".
        If CBool(c("extintores")) Then equipos.Add("extintores")
        If CBool(c("bies")) Then equipos.Add("bocas de incendio equipadas (BIE)")
        If CBool(c("senales")) Then equipos.Add("señalización")
        If CBool(c("alarmas")) Then equipos.Add("sistemas de alarma")
        ' The file name contains only the contract id, so printing the same contract again targets
        ' the same temp path.
        Dim ruta As String = IO.Path.Combine(IO.Path.GetTempPath(), "Contrato mantenimiento " & idContrato & ".rtf")
        ' The extension sentence is added only when Val(duracion_prorroga) is above 0. A null
        ' column gives "" and Val("") = 0, so there is no extension. For example, duracion 1,
        ' periodo "año", duracion_prorroga 0 reads "El contrato dura 1 año desde su firma." The
        ' representative phrase uses the first matching row only.
        guardarRtf(ruta, "#CONTRATO DE MANTENIMIENTO DE EQUIPOS DE PROTECCIÓN CONTRA INCENDIOS",
            "En " & empresa("poblacion") & ", a " & CDate(c("fecha")).ToShortDateString & ".",
            "De una parte, como EMPRESA MANTENEDORA, " & nombreCompleto(empresa) & ", con NIF " & empresa("cif") & " y domicilio en " & direccionCompleta(empresa) & ".",
            "De otra parte, como CLIENTE, " & nombreCompleto(cliente) & ", con NIF " & cliente("cif") & " y domicilio en " & direccionCompleta(cliente) &
                If(repre.Rows.Count > 0, ", representado por " & repre.Rows(0)("nombre"), "") & ".",
            "#CLÁUSULAS",
            "PRIMERA. La empresa mantenedora realizará las revisiones periódicas de los siguientes equipos del cliente" &
                If(local.Rows.Count > 0, ", instalados en " & direccionCompleta(local.Rows(0)), "") & ": " & If(equipos.Count = 0, "ninguno", String.Join(", ", equipos)) & ".",
            "SEGUNDA. El contrato dura " & c("duracion") & " " & c("periodo") & " desde su firma" &
                If(Val(c("duracion_prorroga").ToString) > 0, " y se prorrogará por periodos de " & c("duracion_prorroga") & " " & c("periodo_prorroga") & " salvo aviso en contra de una de las partes", "") & ".",
            "Y en prueba de conformidad, ambas partes firman el presente contrato en el lugar y la fecha indicados.",
            "LA EMPRESA MANTENEDORA" & vbTab & vbTab & vbTab & "EL CLIENTE")
        ' The RTF path, not a PDF, is what is handed to AbrirPdf for opening.
        modDocumentosLaborales.AbrirPdf(ruta)
    End Sub

End Module
