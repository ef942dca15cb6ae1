' Builds and fills a printable proforma report object for one proforma id. It reads five sources:
' the active company, the proforma header joined with its activity's numbering settings, the
' proforma lines, the client, and the activity row. Company address, town, contact, registry and
' tax-id strings are composed once. They then feed whichever report layout the company's
' modelofactura selects, with the default layout as fallback. After that the same object receives
' the number, client data, up to four VAT groups with surcharge and retention, the total, the
' payment schedule or bank account, and the legend. It is returned untyped to the caller.
Partial Module modIngresos
    ''' <summary>
    ''' The return type is undeclared, so the function returns Object. Each single-row lookup below
    ''' reads Rows(0), so if any query returns no rows the function throws before a report is built.
    ''' </summary>
    Private Function documentoProformaExt(idProforma As Integer)

        'Datasets
        Dim dtsDocumento As DataTable
        Dim drwDatosEmpresa As DataRow
        Dim drwCabecera As DataRow
        Dim drwCliente As DataRow
        Dim drwEmpresaActividades As DataRow

        'Variables
        Dim docExt
        Dim direccionEmpresa As String = ""
        Dim direccionPoblacionEmpresa As String = ""
        Dim contactoEmpresa As String = ""
        Dim registroMercantilEmpresa As String = ""
        Dim cifEmpresa As String = ""
        Dim numero As String
        Dim serie As String
        Dim numPagos As Integer
        ' Untyped loop counter for the payment schedule below; it is compared directly with the
        ' header's numpagos value.
        Dim contPagos
        Dim vtoPago As Double
        Dim importePago As Double
        Dim direccionCliente As String
        Dim poblacionCliente As String
        Dim ruta As String
        Dim obra As String
        Dim menciones As String

        'Sentencias SQL
        Dim sentenciaDatosEmpresa As String
        Dim sentenciaCabecera As String
        Dim sentenciaCliente As String
        Dim sentenciaEmpresaActividades As String

        'Recuperamos los datos de la empresa
        sentenciaDatosEmpresa = "SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA
        ' The company row comes from the common database, keyed by the globally active company id.
        drwDatosEmpresa = consultar(sentenciaDatosEmpresa, bdComunServer).Rows(0)

        'Creamos la consulta en función del id del documento y la recuperamos
        sentenciaCabecera = "SELECT ing_proformas.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumproforma, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.serieproforma FROM ing_proformas JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_proformas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_proformas.id=" & idProforma
        ' The join pulls digitosNumproforma and serieproforma from the activity table in the
        ' common schema, named with the USUARIOSERVIDOR prefix. This lets the number formatting
        ' below work from the header row alone.
        drwCabecera = consultar(sentenciaCabecera, bdEmpresaServer).Rows(0)

        'Obtenemos las partidas del documento
        dtsDocumento = consultar("SELECT * FROM ing_proformapartidas WHERE idproforma=" & drwCabecera("id") & "  ORDER BY orden", bdEmpresaServer)

        'Creamos la consulta de clientes en función del id cliente del documento y la recuperamos
        sentenciaCliente = "SELECT * FROM ing_clientes WHERE id=" & drwCabecera("idcliente") & ""
        ' The client row is looked up through the header's idcliente.
        drwCliente = consultar(sentenciaCliente, bdEmpresaServer).Rows(0)

        'Creamos la consulta en función de las actividades de empresas tabla común y la recuperamos
        sentenciaEmpresaActividades = "SELECT * FROM empresa_actividades WHERE id= " & drwCabecera("idactividad") & ""
        ' This activity row is only used for its id, which selects the logo passed to every
        ' layout.
        drwEmpresaActividades = consultar(sentenciaEmpresaActividades, bdComunServer).Rows(0)

        'Configuramos los datos de la empresa
        If drwDatosEmpresa("via") <> "" Then direccionEmpresa = direccionEmpresa & drwDatosEmpresa("via")
        ' The Trim removes the leading space that would otherwise remain when via is empty.
        If drwDatosEmpresa("direccion") <> "" Then direccionEmpresa = (direccionEmpresa & " " & drwDatosEmpresa("direccion")).ToString.Trim
        If drwDatosEmpresa("numero") <> "" Then direccionEmpresa = direccionEmpresa & ", " & drwDatosEmpresa("numero")
        If drwDatosEmpresa("escalera") <> "" Then direccionEmpresa = direccionEmpresa & " " & drwDatosEmpresa("escalera")
        If drwDatosEmpresa("piso") <> "" Then direccionEmpresa = direccionEmpresa & " " & drwDatosEmpresa("piso")
        If drwDatosEmpresa("puerta") <> "" Then direccionEmpresa = direccionEmpresa & drwDatosEmpresa("puerta")

        ' Town line example: codigopostal "46001", poblacion "Valencia", provincia "Valencia"
        ' gives "46001 Valencia (Valencia)", and a non-empty pais is appended after a space.
        If drwDatosEmpresa("codigopostal") <> "" Then direccionPoblacionEmpresa = direccionPoblacionEmpresa & drwDatosEmpresa("codigopostal")
        If drwDatosEmpresa("poblacion") <> "" Then direccionPoblacionEmpresa = direccionPoblacionEmpresa & " " & drwDatosEmpresa("poblacion")
        If drwDatosEmpresa("provincia") <> "" Then direccionPoblacionEmpresa = direccionPoblacionEmpresa & " (" & drwDatosEmpresa("provincia") & ")"
        If drwDatosEmpresa("pais") <> "" Then direccionPoblacionEmpresa = direccionPoblacionEmpresa & " " & drwDatosEmpresa("pais")

        ' Contact parts are joined with "- " with no space before the dash. Example: telefono
        ' "111" and telefono2 "222" give "Tefl.: 111- 222".
        If drwDatosEmpresa("telefono") <> "" Then contactoEmpresa = contactoEmpresa & "Tefl.: " & drwDatosEmpresa("telefono")
        If drwDatosEmpresa("telefono2") <> "" Then contactoEmpresa = contactoEmpresa & "- " & drwDatosEmpresa("telefono2")
        If drwDatosEmpresa("fax") <> "" Then contactoEmpresa = contactoEmpresa & "- Fax: " & drwDatosEmpresa("fax")
        If drwDatosEmpresa("email") <> "" Then contactoEmpresa = contactoEmpresa & "- Email: " & drwDatosEmpresa("email")

        ' The registry line is built only when provinciaregistro is set. Otherwise every registry
        ' detail field is ignored and the string stays empty.
        If drwDatosEmpresa("provinciaregistro") <> "" Then
            registroMercantilEmpresa = registroMercantilEmpresa & drwDatosEmpresa("provinciaregistro")
            If drwDatosEmpresa("tomo") <> "" Then registroMercantilEmpresa = registroMercantilEmpresa & " - Tomo: " & drwDatosEmpresa("tomo")
            If drwDatosEmpresa("libro") <> "" Then registroMercantilEmpresa = registroMercantilEmpresa & " - Libro: " & drwDatosEmpresa("libro")
            If drwDatosEmpresa("seccion") <> "" Then registroMercantilEmpresa = registroMercantilEmpresa & " - Sección: " & drwDatosEmpresa("seccion")
            If drwDatosEmpresa("folio") <> "" Then registroMercantilEmpresa = registroMercantilEmpresa & " - Folio:  " & drwDatosEmpresa("folio")
            If drwDatosEmpresa("hoja") <> "" Then registroMercantilEmpresa = registroMercantilEmpresa & " - Hoja " & drwDatosEmpresa("hoja")
            If drwDatosEmpresa("inscripcion") <> "" Then registroMercantilEmpresa = registroMercantilEmpresa & " - Inscripción:  " & drwDatosEmpresa("inscripcion")

            Dim fechaRegistro As String = ""
            ' Only fecharegistro is null-checked here; its value is converted implicitly to text
            ' before the emptiness test.
            If Not IsDBNull(drwDatosEmpresa("fecharegistro")) Then fechaRegistro = drwDatosEmpresa("fecharegistro")
            If fechaRegistro <> "" Then registroMercantilEmpresa = registroMercantilEmpresa & " - con fecha:  " & fechaRegistro
        End If

        ' When reg_industrial is set, the tax id carries an industrial-registry suffix, whose
        ' label the "Personalizada 4" layout rewrites.
        cifEmpresa = drwDatosEmpresa("cif")
        If drwDatosEmpresa("reg_industrial") <> "" Then cifEmpresa = cifEmpresa & " / Nº Registro Industrial: " & drwDatosEmpresa("reg_industrial")

        'Selecionamos el report según modelo de factura de la empresa
        Dim modelofra As String = ""
        ' A null modelofactura leaves modelofra empty, which skips the Select.
        If Not IsDBNull(drwDatosEmpresa("modelofactura")) Then modelofra = drwDatosEmpresa("modelofactura")
        ' An empty or null modelofactura uses the default layout. A non-empty value that matches
        ' none of these Case labels also uses the default layout.
        If modelofra <> "" Then

            Select Case modelofra

                Case "Por defecto"
                    ' Default layout: the address, town and contact are merged into one parameter
                    ' separated by " - ".
                    docExt = New rptProformaExt 'Instanciamos el objeto reports
                    docExt.SetDataSource(dtsDocumento) 'Cargamos los datos en el dataset
                    docExt.SetParameterValue("img", obtenerLogo(drwEmpresaActividades("id")))
                    docExt.SetParameterValue("prmNombreEmpresa", drwDatosEmpresa("nombre") & " " & drwDatosEmpresa("apellido1") & " " & drwDatosEmpresa("apellido2"))
                    docExt.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    docExt.SetParameterValue("prmDireccionEmpresa", direccionEmpresa & " - " & direccionPoblacionEmpresa & " - " & contactoEmpresa)
                    docExt.SetParameterValue("prmRegistro", registroMercantilEmpresa)

                Case "Personalizada 1"
                    ' This layout uses its own report class and takes address, town and contact as
                    ' three separate parameters.
                    docExt = New rptProformaExt1
                    docExt.SetDataSource(dtsDocumento) 'Cargamos los datos en el dataset
                    docExt.SetParameterValue("img", obtenerLogo(drwEmpresaActividades("id")))
                    docExt.SetParameterValue("prmNombreEmpresa", drwDatosEmpresa("nombre") & " " & drwDatosEmpresa("apellido1") & " " & drwDatosEmpresa("apellido2"))
                    docExt.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    docExt.SetParameterValue("prmDireccionEmpresa", direccionEmpresa)
                    docExt.SetParameterValue("prmPoblacionEmpresa", direccionPoblacionEmpresa)
                    docExt.SetParameterValue("prmContactoEmpresa", contactoEmpresa)
                    docExt.SetParameterValue("prmRegistro", registroMercantilEmpresa)

                Case "Personalizada 2"
                    ' Uses the same report class as the default layout. It differs only in
                    ' prmRegistro, which becomes a combined name, tax-id and registry line.
                    docExt = New rptProformaExt
                    docExt.SetDataSource(dtsDocumento) 'Cargamos los datos en el dataset
                    docExt.SetParameterValue("img", obtenerLogo(drwEmpresaActividades("id")))
                    docExt.SetParameterValue("prmNombreEmpresa", drwDatosEmpresa("nombre") & " " & drwDatosEmpresa("apellido1") & " " & drwDatosEmpresa("apellido2"))
                    docExt.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    docExt.SetParameterValue("prmDireccionEmpresa", direccionEmpresa & " - " & direccionPoblacionEmpresa & " - " & contactoEmpresa)
                    ' The " | " separator is added only when there is registry text, so a company
                    ' without registry data gets "name - cif" with no trailing separator.
                    If registroMercantilEmpresa <> "" Then
                        registroMercantilEmpresa = " | " & registroMercantilEmpresa
                    End If
                    ' The name is trimmed here so that empty surnames leave no trailing spaces
                    ' before " - ".
                    docExt.SetParameterValue("prmRegistro", (drwDatosEmpresa("nombre") & " " & drwDatosEmpresa("apellido1") & " " & drwDatosEmpresa("apellido2")).ToString.Trim & " - " & cifEmpresa & registroMercantilEmpresa)

                Case "Personalizada 3"
                    ' Takes the same parameter set as "Personalizada 1" but uses a different
                    ' report class.
                    docExt = New rptProformaExt3
                    docExt.SetDataSource(dtsDocumento) 'Cargamos los datos en el dataset
                    docExt.SetParameterValue("img", obtenerLogo(drwEmpresaActividades("id")))
                    docExt.SetParameterValue("prmNombreEmpresa", drwDatosEmpresa("nombre") & " " & drwDatosEmpresa("apellido1") & " " & drwDatosEmpresa("apellido2"))
                    docExt.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    docExt.SetParameterValue("prmDireccionEmpresa", direccionEmpresa)
                    docExt.SetParameterValue("prmPoblacionEmpresa", direccionPoblacionEmpresa)
                    docExt.SetParameterValue("prmContactoEmpresa", contactoEmpresa)
                    docExt.SetParameterValue("prmRegistro", registroMercantilEmpresa)

                Case "Personalizada 4"
                    docExt = New rptProformaExt4
                    docExt.SetDataSource(dtsDocumento) 'Cargamos los datos en el dataset
                    docExt.SetParameterValue("img", obtenerLogo(drwEmpresaActividades("id")))
                    docExt.SetParameterValue("prmNombreEmpresa", drwDatosEmpresa("nombre") & " " & drwDatosEmpresa("apellido1") & " " & drwDatosEmpresa("apellido2"))
                    ' Only changes text when the reg_industrial suffix was appended above.
                    ' Example: "B1 / Nº Registro Industrial: X" becomes "B1 / RGSEAA: X".
                    cifEmpresa = cifEmpresa.Replace("Nº Registro Industrial", "RGSEAA")
                    docExt.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    docExt.SetParameterValue("prmDireccionEmpresa", direccionEmpresa)
                    docExt.SetParameterValue("prmPoblacionEmpresa", direccionPoblacionEmpresa)
                    ' In this layout the contact string goes to prmComunicacionEmpresa rather than
                    ' prmContactoEmpresa.
                    docExt.SetParameterValue("prmComunicacionEmpresa", contactoEmpresa)
                    docExt.SetParameterValue("prmRegistro", registroMercantilEmpresa)

            End Select

        End If
        ' Reached with docExt still Nothing when modelofra is empty or unmatched. These parameters
        ' duplicate the "Por defecto" case, so a change to one must be mirrored in the other.
        If docExt Is Nothing Then
            docExt = New rptProformaExt 'Instanciamos el objeto reports
            docExt.SetDataSource(dtsDocumento) 'Cargamos los datos en el dataset
            docExt.SetParameterValue("img", obtenerLogo(drwEmpresaActividades("id")))
            docExt.SetParameterValue("prmNombreEmpresa", drwDatosEmpresa("nombre") & " " & drwDatosEmpresa("apellido1") & " " & drwDatosEmpresa("apellido2"))
            docExt.SetParameterValue("prmCifEmpresa", cifEmpresa)
            docExt.SetParameterValue("prmDireccionEmpresa", direccionEmpresa & " - " & direccionPoblacionEmpresa & " - " & contactoEmpresa)
            docExt.SetParameterValue("prmRegistro", registroMercantilEmpresa)
        End If

        'NUMERO
        numero = drwCabecera("numero")
        ' The formatting helper is called only when the activity's configured digit count exceeds
        ' the stored number's length. Numbers already at or above that length are used unchanged.
        If drwCabecera("digitosNumproforma") > numero.Length Then
            numero = formatoNumeroDigitos(numero, drwCabecera("digitosNumproforma"))
        End If

        ' The activity's serieproforma decides where the header's own serie goes. If it ends in
        ' "_", the serie is a prefix; example: serie "P_" and number "00042" give "P_00042".
        ' Otherwise, or when serieproforma is empty, the serie follows the number.
        serie = drwCabecera("serieproforma")
        If serie <> "" Then
            ' Substring on the last character is safe here because the enclosing test guarantees
            ' serie is non-empty.
            If serie.Substring(serie.Length - 1, 1) = "_" Then
                docExt.SetParameterValue("prmNumero", drwCabecera("serie") & numero)
            Else
                docExt.SetParameterValue("prmNumero", numero & drwCabecera("serie"))
            End If
        Else
            docExt.SetParameterValue("prmNumero", numero & drwCabecera("serie"))
        End If

        ' The date is passed as stored, without formatting.
        docExt.SetParameterValue("prmFecha", drwCabecera("fecha"))

        'DATOS DEL CLIENTE
        docExt.SetParameterValue("prmNombreCliente", drwCliente("nombre") & " " & drwCliente("apellido1") & " " & drwCliente("apellido2"))
        direccionCliente = ""
        ' Client address separators differ from the company's. Example: via "C/", direccion "Sol",
        ' numero "3", escalera "B", piso "1", puerta "D" gives "C/ Sol, 3 Esc:B - 1D".
        If drwCliente("via") <> "" Then direccionCliente = drwCliente("via")
        If drwCliente("direccion") <> "" Then direccionCliente = direccionCliente & " " & drwCliente("direccion")
        If drwCliente("numero") <> "" Then direccionCliente = direccionCliente & ", " & drwCliente("numero")
        If drwCliente("escalera") <> "" Then direccionCliente = direccionCliente & " Esc:" & drwCliente("escalera")
        If drwCliente("piso") <> "" Then direccionCliente = direccionCliente & " - " & drwCliente("piso")
        If drwCliente("puerta") <> "" Then direccionCliente = direccionCliente & drwCliente("puerta")
        docExt.SetParameterValue("prmDireccionCliente", direccionCliente)

        poblacionCliente = ""
        If drwCliente("codigopostal") <> "" Then poblacionCliente = drwCliente("codigopostal")
        If drwCliente("poblacion") <> "" Then poblacionCliente = poblacionCliente & " " & drwCliente("poblacion")
        If drwCliente("provincia") <> "" Then poblacionCliente = poblacionCliente & " (" & drwCliente("provincia") & ")"
        ' The country is omitted when it is exactly "ESPAÑA", so only foreign clients show a
        ' country on the town line.
        If drwCliente("pais") <> "" And drwCliente("pais") <> "ESPAÑA" Then poblacionCliente = poblacionCliente & " " & drwCliente("pais")
        docExt.SetParameterValue("prmPoblacionCliente", poblacionCliente)

        ' The "CIF: " prefix is always written, even when the client's cif is empty.
        docExt.SetParameterValue("prmCifCliente", "CIF: " & drwCliente("cif"))

        ruta = ""
        If drwCliente("ruta") <> "" Then ruta = "Ruta: " & drwCliente("ruta")
        docExt.SetParameterValue("prmRuta", ruta)

        obra = ""
        ' AndAlso makes the DBNull test short-circuit before the string comparison, so a null obra
        ' leaves the parameter empty.
        If Not IsDBNull(drwCabecera("obra")) AndAlso drwCabecera("obra") <> "" Then obra = "Obra: " & drwCabecera("obra")
        docExt.SetParameterValue("prmObra", obra)

        menciones = ""
        ' The header's exencionIva text is printed as-is as the mention, or as empty when null.
        If Not IsDBNull(drwCabecera("exencionIva")) Then menciones = drwCabecera("exencionIva")
        docExt.SetParameterValue("prmMencion", menciones)

        Dim dtsBases As DataTable
        ' Groups every proforma line by iva and retencion, keeping only this proforma through
        ' HAVING, highest iva first. Example: lines of 100 and 200 at 21% and 50 at 10% give row 0
        ' (300, 21) and row 1 (50, 10). Only the first four groups reach the report.
        dtsBases = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idproforma FROM ing_proformapartidas  GROUP BY iva, retencion, idproforma HAVING idproforma=" & drwCabecera("id") & " ORDER BY iva DESC", bdEmpresaServer)

        'BLOQUE BASES: PARA CADA BLOQUE SACAMOS LOS 4 DATOS Y LO VOLCAMOS EN EL REPORTS

        Try
            ' Slot 1 reads group row 0. When that group does not exist or a value cannot be
            ' formatted, the access throws and the catch writes 0 so the report parameter is still
            ' set.
            docExt.SetParameterValue("prmBase1", FormatNumber(dtsBases(0).Item("SumaDetotal")))
        Catch ex As Exception
            docExt.SetParameterValue("prmBase1", 0)
        End Try

        Try
            docExt.SetParameterValue("prmTipoIva1", FormatNumber(dtsBases(0).Item("iva")))
        Catch ex As Exception
            docExt.SetParameterValue("prmTipoIva1", 0)
        End Try

        Try
            docExt.SetParameterValue("prmCuotaIva1", FormatNumber(dtsBases(0).Item("SumaDecuotaiva")))
        Catch ex As Exception
            docExt.SetParameterValue("prmCuotaIva1", 0)
        End Try

        ' A nonzero recargo flag asks recargoValor for the surcharge rate for this iva at the
        ' proforma date, and the quota is base × rate / 100. Example: base 300 at rate 5 gives 15.
        If drwCabecera("recargo") <> 0 Then
            Try
                Dim trP As Double = recargoValor(dtsBases(0).Item("iva"), formatoFechaDb(drwCabecera("fecha")), 0)
                docExt.SetParameterValue("prmTipoRe1", trP)
                docExt.SetParameterValue("prmCuotaRe1", FormatNumber((dtsBases(0).Item("SumaDetotal") * trP) / 100))
            Catch ex As Exception
                ' If the rate lookup or the group row fails, both surcharge parameters are
                ' blanked. The nested catch falls back to 0 when the parameter rejects a string.
                Try
                    docExt.SetParameterValue("prmTipoRe1", "")
                Catch ex2 As Exception
                    docExt.SetParameterValue("prmTipoRe1", 0)
                End Try
                Try
                    docExt.SetParameterValue("prmCuotaRe1", "")
                Catch ex2 As Exception
                    docExt.SetParameterValue("prmCuotaRe1", 0)
                End Try
            End Try
        Else
            ' Without surcharge, both surcharge parameters are still set (blank, or 0 if a string
            ' is rejected) because the report needs a value for every parameter.
            Try
                docExt.SetParameterValue("prmTipoRe1", "")
            Catch ex As Exception
                docExt.SetParameterValue("prmTipoRe1", 0)
            End Try
            Try
                docExt.SetParameterValue("prmCuotaRe1", "")
            Catch ex As Exception
                docExt.SetParameterValue("prmCuotaRe1", 0)
            End Try
        End If

        Try
            ' Retention rate and quota for slot 1 follow the same read-or-zero pattern as the base
            ' and VAT values.
            docExt.SetParameterValue("prmTipoRet1", FormatNumber(dtsBases(0).Item("retencion")))
        Catch ex As Exception
            docExt.SetParameterValue("prmTipoRet1", 0)
        End Try

        Try
            docExt.SetParameterValue("prmCuotaRet1", FormatNumber(dtsBases(0).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            docExt.SetParameterValue("prmCuotaRet1", 0)
        End Try

        Try
            ' Slot 2 repeats the slot 1 pattern on group row 1, so a proforma with a single VAT
            ' group shows zeros here.
            docExt.SetParameterValue("prmBase2", FormatNumber(dtsBases(1).Item("SumaDetotal")))
        Catch ex As Exception
            docExt.SetParameterValue("prmBase2", 0)
        End Try

        Try
            docExt.SetParameterValue("prmTipoIva2", FormatNumber(dtsBases(1).Item("iva")))
        Catch ex As Exception
            docExt.SetParameterValue("prmTipoIva2", 0)
        End Try

        Try
            docExt.SetParameterValue("prmCuotaIva2", FormatNumber(dtsBases(1).Item("SumaDecuotaiva")))
        Catch ex As Exception
            docExt.SetParameterValue("prmCuotaIva2", 0)
        End Try

        ' Slot 2 surcharge uses the same rate lookup and fallbacks as slot 1, applied to row 1's
        ' iva and base.
        If drwCabecera("recargo") <> 0 Then
            Try
                Dim trP As Double = recargoValor(dtsBases(1).Item("iva"), formatoFechaDb(drwCabecera("fecha")), 0)
                docExt.SetParameterValue("prmTipoRe2", trP)
                docExt.SetParameterValue("prmCuotaRe2", FormatNumber((dtsBases(1).Item("SumaDetotal") * trP) / 100))
            Catch ex As Exception
                Try
                    docExt.SetParameterValue("prmTipoRe2", "")
                Catch ex2 As Exception
                    docExt.SetParameterValue("prmTipoRe2", 0)
                End Try
                Try
                    docExt.SetParameterValue("prmCuotaRe2", "")
                Catch ex2 As Exception
                    docExt.SetParameterValue("prmCuotaRe2", 0)
                End Try
            End Try
        Else
            Try
                docExt.SetParameterValue("prmTipoRe2", "")
            Catch ex As Exception
                docExt.SetParameterValue("prmTipoRe2", 0)
            End Try
            Try
                docExt.SetParameterValue("prmCuotaRe2", "")
            Catch ex As Exception
                docExt.SetParameterValue("prmCuotaRe2", 0)
            End Try
        End If

        Try
            docExt.SetParameterValue("prmTipoRet2", FormatNumber(dtsBases(1).Item("retencion")))
        Catch ex As Exception
            docExt.SetParameterValue("prmTipoRet2", 0)
        End Try

        Try
            docExt.SetParameterValue("prmCuotaRet2", FormatNumber(dtsBases(1).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            docExt.SetParameterValue("prmCuotaRet2", 0)
        End Try

        Try
            ' Slot 3 repeats the pattern on group row 2.
            docExt.SetParameterValue("prmBase3", FormatNumber(dtsBases(2).Item("SumaDetotal")))
        Catch ex As Exception
            docExt.SetParameterValue("prmBase3", 0)
        End Try

        Try
            docExt.SetParameterValue("prmTipoIva3", FormatNumber(dtsBases(2).Item("iva")))
        Catch ex As Exception
            docExt.SetParameterValue("prmTipoIva3", 0)
        End Try

        Try
            docExt.SetParameterValue("prmCuotaIva3", FormatNumber(dtsBases(2).Item("SumaDecuotaiva")))
        Catch ex As Exception
            docExt.SetParameterValue("prmCuotaIva3", 0)
        End Try

        ' Slot 3 surcharge, computed from row 2.
        If drwCabecera("recargo") <> 0 Then
            Try
                Dim trP As Double = recargoValor(dtsBases(2).Item("iva"), formatoFechaDb(drwCabecera("fecha")), 0)
                docExt.SetParameterValue("prmTipoRe3", trP)
                docExt.SetParameterValue("prmCuotaRe3", FormatNumber((dtsBases(2).Item("SumaDetotal") * trP) / 100))
            Catch ex As Exception
                Try
                    docExt.SetParameterValue("prmTipoRe3", "")
                Catch ex2 As Exception
                    docExt.SetParameterValue("prmTipoRe3", 0)
                End Try
                Try
                    docExt.SetParameterValue("prmCuotaRe3", "")
                Catch ex2 As Exception
                    docExt.SetParameterValue("prmCuotaRe3", 0)
                End Try
            End Try
        Else
            Try
                docExt.SetParameterValue("prmTipoRe3", "")
            Catch ex As Exception
                docExt.SetParameterValue("prmTipoRe3", 0)
            End Try
            Try
                docExt.SetParameterValue("prmCuotaRe3", "")
            Catch ex As Exception
                docExt.SetParameterValue("prmCuotaRe3", 0)
            End Try
        End If

        Try
            docExt.SetParameterValue("prmTipoRet3", FormatNumber(dtsBases(2).Item("retencion")))
        Catch ex As Exception
            docExt.SetParameterValue("prmTipoRet3", 0)
        End Try

        Try
            docExt.SetParameterValue("prmCuotaRet3", FormatNumber(dtsBases(2).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            docExt.SetParameterValue("prmCuotaRet3", 0)
        End Try

        Try
            ' Slot 4 repeats the pattern on group row 3, the last group the report can show.
            docExt.SetParameterValue("prmBase4", FormatNumber(dtsBases(3).Item("SumaDetotal")))
        Catch ex As Exception
            docExt.SetParameterValue("prmBase4", 0)
        End Try

        Try
            docExt.SetParameterValue("prmTipoIva4", FormatNumber(dtsBases(3).Item("iva")))
        Catch ex As Exception
            docExt.SetParameterValue("prmTipoIva4", 0)
        End Try

        Try
            docExt.SetParameterValue("prmCuotaIva4", FormatNumber(dtsBases(3).Item("SumaDecuotaiva")))
        Catch ex As Exception
            docExt.SetParameterValue("prmCuotaIva4", 0)
        End Try

        ' Slot 4 surcharge, computed from row 3.
        If drwCabecera("recargo") <> 0 Then
            Try
                Dim trP As Double = recargoValor(dtsBases(3).Item("iva"), formatoFechaDb(drwCabecera("fecha")), 0)
                docExt.SetParameterValue("prmTipoRe4", trP)
                docExt.SetParameterValue("prmCuotaRe4", FormatNumber((dtsBases(3).Item("SumaDetotal") * trP) / 100))
            Catch ex As Exception
                Try
                    docExt.SetParameterValue("prmTipoRe4", "")
                Catch ex2 As Exception
                    docExt.SetParameterValue("prmTipoRe4", 0)
                End Try
                Try
                    docExt.SetParameterValue("prmCuotaRe4", "")
                Catch ex2 As Exception
                    docExt.SetParameterValue("prmCuotaRe4", 0)
                End Try
            End Try
        Else
            Try
                docExt.SetParameterValue("prmTipoRe4", "")
            Catch ex As Exception
                docExt.SetParameterValue("prmTipoRe4", 0)
            End Try
            Try
                docExt.SetParameterValue("prmCuotaRe4", "")
            Catch ex As Exception
                docExt.SetParameterValue("prmCuotaRe4", 0)
            End Try
        End If

        Try
            docExt.SetParameterValue("prmTipoRet4", FormatNumber(dtsBases(3).Item("retencion")))
        Catch ex As Exception
            docExt.SetParameterValue("prmTipoRet4", 0)
        End Try

        Try
            docExt.SetParameterValue("prmCuotaRet4", FormatNumber(dtsBases(3).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            docExt.SetParameterValue("prmCuotaRet4", 0)
        End Try

        Try
            ' The printed total comes from the header, not from the grouped lines.
            docExt.SetParameterValue("prmTotalfactura", FormatNumber(drwCabecera("total")))
        Catch ex As Exception
            docExt.SetParameterValue("prmTotalfactura", 0)
        End Try

        docExt.SetParameterValue("prmFormaPago", drwCabecera("formapago"))

        ' Outstanding amount; each non-final installment is subtracted so the last installment
        ' absorbs rounding. Example: total 100 in 3 payments gives 33.33, 33.33, then 100 − 33.33
        ' − 33.33 = 33.34.
        Dim importeDeuda As Double = drwCabecera("total")

        ' All four payment slots are blanked first, so slots the schedule does not reach print
        ' empty.
        docExt.SetParameterValue("prmPago1", "")
        docExt.SetParameterValue("prmPago2", "")
        docExt.SetParameterValue("prmPago3", "")
        docExt.SetParameterValue("prmPago4", "")

        ' For any form other than "GIRO BANCARIO", an installment schedule is printed. A numpagos
        ' of 0 runs no iterations and leaves all slots blank.
        If drwCabecera("formapago") <> "GIRO BANCARIO" Then
            For contPagos = 1 To Int(drwCabecera("numpagos"))
                ' Every installment except the last shows total / numpagos; the last shows the
                ' remaining importeDeuda. Each due date is the proforma date plus the pagoN days
                ' of that slot, parsed with Val.
                If contPagos <> drwCabecera("numpagos") Then
                    If contPagos = 1 Then
                        docExt.SetParameterValue("prmPago1", "Vto: " & DateAdd("d", Val(drwCabecera("pago1")), DateValue(drwCabecera("fecha"))) & "  Importe: " & FormatNumber(drwCabecera("total") / drwCabecera("numpagos")))
                    End If
                    If contPagos = 2 Then
                        docExt.SetParameterValue("prmPago2", "Vto: " & DateAdd("d", Val(drwCabecera("pago2")), DateValue(drwCabecera("fecha"))) & "  Importe: " & FormatNumber(drwCabecera("total") / drwCabecera("numpagos")))
                    End If
                    If contPagos = 3 Then
                        docExt.SetParameterValue("prmPago3", "Vto: " & DateAdd("d", Val(drwCabecera("pago3")), DateValue(drwCabecera("fecha"))) & "  Importe: " & FormatNumber(drwCabecera("total") / drwCabecera("numpagos")))
                    End If
                    If contPagos = 4 Then
                        docExt.SetParameterValue("prmPago4", "Vto: " & DateAdd("d", Val(drwCabecera("pago4")), DateValue(drwCabecera("fecha"))) & "  Importe: " & FormatNumber(drwCabecera("total") / drwCabecera("numpagos")))
                    End If
                    ' The subtracted amount is the formatted (rounded) text converted back to a
                    ' number, which matches the printed installments.
                    importeDeuda = importeDeuda - FormatNumber(drwCabecera("total") / drwCabecera("numpagos"))
                Else
                    If contPagos = 1 Then
                        docExt.SetParameterValue("prmPago1", "Vto: " & DateAdd("d", Val(drwCabecera("pago1")), DateValue(drwCabecera("fecha"))) & "  Importe:  " & FormatNumber(importeDeuda))
                    End If
                    If contPagos = 2 Then
                        docExt.SetParameterValue("prmPago2", "Vto: " & DateAdd("d", Val(drwCabecera("pago2")), DateValue(drwCabecera("fecha"))) & "  Importe: " & FormatNumber(importeDeuda))
                    End If
                    If contPagos = 3 Then
                        docExt.SetParameterValue("prmPago3", "Vto: " & DateAdd("d", Val(drwCabecera("pago3")), DateValue(drwCabecera("fecha"))) & "  Importe: " & FormatNumber(importeDeuda))
                    End If
                    If contPagos = 4 Then
                        docExt.SetParameterValue("prmPago4", "Vto: " & DateAdd("d", Val(drwCabecera("pago4")), DateValue(drwCabecera("fecha"))) & "  Importe: " & FormatNumber(importeDeuda))
                    End If
                End If
            Next

            'BLOQUE FORMA DE PAGO
            If drwCabecera("imprimircuentaempresa") = True Then
                Dim rowCuentasEmpresa As DataRow
                Dim iban As String
                Try
                    ' Reads the company's default account from the common database. Rows(0) throws
                    ' when none exists, which the catch turns into a message box while still
                    ' returning the report.
                    rowCuentasEmpresa = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & drwDatosEmpresa("id") & " AND pordefecto=true", bdComunServer).Rows(0)
                    ' Splits the account into six space-separated groups of four characters. Mid
                    ' returns empty for positions past the end, so shorter values only leave
                    ' trailing spaces.
                    iban = Mid(rowCuentasEmpresa("cuentabanco"), 1, 4) & " " & Mid(rowCuentasEmpresa("cuentabanco"), 5, 4) & " " & Mid(rowCuentasEmpresa("cuentabanco"), 9, 4) & " " & Mid(rowCuentasEmpresa("cuentabanco"), 13, 4) & " " & Mid(rowCuentasEmpresa("cuentabanco"), 17, 4) & " " & Mid(rowCuentasEmpresa("cuentabanco"), 21, 4)
                    ' This overwrites any second-installment text written by the loop above.
                    docExt.SetParameterValue("prmPago2", iban)
                Catch ex As Exception
                    MsgBox("No existe ningun codigo IBAN de empresa", MsgBoxStyle.Information, "Aviso")
                End Try
            End If

        Else
            ' For "GIRO BANCARIO" no schedule is printed; the client's IBAN, grouped in fours like
            ' the company account, goes into prmPago2.
            docExt.SetParameterValue("prmPago2", "Cuenta cliente: " & Mid(drwCliente("iban"), 1, 4) & " " & Mid(drwCliente("iban"), 5, 4) & " " & Mid(drwCliente("iban"), 9, 4) & " " & Mid(drwCliente("iban"), 13, 4) & " " & Mid(drwCliente("iban"), 17, 4) & " " & Mid(drwCliente("iban"), 21, 4))
        End If

        Dim leyenda As String = ""
        ' A null legend field prints as an empty legend.
        If Not IsDBNull(drwDatosEmpresa("escificacionfactura")) Then leyenda = drwDatosEmpresa("escificacionfactura")
        docExt.SetParameterValue("prmLeyenda", leyenda)

        ' The caller receives the filled report object untyped and decides how to show or print
        ' it.
        Return docExt

    End Function

End Module
