' Builds the printable delivery note report for one albaran id and returns it to the caller as an
' untyped, late-bound object. It first reads the company, albaran, line, client, client premises
' and activity rows. The company's modeloAlbaran setting then picks the report layout. The albaran
' lines become the report's data source. Every other header field, such as addresses, number, work
' or vehicle text, signature and legend, is passed as a named report parameter.
Imports ElreLix.modConexionServer
Imports ElreLix.modProcesos
Imports ElreLix.modComunes
Imports ElreLix.modProgramacion
Imports QRCoder
Imports ElreLix.clsCorreoServidor
Imports System.Drawing.Imaging
Partial Module modIngresos

    'FUNCION QUE DEVUELVE EL INFORME CON EL DOCUMENTO DE ALBARAN
    Private Function documentoAlbaran(idAlbaran As Integer)
        Dim infDoc
        ' The company id is read from a label on the main form. Each lookup takes Rows(0), so a
        ' missing company, albaran, client, premises or activity row raises an error instead of
        ' producing a partial document.
        Dim filaEmpresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", modConexionServer.bdComunServer).Rows(0)
        ' The join against the shared activity table brings in digitosNumAlbaran and seriealbaran,
        ' which later decide the number padding and where the series goes.
        Dim filaAlbaran As DataRow = modConexionServer.consultar("SELECT ing_albaranes.*, " & modConexionServer.USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumAlbaran, " & modConexionServer.USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriealbaran FROM ing_albaranes JOIN " & modConexionServer.USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_albaranes.idactividad=" & modConexionServer.USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_albaranes.id=" & idAlbaran & "", modConexionServer.bdEmpresaServer).Rows(0)
        Dim tablaAlbaranPartidas As DataTable = modConexionServer.consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran=" & filaAlbaran("id") & "", modConexionServer.bdEmpresaServer)
        Dim filaCliente As DataRow = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE id=" & filaAlbaran("idcliente") & "", modConexionServer.bdEmpresaServer).Rows(0)
        Dim filaClienteLocal As DataRow = modConexionServer.consultar("SELECT * FROM ing_clientes_locales WHERE id=" & filaAlbaran("idclientelocal") & "", modConexionServer.bdEmpresaServer).Rows(0)
        ' This row is used only to find the logo for the albaran's activity.
        Dim filaEmpresaParaActividad As DataRow = modConexionServer.consultar("SELECT * FROM empresa_actividades WHERE id= " & filaAlbaran("idactividad") & "", modConexionServer.bdComunServer).Rows(0)

        ' Each non-empty company field is appended with a trailing space, and some fields get a "-
        ' " separator or parentheses. For example, via "C/", direccion "Mayor", numero "3",
        ' codigopostal "28001" and poblacion "Madrid" give "C/ Mayor 3 - 28001 Madrid ".
        Dim direccionDeEmpresa As String = ""
        If filaEmpresa("via") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & filaEmpresa("via") & " "
        End If
        If filaEmpresa("direccion") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & filaEmpresa("direccion") & " "
        End If
        If filaEmpresa("numero") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & filaEmpresa("numero") & " "
        End If
        If filaEmpresa("escalera") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & filaEmpresa("escalera") & " "
        End If
        If filaEmpresa("piso") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & filaEmpresa("piso") & " "
        End If
        If filaEmpresa("puerta") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & filaEmpresa("puerta") & " "
        End If
        If filaEmpresa("codigopostal") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & "- " & filaEmpresa("codigopostal") & " "
        End If
        If filaEmpresa("poblacion") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & filaEmpresa("poblacion") & " "
        End If
        If filaEmpresa("provincia") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & "(" & filaEmpresa("provincia") & ") "
        End If
        If filaEmpresa("pais") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & filaEmpresa("pais") & " "
        End If
        If filaEmpresa("telefono") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & "- Tefl.: " & filaEmpresa("telefono") & " "
        End If
        If filaEmpresa("telefono2") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & "- " & filaEmpresa("telefono2") & " "
        End If
        If filaEmpresa("fax") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & "- Fax: " & filaEmpresa("fax") & " "
        End If
        If filaEmpresa("email") <> "" Then
            direccionDeEmpresa = direccionDeEmpresa & "- Email: " & filaEmpresa("email") & " "
        End If

        ' A null or empty modeloAlbaran and "Por defecto" both build the same default report,
        ' including the tax breakdown from desgloseTotalAlbaran. "Personalizada 1" uses a
        ' different report and works out its own total.
        Dim modelo As String = ""
        If Not IsDBNull(filaEmpresa("modeloAlbaran")) Then
            modelo = filaEmpresa("modeloAlbaran")
        End If
        If modelo = "" Then
            'rptAlbaran es un informe de crystal report
            infDoc = New rptAlbaran
            infDoc.SetDataSource(tablaAlbaranPartidas)
            desgloseTotalAlbaran(filaAlbaran, infDoc)

            Try
                ' If formatting fails, for example on a null total, the parameter is set to 0 so
                ' the report still renders.
                infDoc.SetParameterValue("prmTotalAlbaran", FormatNumber(filaAlbaran("total"),,)) '(, Decimal Places, Use Parens, Group Digits, DecimalPlaces)- > Decimal places es el numero de digitos decimales que queremos que se visualizen
            Catch ex As Exception
                infDoc.SetParameterValue("prmTotalAlbaran", 0)
            End Try
        Else
            Select Case modelo
                Case "Por defecto"
                    'rptAlbaran es un informe de crystal report
                    infDoc = New rptAlbaran
                    infDoc.SetDataSource(tablaAlbaranPartidas)
                    desgloseTotalAlbaran(filaAlbaran, infDoc)

                    Try
                        infDoc.SetParameterValue("prmTotalAlbaran", FormatNumber(filaAlbaran("total"),,)) '(, Decimal Places, Use Parens, Group Digits, DecimalPlaces)- > Decimal places es el numero de digitos decimales que queremos que se visualizen
                    Catch ex As Exception
                        infDoc.SetParameterValue("prmTotalAlbaran", 0)
                    End Try
                Case "Personalizada 1"
                    'rptAlbaran1 es un informe de crystal report
                    infDoc = New rptAlbaran1
                    infDoc.SetDataSource(tablaAlbaranPartidas)
                    Dim sumaProductos As Double = 0
                    ' Lines of this albaran are grouped by VAT rate and withholding rate. The loop
                    ' adds up the per-group sums of total. For example, groups of 100 at 21% and
                    ' 50 at 10% give 150, which replaces the stored albaran total.
                    Dim filaSuma1 As DataTable = modConexionServer.consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idalbaran FROM ing_albaranespartidas  GROUP BY iva, retencion, idalbaran HAVING idalbaran=" & filaAlbaran("id") & " ORDER BY iva DESC", modConexionServer.bdEmpresaServer)
                    For i = 0 To filaSuma1.Rows.Count - 1
                        sumaProductos += filaSuma1(i)("SumaDetotal")
                    Next
                    infDoc.SetParameterValue("prmTotalAlbaran", FormatNumber(sumaProductos,,))
            End Select
        End If

        infDoc.SetParameterValue("img", modComunes.obtenerLogo(filaEmpresaParaActividad("id")))
        infDoc.SetParameterValue("prmNombreEmpresa", filaEmpresa("nombre") & " " & filaEmpresa("apellido1") & " " & filaEmpresa("apellido2")) 'Para las empresas empresa que no seran las actividades activas de la empresa comun sino las de la empresa de trabajo del programa
        infDoc.SetParameterValue("prmCifEmpresa", filaEmpresa("cif"))

        ' Padding is applied only when the configured digit count is larger than the current
        ' length. Number "42" with 5 digits goes through formatoNumeroDigitos, while "123456" with
        ' 5 digits is left as it is.
        Dim numDocumento As String = filaAlbaran("numero")
        If filaAlbaran("digitosNumAlbaran") > numDocumento.Length Then
            numDocumento = formatoNumeroDigitos(numDocumento, filaAlbaran("digitosNumAlbaran"))
        End If

        ' When the activity's series format ends in "_", the albaran's serie is put before the
        ' number. Otherwise, including an empty format, it is put after. For example, format
        ' "ALB_" gives serie then number, and format "ALB" gives number then serie.
        Dim serieDocumento As String = filaAlbaran("seriealbaran")
        If serieDocumento <> "" Then
            If serieDocumento.Substring(serieDocumento.Length - 1, 1) = "_" Then
                infDoc.SetParameterValue("prmNumero", filaAlbaran("serie") & numDocumento)
            Else
                infDoc.SetParameterValue("prmNumero", numDocumento & filaAlbaran("serie"))
            End If
        Else
            infDoc.SetParameterValue("prmNumero", numDocumento & filaAlbaran("serie"))
        End If

        infDoc.SetParameterValue("prmFecha", filaAlbaran("fecha"))

        Dim tipoDocumento = ""
        ' The obra text is shown only when present. For destino "mecanica" it is labelled as a
        ' vehicle and followed by the kilometres, and for any other destination it is labelled as
        ' a work.
        If Not IsDBNull(filaAlbaran("obra")) AndAlso filaAlbaran("obra") <> "" Then
            If filaAlbaran("destino") = "mecanica" Then
                tipoDocumento = "Vehiculo:  " & filaAlbaran("obra") & " / Kms: " & filaAlbaran("kms")
            Else
                tipoDocumento = "Obra:  " & filaAlbaran("obra")
            End If

        End If
        infDoc.SetParameterValue("prmObra", tipoDocumento)

        infDoc.SetParameterValue("prmNombreComercialCliente", filaClienteLocal("nombrecomercial"))

        ' Trim removes the spaces left over when the surnames are empty.
        infDoc.SetParameterValue("prmNombreCliente", (filaCliente("nombre") & " " & filaCliente("apellido1") & " " & filaCliente("apellido2")).ToString.Trim)
        ' The client address adds only the non-null, non-empty parts, each with its own separator.
        ' Via "C/", direccion "Luna", numero "5", piso "2" and puerta "B" give "C/ Luna, 5 - 2B".
        Dim direccionCliente = ""

        If Not IsDBNull(filaCliente("via")) AndAlso filaCliente("via") <> "" Then
            direccionCliente = filaCliente("via")
        End If

        If Not IsDBNull(filaCliente("direccion")) AndAlso filaCliente("direccion") <> "" Then
            direccionCliente = direccionCliente & " " & filaCliente("direccion")
        End If
        If Not IsDBNull(filaCliente("numero")) AndAlso filaCliente("numero") <> "" Then
            direccionCliente = direccionCliente & ", " & filaCliente("numero")
        End If

        If Not IsDBNull(filaCliente("escalera")) AndAlso filaCliente("escalera") <> "" Then
            direccionCliente = direccionCliente & " Esc:" & filaCliente("escalera")
        End If
        If Not IsDBNull(filaCliente("piso")) AndAlso filaCliente("piso") <> "" Then
            direccionCliente = direccionCliente & " - " & filaCliente("piso")
        End If
        If Not IsDBNull(filaCliente("puerta")) AndAlso filaCliente("puerta") <> "" Then
            direccionCliente = direccionCliente & filaCliente("puerta")
        End If

        infDoc.SetParameterValue("prmDireccionCliente", direccionCliente)

        Dim poblacionCliente = ""
        If Not IsDBNull(filaCliente("codigopostal")) AndAlso filaCliente("codigopostal") <> "" Then
            poblacionCliente = filaCliente("codigopostal")
        End If
        If Not IsDBNull(filaCliente("poblacion")) AndAlso filaCliente("poblacion") <> "" Then
            poblacionCliente = poblacionCliente & " " & filaCliente("poblacion")
        End If
        If Not IsDBNull(filaCliente("provincia")) AndAlso filaCliente("provincia") <> "" Then
            poblacionCliente = poblacionCliente & " (" & filaCliente("provincia") & ")"
        End If
        ' The country is left out when it is "ESPAÑA", so only foreign countries appear in the
        ' client's town line.
        If Not IsDBNull(filaCliente("pais")) AndAlso (filaCliente("pais") <> "" And filaCliente("pais") <> "ESPAÑA") Then
            poblacionCliente = poblacionCliente & " " & filaCliente("pais")
        End If

        infDoc.SetParameterValue("prmPoblacionCliente", poblacionCliente)
        infDoc.SetParameterValue("prmCifCliente", "CIF: " & filaCliente("cif"))

        ' An empty string is passed when there is no phone, so the parameter always receives a
        ' value.
        If Not IsDBNull(filaCliente("telefono")) AndAlso filaCliente("telefono") <> "" Then
            infDoc.SetParameterValue("prmTelefonoCliente", "Telf.: " & filaCliente("telefono"))
        Else
            infDoc.SetParameterValue("prmTelefonoCliente", "")
        End If

        ' The signature is stored as Base64 and decoded to an image. It is written as PNG to a
        ' fixed file name in the data folder, replacing the previous one, and the report receives
        ' that path. The image is disposed once saved, and an empty path is passed when there is
        ' no signature.
        If Not IsDBNull(filaAlbaran("firmaCliente")) Then
            Dim imgen As Image = Base64ToImage(filaAlbaran("firmaCliente"))
            Dim nombreFirma = modProcesos.CarpetaDatos & "\firmaCliente"
            imgen.Save(nombreFirma, ImageFormat.Png)
            imgen.Dispose()
            infDoc.SetParameterValue("imgFirma", nombreFirma)
        Else
            infDoc.SetParameterValue("imgFirma", "")
        End If


        Dim datosRegistro As String = ""
        ' The legend text comes from the company setting and becomes an empty string when that
        ' setting is null.
        Dim leyenda As String = If(IsDBNull(filaEmpresa("escificacionalbaran")), "", filaEmpresa("escificacionalbaran"))


        infDoc.SetParameterValue("prmRegistro", datosRegistro)
        infDoc.SetParameterValue("prmLeyenda", leyenda)
        infDoc.SetParameterValue("prmDireccionEmpresa", direccionDeEmpresa)

        ' The caller gets back the report object with its data source and all parameters already
        ' set.
        Return infDoc
    End Function
End Module
