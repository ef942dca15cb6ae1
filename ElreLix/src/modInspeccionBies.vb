''' <summary>
''' Builds an inspection report for one extintor_inspeccionbies record and either prints it or
''' exports it as a PDF file. Both routines follow the same path. They read the current company row
''' from the common database, then read the inspection joined with its client site. Next they load
''' its checklist rows as the report's data source and fill the report parameters with dates, a
''' one-line site address and a one-line company address. The printing routine takes its printer
''' name from the module-level printer settings, and both routines close the report in a Finally
''' block whether output succeeds or not.
''' </summary>
Module modInspeccionBies
    ''' <summary>
    ''' A new PrinterSettings starts out pointed at the system's default printer, and
    ''' imprimirInforme passes that printer's name to the report.
    ''' </summary>
    Dim impresorapredeterminada As New System.Drawing.Printing.PrinterSettings

    ''' <summary>
    ''' Prints the report for inspection id. frmPrincipal.lbId must hold the current company's id,
    ''' because that label's text goes straight into the company query.
    ''' </summary>
    Friend Sub imprimirInforme(id As Integer)
        ' Rows(0) throws if no company row matches, so the call fails before any report is
        ' created.
        Dim dtEmpresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        ' The join puts the site's address columns (nombrecomercial, via, poblacion and so on) in
        ' the same row as the inspection's dates, idactividad and observaciones. An inspection id
        ' with no row throws on Rows(0).
        Dim dtInjInspeccionBies As DataRow = modConexionServer.consultar("SELECT * FROM extintor_inspeccionbies JOIN ing_clientes_locales ON extintor_inspeccionbies.idclientelocal=ing_clientes_locales.id WHERE extintor_inspeccionbies.id=" & id & " ", bdEmpresaServer).Rows(0)

        ' Returns one row per checklist item of this inspection, with its periodicidad and
        ' concepto from the configuration table and its si, na and no answers. An inspection with
        ' no items gives an empty table, so the report has no detail rows.
        Dim dtInspeccionBiesPartidas As DataTable = modConexionServer.consultar("SELECT extintor_conf_informeinspeccionpartidas.periodicidad, extintor_conf_informeinspeccionpartidas.concepto, extintor_inspeccionbiespartidas.si, extintor_inspeccionbiespartidas.na, extintor_inspeccionbiespartidas.no FROM extintor_inspeccionbiespartidas JOIN extintor_conf_informeinspeccionpartidas ON extintor_inspeccionbiespartidas.idinformeinspeccionpartidas=extintor_conf_informeinspeccionpartidas.id WHERE extintor_inspeccionbiespartidas.idinspeccionbies=" & id & "", bdEmpresaServer)

        Dim reporte As New rptInspeccionBies
        ' The checklist table feeds the report's rows, and everything else is passed in as named
        ' parameters.
        reporte.SetDataSource(dtInspeccionBiesPartidas)
        ' The image depends on the inspection's idactividad, so inspections of different
        ' activities can carry different logos.
        reporte.SetParameterValue("img", obtenerLogo(dtInjInspeccionBies("idactividad")))

        Dim cif As String = dtEmpresa("cif")

        ' If reading reg_industrial throws, for example when the column is absent, cif keeps only
        ' the company's CIF and the report still prints.
        Try
            cif = cif & " / Nº Registro Industrial: " & dtEmpresa("reg_industrial")
        Catch ex As Exception

        End Try

        reporte.SetParameterValue("prmNombreEmpresa", dtEmpresa("nombre"))
        reporte.SetParameterValue("prmCifEmpresa", cif)
        ' An empty date is sent as an empty string rather than DBNull, so each of the four date
        ' parameters always receives a value.
        If Not IsDBNull(dtInjInspeccionBies("fechamarcha")) Then
            reporte.SetParameterValue("prmFechaMarcha", dtInjInspeccionBies("fechamarcha"))
        Else
            reporte.SetParameterValue("prmFechaMarcha", "")
        End If
        If Not IsDBNull(dtInjInspeccionBies("fecharevision")) Then
            reporte.SetParameterValue("prmFechaRevision", dtInjInspeccionBies("fecharevision"))
        Else
            reporte.SetParameterValue("prmFechaRevision", "")
        End If
        If Not IsDBNull(dtInjInspeccionBies("fecharevisionanual")) Then
            reporte.SetParameterValue("prmFechaRevisionAnual", dtInjInspeccionBies("fecharevisionanual"))
        Else
            reporte.SetParameterValue("prmFechaRevisionAnual", "")
        End If
        If Not IsDBNull(dtInjInspeccionBies("fecharevisiontrimestral")) Then
            reporte.SetParameterValue("prmFechaRevisionTrimestral", dtInjInspeccionBies("fecharevisiontrimestral"))
        Else
            reporte.SetParameterValue("prmFechaRevisionTrimestral", "")
        End If

        ' Builds the site address part by part, adding each part only when it is not empty.
        ' Example: nombrecomercial "Taller", via "C/", direccion "Mayor", numero "3", piso "2",
        ' puerta "B", codigopostal "28001", poblacion "Villa", provincia "Centro" and pais
        ' "ESPAÑA" give "Taller - C/ Mayor, 3 - 2B - 28001 Villa (Centro)".
        Dim local As String = ""
        local = local & dtInjInspeccionBies("nombrecomercial")
        If dtInjInspeccionBies("via") <> "" Then
            local = local & " - " & dtInjInspeccionBies("via")
        End If
        If dtInjInspeccionBies("direccion") <> "" Then
            local = local & " " & dtInjInspeccionBies("direccion")
        End If
        If dtInjInspeccionBies("numero") <> "" Then
            local = local & ", " & dtInjInspeccionBies("numero")
        End If
        If dtInjInspeccionBies("escalera") <> "" Then
            local = local & " Esc:" & dtInjInspeccionBies("escalera")
        End If
        If dtInjInspeccionBies("piso") <> "" Then
            local = local & " - " & dtInjInspeccionBies("piso")
        End If
        If dtInjInspeccionBies("puerta") <> "" Then
            ' puerta is appended with no separator, so it joins the floor, as in "2B".
            local = local & dtInjInspeccionBies("puerta")
        End If
        If dtInjInspeccionBies("codigopostal") <> "" Then
            local = local & " - " & dtInjInspeccionBies("codigopostal")
        End If
        If dtInjInspeccionBies("poblacion") <> "" Then
            local = local & " " & dtInjInspeccionBies("poblacion")
        End If
        If dtInjInspeccionBies("provincia") <> "" Then
            local = local & " (" & dtInjInspeccionBies("provincia") & ")"
        End If

        ' The country is left out when it is exactly "ESPAÑA", and any other non-empty country is
        ' appended at the end.
        If dtInjInspeccionBies("pais") <> "" And dtInjInspeccionBies("pais") <> "ESPAÑA" Then
            local = local & " " & dtInjInspeccionBies("pais")
        End If

        reporte.SetParameterValue("prmLocalizacionInstalacion", local)
        reporte.SetParameterValue("prmObservaciones", dtInjInspeccionBies("observaciones"))

        ' The company address follows different rules from the site address. Every part is
        ' followed by a space, the country is included whenever present, and phone, second phone,
        ' fax and email follow with their labels. Example: via "C/", direccion "Mayor", numero
        ' "3", codigopostal "28001", poblacion "Villa" and pais "ESPAÑA" give "C/ Mayor 3 - 28001
        ' Villa ESPAÑA " with a trailing space.
        Dim direccion As String = ""


        If dtEmpresa("via") <> "" Then
            direccion = direccion & dtEmpresa("via") & " "
        End If
        If dtEmpresa("direccion") <> "" Then
            direccion = direccion & dtEmpresa("direccion") & " "
        End If
        If dtEmpresa("numero") <> "" Then
            direccion = direccion & dtEmpresa("numero") & " "
        End If
        ' escalera, piso and puerta are added bare here, without the "Esc:" label or the
        ' floor-and-door joining used in the site address.
        If dtEmpresa("escalera") <> "" Then
            direccion = direccion & dtEmpresa("escalera") & " "
        End If
        If dtEmpresa("piso") <> "" Then
            direccion = direccion & dtEmpresa("piso") & " "
        End If
        If dtEmpresa("puerta") <> "" Then
            direccion = direccion & dtEmpresa("puerta") & " "
        End If
        If dtEmpresa("codigopostal") <> "" Then
            direccion = direccion & "- " & dtEmpresa("codigopostal") & " "
        End If
        If dtEmpresa("poblacion") <> "" Then
            direccion = direccion & dtEmpresa("poblacion") & " "
        End If
        If dtEmpresa("provincia") <> "" Then
            direccion = direccion & "(" & dtEmpresa("provincia") & ") "
        End If
        If dtEmpresa("pais") <> "" Then
            direccion = direccion & dtEmpresa("pais") & " "
        End If
        If dtEmpresa("telefono") <> "" Then
            direccion = direccion & "- Tefl.: " & dtEmpresa("telefono") & " "
        End If
        If dtEmpresa("telefono2") <> "" Then
            direccion = direccion & "- " & dtEmpresa("telefono2") & " "
        End If
        If dtEmpresa("fax") <> "" Then
            direccion = direccion & "- Fax: " & dtEmpresa("fax") & " "
        End If
        If dtEmpresa("email") <> "" Then
            direccion = direccion & "- Email: " & dtEmpresa("email") & " "
        End If
        reporte.SetParameterValue("prmDireccionEmpresa", direccion)
        ' Close runs in Finally, so the report is released even when printing throws; the
        ' exception still reaches the caller.
        Try
            reporte.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
            reporte.PrintToPrinter(1, False, 0, 0)
        Finally
            reporte.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Produces the same report as imprimirInforme but writes it as a PDF to the file path ruta
    ''' instead of printing it. id arrives as text and is parsed with the invariant culture.
    ''' Non-numeric text throws FormatException, and a value outside the Integer range throws
    ''' OverflowException, both before any database access.
    ''' </summary>
    Friend Sub imprimirInformePdf(id As String, ruta As String)
        Dim opcionFichero As New ElreLix.InformesCrystal.DiskFileDestinationOptions
        Dim formatoPdf As New ElreLix.InformesCrystal.PdfRtfWordFormatOptions
        Dim idInforme As Integer = Integer.Parse(id, System.Globalization.CultureInfo.InvariantCulture)

        Dim dtEmpresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        ' The parsed integer is formatted back with the invariant culture, so the query text holds
        ' plain digits regardless of the user's regional settings.
        Dim dtInjInspeccionBies As DataRow = modConexionServer.consultar("SELECT * FROM extintor_inspeccionbies JOIN ing_clientes_locales ON extintor_inspeccionbies.idclientelocal=ing_clientes_locales.id WHERE extintor_inspeccionbies.id=" & idInforme.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ", bdEmpresaServer).Rows(0)

        Dim dtInspeccionBiesPartidas As DataTable = modConexionServer.consultar("SELECT extintor_conf_informeinspeccionpartidas.periodicidad, extintor_conf_informeinspeccionpartidas.concepto, extintor_inspeccionbiespartidas.si, extintor_inspeccionbiespartidas.na, extintor_inspeccionbiespartidas.no FROM extintor_inspeccionbiespartidas JOIN extintor_conf_informeinspeccionpartidas ON extintor_inspeccionbiespartidas.idinformeinspeccionpartidas=extintor_conf_informeinspeccionpartidas.id WHERE extintor_inspeccionbiespartidas.idinspeccionbies=" & idInforme.ToString(System.Globalization.CultureInfo.InvariantCulture) & "", bdEmpresaServer)

        Dim reporte As New rptInspeccionBies
        reporte.SetDataSource(dtInspeccionBiesPartidas)
        reporte.SetParameterValue("img", obtenerLogo(dtInjInspeccionBies("idactividad")))

        Dim cif As String = dtEmpresa("cif")

        Try
            cif = cif & " / Nº Registro Industrial: " & dtEmpresa("reg_industrial")
        Catch ex As Exception

        End Try

        reporte.SetParameterValue("prmNombreEmpresa", dtEmpresa("nombre"))
        reporte.SetParameterValue("prmCifEmpresa", cif)
        If Not IsDBNull(dtInjInspeccionBies("fechamarcha")) Then
            reporte.SetParameterValue("prmFechaMarcha", dtInjInspeccionBies("fechamarcha"))
        Else
            reporte.SetParameterValue("prmFechaMarcha", "")
        End If

        If Not IsDBNull(dtInjInspeccionBies("fecharevision")) Then
            reporte.SetParameterValue("prmFechaRevision", dtInjInspeccionBies("fecharevision"))
        Else
            reporte.SetParameterValue("prmFechaRevision", "")
        End If
        If Not IsDBNull(dtInjInspeccionBies("fecharevisionanual")) Then
            reporte.SetParameterValue("prmFechaRevisionAnual", dtInjInspeccionBies("fecharevisionanual"))
        Else
            reporte.SetParameterValue("prmFechaRevisionAnual", "")
        End If
        If Not IsDBNull(dtInjInspeccionBies("fecharevisiontrimestral")) Then
            reporte.SetParameterValue("prmFechaRevisionTrimestral", dtInjInspeccionBies("fecharevisiontrimestral"))
        Else
            reporte.SetParameterValue("prmFechaRevisionTrimestral", "")
        End If

        ' The site address is built exactly as in imprimirInforme, and so is the company address
        ' further on. Any change to either format has to be made in both routines to keep printed
        ' and PDF output the same.
        Dim local As String = ""
        local = local & dtInjInspeccionBies("nombrecomercial")
        If dtInjInspeccionBies("via") <> "" Then
            local = local & " - " & dtInjInspeccionBies("via")
        End If
        If dtInjInspeccionBies("direccion") <> "" Then
            local = local & " " & dtInjInspeccionBies("direccion")
        End If
        If dtInjInspeccionBies("numero") <> "" Then
            local = local & ", " & dtInjInspeccionBies("numero")
        End If
        If dtInjInspeccionBies("escalera") <> "" Then
            local = local & " Esc:" & dtInjInspeccionBies("escalera")
        End If
        If dtInjInspeccionBies("piso") <> "" Then
            local = local & " - " & dtInjInspeccionBies("piso")
        End If
        If dtInjInspeccionBies("puerta") <> "" Then
            local = local & dtInjInspeccionBies("puerta")
        End If
        If dtInjInspeccionBies("codigopostal") <> "" Then
            local = local & " - " & dtInjInspeccionBies("codigopostal")
        End If
        If dtInjInspeccionBies("poblacion") <> "" Then
            local = local & " " & dtInjInspeccionBies("poblacion")
        End If
        If dtInjInspeccionBies("provincia") <> "" Then
            local = local & " (" & dtInjInspeccionBies("provincia") & ")"
        End If

        If dtInjInspeccionBies("pais") <> "" And dtInjInspeccionBies("pais") <> "ESPAÑA" Then
            local = local & " " & dtInjInspeccionBies("pais")
        End If

        reporte.SetParameterValue("prmLocalizacionInstalacion", local)
        reporte.SetParameterValue("prmObservaciones", dtInjInspeccionBies("observaciones"))

        Dim direccion As String = ""


        If dtEmpresa("via") <> "" Then
            direccion = direccion & dtEmpresa("via") & " "
        End If
        If dtEmpresa("direccion") <> "" Then
            direccion = direccion & dtEmpresa("direccion") & " "
        End If
        If dtEmpresa("numero") <> "" Then
            direccion = direccion & dtEmpresa("numero") & " "
        End If
        If dtEmpresa("escalera") <> "" Then
            direccion = direccion & dtEmpresa("escalera") & " "
        End If
        If dtEmpresa("piso") <> "" Then
            direccion = direccion & dtEmpresa("piso") & " "
        End If
        If dtEmpresa("puerta") <> "" Then
            direccion = direccion & dtEmpresa("puerta") & " "
        End If
        If dtEmpresa("codigopostal") <> "" Then
            direccion = direccion & "- " & dtEmpresa("codigopostal") & " "
        End If
        If dtEmpresa("poblacion") <> "" Then
            direccion = direccion & dtEmpresa("poblacion") & " "
        End If
        If dtEmpresa("provincia") <> "" Then
            direccion = direccion & "(" & dtEmpresa("provincia") & ") "
        End If
        If dtEmpresa("pais") <> "" Then
            direccion = direccion & dtEmpresa("pais") & " "
        End If
        If dtEmpresa("telefono") <> "" Then
            direccion = direccion & "- Tefl.: " & dtEmpresa("telefono") & " "
        End If
        If dtEmpresa("telefono2") <> "" Then
            direccion = direccion & "- " & dtEmpresa("telefono2") & " "
        End If
        If dtEmpresa("fax") <> "" Then
            direccion = direccion & "- Fax: " & dtEmpresa("fax") & " "
        End If
        If dtEmpresa("email") <> "" Then
            direccion = direccion & "- Email: " & dtEmpresa("email") & " "
        End If
        reporte.SetParameterValue("prmDireccionEmpresa", direccion)

        ' The file name, PDF format and disk-file destination are all set on ExportOptions before
        ' Export is called. Close in Finally releases the report even if the export throws, and
        ' the exception still propagates to the caller.
        Try
            opcionFichero.DiskFileName = ruta
            With reporte.ExportOptions
                .DestinationOptions = opcionFichero
                .ExportFormatType = ElreLix.InformesCrystal.ExportFormatType.PortableDocFormat
                .ExportDestinationType = ElreLix.InformesCrystal.ExportDestinationType.DiskFile

                ' Export is called on reporte itself; the With block only shortens the
                ' ExportOptions assignments above it.
                reporte.Export()
            End With
        Finally
            reporte.Close()
        End Try
    End Sub

End Module
