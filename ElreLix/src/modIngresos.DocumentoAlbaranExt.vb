' Builds a report for one albaran record by loading the company, the albaran header with its
' activity's numbering settings, its lines, the customer, the customer's site and the activity. It
' picks a report class from the company's modeloAlbaran value and uses the lines as the report's
' data source. Header, company and customer fields are then turned into report parameters: number
' with series, addresses, phone, total, signature image path and legend. Each lookup reads
' Rows(0), so every referenced row must exist.
Imports System.Drawing.Imaging
Imports Newtonsoft.Json.Linq


Partial Module modIngresos
    ''' <summary>
    ''' Company and activity rows come from the common database (bdComunServer). Albaran and
    ''' customer rows come from the company database (bdEmpresaServer).
    ''' </summary>
    Private Function documentoAlbaranExt(idAlbaran As Integer)
        Dim dtEmpresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", modConexionServer.bdComunServer).Rows(0)
        ' The join pulls digitosNumAlbaran and seriealbaran from the activity table in the schema
        ' named USUARIOSERVIDOR plus "_god_comun", so numbering settings arrive with the header
        ' row.
        Dim dtAlbaranCab As DataRow = modConexionServer.consultar("SELECT ing_albaranes.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumAlbaran, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriealbaran FROM ing_albaranes JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_albaranes.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_albaranes.id=" & idAlbaran & "", modConexionServer.bdEmpresaServer).Rows(0)
        Dim dtAlbaranLin As DataTable = modConexionServer.consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & dtAlbaranCab("id") & "", modConexionServer.bdEmpresaServer)
        Dim dtCliente As DataRow = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE id=" & dtAlbaranCab("idcliente") & "", modConexionServer.bdEmpresaServer).Rows(0)
        Dim dtLocal As DataRow = modConexionServer.consultar("SELECT * FROM ing_clientes_locales WHERE id=" & dtAlbaranCab("idclientelocal") & "", modConexionServer.bdEmpresaServer).Rows(0)
        Dim dtActividad As DataRow = modConexionServer.consultar("SELECT * FROM empresa_actividades WHERE id= " & dtAlbaranCab("idactividad") & "", modConexionServer.bdComunServer).Rows(0)

        ' Each non-empty company field is appended with a trailing space, and postal code, phones,
        ' fax and email get a "- " separator. For example via "C/", direccion "Mayor", numero "3"
        ' and poblacion "Soria" give "C/ Mayor 3 Soria ".
        Dim direccion As String = ""
        If dtEmpresa("via") <> "" Then direccion &= dtEmpresa("via") & " "
        If dtEmpresa("direccion") <> "" Then direccion &= dtEmpresa("direccion") & " "
        If dtEmpresa("numero") <> "" Then direccion &= dtEmpresa("numero") & " "
        If dtEmpresa("escalera") <> "" Then direccion &= dtEmpresa("escalera") & " "
        If dtEmpresa("piso") <> "" Then direccion &= dtEmpresa("piso") & " "
        If dtEmpresa("puerta") <> "" Then direccion &= dtEmpresa("puerta") & " "
        If dtEmpresa("codigopostal") <> "" Then direccion &= "- " & dtEmpresa("codigopostal") & " "
        If dtEmpresa("poblacion") <> "" Then direccion &= dtEmpresa("poblacion") & " "
        If dtEmpresa("provincia") <> "" Then direccion &= "(" & dtEmpresa("provincia") & ") "
        If dtEmpresa("pais") <> "" Then direccion &= dtEmpresa("pais") & " "
        If dtEmpresa("telefono") <> "" Then direccion &= "- Tefl.: " & dtEmpresa("telefono") & " "
        If dtEmpresa("telefono2") <> "" Then direccion &= "- " & dtEmpresa("telefono2") & " "
        If dtEmpresa("fax") <> "" Then direccion &= "- Fax: " & dtEmpresa("fax") & " "
        If dtEmpresa("email") <> "" Then direccion &= "- Email: " & dtEmpresa("email") & " "

        ' A null modeloAlbaran stays "" and falls into the default layout.
        Dim modeloAlbaran As String = ""
        If Not IsDBNull(dtEmpresa("modeloAlbaran")) Then
            modeloAlbaran = dtEmpresa("modeloAlbaran")
        End If

        Dim rpt

        ' Only "" and "Por defecto" pass the header to desgloseTotalAlbaranExt. "Personalizada 1"
        ' uses rptAlbaranExt1 without that call.
        Select Case modeloAlbaran
            Case ""
                rpt = New rptAlbaranExt
                rpt.SetDataSource(dtAlbaranLin)
                desgloseTotalAlbaranExt(dtAlbaranCab, rpt)
            Case "Por defecto"
                rpt = New rptAlbaranExt
                rpt.SetDataSource(dtAlbaranLin)
                desgloseTotalAlbaranExt(dtAlbaranCab, rpt)
            Case "Personalizada 1"
                rpt = New rptAlbaranExt1
                rpt.SetDataSource(dtAlbaranLin)
        End Select

        rpt.SetParameterValue("img", obtenerLogo(dtActividad("id")))
        rpt.SetParameterValue("prmNombreEmpresa", dtEmpresa("nombre") & " " & dtEmpresa("apellido1") & " " & dtEmpresa("apellido2"))
        rpt.SetParameterValue("prmCifEmpresa", dtEmpresa("cif"))
        Dim obra As String = ""
        If Not IsDBNull(dtAlbaranCab("obra")) Then
            obra = dtAlbaranCab("obra")
        End If
        ' The "Obra: " prefix is added only when there is text, so a null or empty obra sends an
        ' empty parameter.
        If obra <> "" Then obra = "Obra: " & obra
        rpt.SetParameterValue("prmObra", obra)
        Dim numAlbaran As String = dtAlbaranCab("numero")
        ' Pads only when the activity requires more digits than the number has, e.g. "42" with 5
        ' digits goes to formatoNumeroDigitos("42", 5). Longer numbers are left as they are.
        If dtAlbaranCab("digitosNumAlbaran") > numAlbaran.Length Then numAlbaran = formatoNumeroDigitos(numAlbaran, dtAlbaranCab("digitosNumAlbaran"))
        Dim seriealbaran As String = dtAlbaranCab("seriealbaran")
        ' A series setting ending in "_" puts serie before the number; otherwise, or when the
        ' setting is empty, serie follows it. With serie "A" and number "00042" that gives
        ' "A00042" or "00042A".
        If seriealbaran <> "" Then
            If seriealbaran.Substring(seriealbaran.Length - 1, 1) = "_" Then
                rpt.SetParameterValue("prmNumero", dtAlbaranCab("serie") & numAlbaran)
            Else
                rpt.SetParameterValue("prmNumero", numAlbaran & dtAlbaranCab("serie"))
            End If
        Else
            rpt.SetParameterValue("prmNumero", numAlbaran & dtAlbaranCab("serie"))
        End If
        rpt.SetParameterValue("prmFecha", dtAlbaranCab("fecha"))
        rpt.SetParameterValue("prmNombreComercialCliente", dtLocal("nombrecomercial"))
        ' Trim removes the spaces left by empty surnames at the ends.
        rpt.SetParameterValue("prmNombreCliente", (dtCliente("nombre") & " " & dtCliente("apellido1") & " " & dtCliente("apellido2")).ToString.Trim)

        ' Via starts the line, then direccion, ", " numero, " Esc:" escalera and " - " piso, with
        ' puerta joined directly to piso.
        Dim direccionCliente As String = ""
        If dtCliente("via") <> "" Then direccionCliente = dtCliente("via")
        If dtCliente("direccion") <> "" Then direccionCliente &= " " & dtCliente("direccion")
        If dtCliente("numero") <> "" Then direccionCliente &= ", " & dtCliente("numero")
        If dtCliente("escalera") <> "" Then direccionCliente &= " Esc:" & dtCliente("escalera")
        If dtCliente("piso") <> "" Then direccionCliente &= " - " & dtCliente("piso")
        If dtCliente("puerta") <> "" Then direccionCliente &= dtCliente("puerta")

        rpt.SetParameterValue("prmDireccionCliente", direccionCliente)

        Dim poblacion As String = ""
        If dtCliente("codigopostal") <> "" Then poblacion = dtCliente("codigopostal")
        If dtCliente("poblacion") <> "" Then poblacion &= " " & dtCliente("poblacion")
        If dtCliente("provincia") <> "" Then poblacion &= " (" & dtCliente("provincia") & ")"
        ' The country is shown only when it differs from "ESPAÑA".
        If dtCliente("pais") <> "" And dtCliente("pais") <> "ESPAÑA" Then poblacion &= " " & dtCliente("pais")

        rpt.SetParameterValue("prmPoblacionCliente", poblacion)
        rpt.SetParameterValue("prmCifCliente", "CIF: " & dtCliente("cif"))
        If Not IsDBNull(dtCliente("telefono")) AndAlso dtCliente("telefono") <> "" Then
            rpt.SetParameterValue("prmTelefonoCliente", "Telf.: " & dtCliente("telefono"))
        Else
            rpt.SetParameterValue("prmTelefonoCliente", "")
        End If

        ' If the total cannot be formatted, for instance when it is null, the parameter is set to
        ' 0 instead.
        Try
            rpt.SetParameterValue("prmTotalAlbaran", FormatNumber(dtAlbaranCab("total")))
        Catch ex As Exception
            rpt.SetParameterValue("prmTotalAlbaran", 0)
        End Try

        ' The Base64 signature is decoded and written as PNG to the fixed file "firmaCliente" in
        ' the data folder, and the report receives that path. Each call overwrites the same file.
        If Not IsDBNull(dtAlbaranCab("firmaCliente")) Then
            Dim imagenFirma As Drawing.Image = modComunes.Base64ToImage(dtAlbaranCab("firmaCliente"))
            Dim imagenFirmaGuardar = CarpetaDatos() & "\firmaCliente"
            imagenFirma.Save(imagenFirmaGuardar, System.Drawing.Imaging.ImageFormat.Png)
            imagenFirma.Dispose()
            rpt.SetParameterValue("imgFirma", imagenFirmaGuardar)
        Else
            rpt.SetParameterValue("imgFirma", "")
        End If

        ' registro is always sent empty. leyenda takes the company's escificacionalbaran value
        ' when it is not null.
        Dim registro As String = ""
        Dim leyenda As String = ""

        If Not IsDBNull(dtEmpresa("escificacionalbaran")) Then leyenda = dtEmpresa("escificacionalbaran")

        rpt.SetParameterValue("prmRegistro", registro)
        rpt.SetParameterValue("prmLeyenda", leyenda)
        rpt.SetParameterValue("prmDireccionEmpresa", direccion)

        ' Assigning to the function name sets the return value, which is the report object.
        documentoAlbaranExt = rpt
    End Function

End Module
