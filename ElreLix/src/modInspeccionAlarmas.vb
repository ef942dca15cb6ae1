' Builds the alarm inspection report and either exports it to a PDF file or sends it to the
' printer. Both methods follow the same path: read the company row from bdComunServer, using the
' id in the main form's label; read the inspection row, joined to its client location, from
' bdEmpresaServer; read the inspection's checklist items. The items become the report's data
' source, and the company, dates, addresses and notes become report parameters. The two methods
' repeat the same queries and parameter code, so a change to one must be copied to the other or
' the PDF and the printout will differ.
Imports System.Drawing.Printing
Imports ElreLix.InformesCrystal

Module modInspeccionAlarmas
    ''' <summary>
    ''' Created once for the whole module and read only by imprimirInforme, which takes its
    ''' PrinterName as the target printer.
    ''' </summary>
    Private impresorapredeterminada As New PrinterSettings()

    'Exporta el informe de inspeccion a PDF pasando la id y la ruta de salida.
    Friend Sub imprimirInformePdf(ByVal id As String, ByVal ruta As String)

        ' The output file name is filled in later from ruta, just before the export options are
        ' set.
        Dim path As New DiskFileDestinationOptions
        Dim pdfOptions As New PdfRtfWordFormatOptions
        ' Parsing with the invariant culture turns id into a number before it goes into the SQL
        ' text. For example, "42" becomes 42, while an empty or non-numeric id throws a
        ' FormatException before any query runs.
        Dim idInforme As Long = Long.Parse(id, Globalization.CultureInfo.InvariantCulture)

        'Buscamos todos los datos a partir de la id que nos pasan.
        Dim rw As DataRow
        ' The company comes from the text of the main form's label, not from the id argument. If
        ' no company matches, Rows(0) throws and no report is built.
        rw = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        Dim rwIf As DataRow
        ' The join gives one row holding both the inspection fields (dates, activity, notes) and
        ' the client location fields (trade name and address parts). An unknown inspection id
        ' leaves the result empty, so Rows(0) throws.
        rwIf = consultar("SELECT * " & _
                                            "FROM extintor_inspeccionalarmas " & _
                                                "JOIN ing_clientes_locales " & _
                                                    "ON extintor_inspeccionalarmas.idclientelocal=ing_clientes_locales.id " & _
                                                        "WHERE extintor_inspeccionalarmas.id=" & idInforme & " ", bdEmpresaServer).Rows(0)

        ' One row per checklist item: its periodicity, its description and the three answer
        ' columns si, na and no. An inspection with no items gives an empty table, and the report
        ' still gets all its header parameters.
        Dim dtPartidas As DataTable = consultar("SELECT extintor_conf_informeinspeccionpartidas.periodicidad, extintor_conf_informeinspeccionpartidas.concepto, extintor_inspeccionalarmaspartidas.si, extintor_inspeccionalarmaspartidas.na, extintor_inspeccionalarmaspartidas.no " & _
                                                "FROM extintor_inspeccionalarmaspartidas " & _
                                                    "JOIN extintor_conf_informeinspeccionpartidas " & _
                                                        "ON extintor_inspeccionalarmaspartidas.idinformeinspeccionpartidas=extintor_conf_informeinspeccionpartidas.id WHERE extintor_inspeccionalarmaspartidas.idinspeccionalarmas=" & idInforme & "", bdEmpresaServer)

        'Comenzamos a crear el informe con todos los datos.
        Dim rpt As New rptInspeccionAlarmas()

        rpt.SetDataSource(dtPartidas)
        ' The logo is chosen by the inspection's activity id and goes into the report parameter
        ' "img".
        rpt.SetParameterValue("img", obtenerLogo(CInt(rwIf("idactividad"))))

        Dim cifEmpresa As String = rw("cif")
        ' If reading or appending reg_industrial throws, the exception is swallowed and the
        ' parameter shows the CIF alone.
        Try
            cifEmpresa = cifEmpresa & " / Nº Registro Industrial: " & rw("reg_industrial")
        Catch ex As Exception

        End Try

        rpt.SetParameterValue("prmNombreEmpresa", rw("nombre"))
        rpt.SetParameterValue("prmCifEmpresa", cifEmpresa)
        ' Each date parameter gets the stored value when there is one and an empty string when the
        ' column is null, so every parameter is given a value before output.
        If Not IsDBNull(rwIf("fechamarcha")) Then
            rpt.SetParameterValue("prmFechaMarcha", rwIf("fechamarcha"))
        Else
            rpt.SetParameterValue("prmFechaMarcha", "")
        End If
        If Not IsDBNull(rwIf("fecharevision")) Then
            rpt.SetParameterValue("prmFechaRevision", rwIf("fecharevision"))
        Else
            rpt.SetParameterValue("prmFechaRevision", "")
        End If
        If Not IsDBNull(rwIf("fecharevisionanual")) Then
            rpt.SetParameterValue("prmFechaRevisionAnual", rwIf("fecharevisionanual"))
        Else
            rpt.SetParameterValue("prmFechaRevisionAnual", "")
        End If
        If Not IsDBNull(rwIf("fecharevisiontrimestral")) Then
            rpt.SetParameterValue("prmFechaRevisionTrimestral", rwIf("fecharevisiontrimestral"))
        Else
            rpt.SetParameterValue("prmFechaRevisionTrimestral", "")
        End If

        ' The installation line starts with the trade name and adds each non-empty part with its
        ' own separator. For example, "Bar Sol", "C/", "Mayor", "3", floor "2", door "A", "28001",
        ' "Madrid", "Madrid", "ESPAÑA" gives "Bar Sol - C/ Mayor, 3 - 2A - 28001 Madrid (Madrid)".
        Dim direccionInstalacion As String = ""
        direccionInstalacion = direccionInstalacion & rwIf("nombrecomercial")
        If rwIf("via") <> "" Then
            direccionInstalacion = direccionInstalacion & " - " & rwIf("via")
        End If
        If rwIf("direccion") <> "" Then
            direccionInstalacion = direccionInstalacion & " " & rwIf("direccion")
        End If
        If rwIf("numero") <> "" Then
            direccionInstalacion = direccionInstalacion & ", " & rwIf("numero")
        End If
        If rwIf("escalera") <> "" Then
            direccionInstalacion = direccionInstalacion & " Esc:" & rwIf("escalera")
        End If
        If rwIf("piso") <> "" Then
            direccionInstalacion = direccionInstalacion & " - " & rwIf("piso")
        End If
        If rwIf("puerta") <> "" Then
            ' The door is added with no separator, so it follows the floor directly, as in "2A".
            direccionInstalacion = direccionInstalacion & rwIf("puerta")
        End If
        If rwIf("codigopostal") <> "" Then
            direccionInstalacion = direccionInstalacion & " - " & rwIf("codigopostal")
        End If
        If rwIf("poblacion") <> "" Then
            direccionInstalacion = direccionInstalacion & " " & rwIf("poblacion")
        End If
        If rwIf("provincia") <> "" Then
            direccionInstalacion = direccionInstalacion & " (" & rwIf("provincia") & ")"
        End If
        ' The country is added only when it is non-empty and is not "ESPAÑA". The operator is And,
        ' not AndAlso, so both comparisons are always evaluated.
        If rwIf("pais") <> "" And rwIf("pais") <> "ESPAÑA" Then
            direccionInstalacion = direccionInstalacion & " " & rwIf("pais")
        End If

        rpt.SetParameterValue("prmLocalizacionInstalacion", direccionInstalacion)
        rpt.SetParameterValue("prmObservaciones", rwIf("observaciones"))

        ' Unlike the installation line, each non-empty company part is followed by a space, so the
        ' result ends with a space. The country is always included, and the contact fields are
        ' prefixed with "- ". For example, "Av." "Sol" "5" "41001" "Sevilla" with phone "555"
        ' gives "Av. Sol 5 - 41001 Sevilla - Tefl.: 555 ".
        Dim direccionEmpresa As String = ""
        If rw("via") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("via") & " "
        End If
        If rw("direccion") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("direccion") & " "
        End If
        If rw("numero") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("numero") & " "
        End If
        If rw("escalera") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("escalera") & " "
        End If
        If rw("piso") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("piso") & " "
        End If
        If rw("puerta") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("puerta") & " "
        End If
        If rw("codigopostal") <> "" Then
            direccionEmpresa = direccionEmpresa & "- " & rw("codigopostal") & " "
        End If
        If rw("poblacion") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("poblacion") & " "
        End If
        If rw("provincia") <> "" Then
            direccionEmpresa = direccionEmpresa & "(" & rw("provincia") & ") "
        End If
        If rw("pais") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("pais") & " "
        End If
        If rw("telefono") <> "" Then
            direccionEmpresa = direccionEmpresa & "- Tefl.: " & rw("telefono") & " "
        End If
        If rw("telefono2") <> "" Then
            direccionEmpresa = direccionEmpresa & "- " & rw("telefono2") & " "
        End If
        If rw("fax") <> "" Then
            direccionEmpresa = direccionEmpresa & "- Fax: " & rw("fax") & " "
        End If
        If rw("email") <> "" Then
            direccionEmpresa = direccionEmpresa & "- Email: " & rw("email") & " "
        End If
        rpt.SetParameterValue("prmDireccionEmpresa", direccionEmpresa)

        ' The PDF is written to ruta, as set on the destination options here.
        path.DiskFileName = ruta
        With rpt.ExportOptions
            .DestinationOptions = path
            .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
        End With
        ' Close sits in the Finally block, so it runs even when Export throws. The export
        ' exception still reaches the caller.
        Try
            rpt.Export()
        Finally
            ' Close releases the report once the export has finished or failed.
            rpt.Close()
        End Try

    End Sub

    'Imprime el informe de inspeccion de alarmas en la impresora predeterminada.
    Friend Sub imprimirInforme(ByVal id As Integer)

        'Buscamos todos los datos a partir de la id que nos pasan.
        Dim rw As DataRow
        ' Same company lookup as the PDF method. Here the inspection id is an Integer and goes
        ' into the SQL text directly, with no string parsing.
        rw = consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)
        Dim rwIf As DataRow
        rwIf = consultar("SELECT * FROM extintor_inspeccionalarmas JOIN ing_clientes_locales ON extintor_inspeccionalarmas.idclientelocal=ing_clientes_locales.id WHERE extintor_inspeccionalarmas.id=" & id & " ", bdEmpresaServer).Rows(0)

        ' Same item query as the PDF method, so the printed table matches the exported one.
        Dim dtPartidas As DataTable = consultar("SELECT extintor_conf_informeinspeccionpartidas.periodicidad, extintor_conf_informeinspeccionpartidas.concepto, extintor_inspeccionalarmaspartidas.si, extintor_inspeccionalarmaspartidas.na, extintor_inspeccionalarmaspartidas.no FROM extintor_inspeccionalarmaspartidas JOIN extintor_conf_informeinspeccionpartidas ON extintor_inspeccionalarmaspartidas.idinformeinspeccionpartidas=extintor_conf_informeinspeccionpartidas.id WHERE extintor_inspeccionalarmaspartidas.idinspeccionalarmas=" & id & "", bdEmpresaServer)

        'Comenzamos a crear el informe con todos los datos.
        Dim rpt As New rptInspeccionAlarmas()

        rpt.SetDataSource(dtPartidas)
        rpt.SetParameterValue("img", obtenerLogo(CInt(rwIf("idactividad"))))

        Dim cifEmpresa As String = rw("cif")
        Try
            cifEmpresa = cifEmpresa & " / Nº Registro Industrial: " & rw("reg_industrial")
        Catch ex As Exception

        End Try

        rpt.SetParameterValue("prmNombreEmpresa", rw("nombre"))
        rpt.SetParameterValue("prmCifEmpresa", cifEmpresa)
        If Not IsDBNull(rwIf("fechamarcha")) Then
            rpt.SetParameterValue("prmFechaMarcha", rwIf("fechamarcha"))
        Else
            rpt.SetParameterValue("prmFechaMarcha", "")
        End If
        If Not IsDBNull(rwIf("fecharevision")) Then
            rpt.SetParameterValue("prmFechaRevision", rwIf("fecharevision"))
        Else
            rpt.SetParameterValue("prmFechaRevision", "")
        End If
        If Not IsDBNull(rwIf("fecharevisionanual")) Then
            rpt.SetParameterValue("prmFechaRevisionAnual", rwIf("fecharevisionanual"))
        Else
            rpt.SetParameterValue("prmFechaRevisionAnual", "")
        End If
        If Not IsDBNull(rwIf("fecharevisiontrimestral")) Then
            rpt.SetParameterValue("prmFechaRevisionTrimestral", rwIf("fecharevisiontrimestral"))
        Else
            rpt.SetParameterValue("prmFechaRevisionTrimestral", "")
        End If

        ' Builds the installation line with the same rules as the PDF method: trade name first,
        ' then each non-empty part with its separator, and the country left out when it is
        ' "ESPAÑA".
        Dim direccionInstalacion As String = ""
        direccionInstalacion = direccionInstalacion & rwIf("nombrecomercial")
        If rwIf("via") <> "" Then
            direccionInstalacion = direccionInstalacion & " - " & rwIf("via")
        End If
        If rwIf("direccion") <> "" Then
            direccionInstalacion = direccionInstalacion & " " & rwIf("direccion")
        End If
        If rwIf("numero") <> "" Then
            direccionInstalacion = direccionInstalacion & ", " & rwIf("numero")
        End If
        If rwIf("escalera") <> "" Then
            direccionInstalacion = direccionInstalacion & " Esc:" & rwIf("escalera")
        End If
        If rwIf("piso") <> "" Then
            direccionInstalacion = direccionInstalacion & " - " & rwIf("piso")
        End If
        If rwIf("puerta") <> "" Then
            direccionInstalacion = direccionInstalacion & rwIf("puerta")
        End If
        If rwIf("codigopostal") <> "" Then
            direccionInstalacion = direccionInstalacion & " - " & rwIf("codigopostal")
        End If
        If rwIf("poblacion") <> "" Then
            direccionInstalacion = direccionInstalacion & " " & rwIf("poblacion")
        End If
        If rwIf("provincia") <> "" Then
            direccionInstalacion = direccionInstalacion & " (" & rwIf("provincia") & ")"
        End If
        If rwIf("pais") <> "" And rwIf("pais") <> "ESPAÑA" Then
            direccionInstalacion = direccionInstalacion & " " & rwIf("pais")
        End If

        rpt.SetParameterValue("prmLocalizacionInstalacion", direccionInstalacion)
        rpt.SetParameterValue("prmObservaciones", rwIf("observaciones"))

        ' Builds the company line with the same rules as the PDF method: a trailing space after
        ' each part, and contact fields prefixed with "- ".
        Dim direccionEmpresa As String = ""
        If rw("via") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("via") & " "
        End If
        If rw("direccion") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("direccion") & " "
        End If
        If rw("numero") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("numero") & " "
        End If
        If rw("escalera") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("escalera") & " "
        End If
        If rw("piso") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("piso") & " "
        End If
        If rw("puerta") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("puerta") & " "
        End If
        If rw("codigopostal") <> "" Then
            direccionEmpresa = direccionEmpresa & "- " & rw("codigopostal") & " "
        End If
        If rw("poblacion") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("poblacion") & " "
        End If
        If rw("provincia") <> "" Then
            direccionEmpresa = direccionEmpresa & "(" & rw("provincia") & ") "
        End If
        If rw("pais") <> "" Then
            direccionEmpresa = direccionEmpresa & rw("pais") & " "
        End If
        If rw("telefono") <> "" Then
            direccionEmpresa = direccionEmpresa & "- Tefl.: " & rw("telefono") & " "
        End If
        If rw("telefono2") <> "" Then
            direccionEmpresa = direccionEmpresa & "- " & rw("telefono2") & " "
        End If
        If rw("fax") <> "" Then
            direccionEmpresa = direccionEmpresa & "- Fax: " & rw("fax") & " "
        End If
        If rw("email") <> "" Then
            direccionEmpresa = direccionEmpresa & "- Email: " & rw("email") & " "
        End If
        rpt.SetParameterValue("prmDireccionEmpresa", direccionEmpresa)

        ' The printer is taken from the module-level settings object instead of one chosen by the
        ' user.
        rpt.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Prints the report to the printer selected above, and then the report is closed.
        rpt.PrintToPrinter(1, False, 0, 0)
        rpt.Close()
    End Sub

End Module
