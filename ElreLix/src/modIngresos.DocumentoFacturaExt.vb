' Builds the printable report object for one sales invoice, given its id. It reads the invoice
' together with its activity's numbering settings, then reads the invoice lines, the client, the
' activity and the per-rate tax totals. It turns the shared company row RWEMPRESA and the client
' row into address, contact and registry strings. Up to four tax groups give the breakdown figures
' and a total that goes into a Verifactu QR image; the QR is only attached to the report variants
' chosen when the company has fechaVerifactu set. The company's modeloFactura picks the report
' class and the header parameters it receives, then common invoice, client, tax and payment
' parameters are set and the object is returned.
Partial Module modIngresos

    ''' <summary>
    ''' Returns the filled report as a late-bound Object, so every branch can call SetDataSource and
    ''' SetParameterValue without a shared type. Each report class must declare every parameter set
    ''' on it below. The invoice, its client and its activity must exist, because their queries read
    ''' Rows(0) with no empty check.
    ''' </summary>
    Private Function documentoFacturaExt(ByVal idfactura As Integer)
        Dim rwFactura As DataRow
        ' Joins across databases: the common schema name is USUARIOSERVIDOR followed by
        ' _god_comun, so digitosNumFactura and seriefactura come from the invoice's activity in
        ' the shared database.
        rwFactura = consultar("SELECT ing_facturas.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumFactura, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriefactura FROM ing_facturas JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_facturas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_facturas.id=" & idfactura & "", bdEmpresaServer).Rows(0)
        ' The lines, sorted by their orden column, feed the report body as its data source.
        Dim tbPartidas As DataTable = consultar("SELECT * FROM ing_facturaspartidas WHERE idfactura=" & rwFactura("id") & "  ORDER BY orden", bdEmpresaServer)
        Dim rwCliente As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & rwFactura("idcliente") & "", bdEmpresaServer).Rows(0)
        ' Only this row's id is used later, to fetch the logo.
        Dim rwActividad As DataRow = consultar("SELECT * FROM empresa_actividades WHERE id= " & rwFactura("idactividad") & "", bdComunServer).Rows(0)
        ' Groups the lines by VAT rate and retention rate, filters to this invoice in HAVING, and
        ' sorts by VAT rate descending, so group 1 carries the highest rate. Lines with the same
        ' VAT but different retention form separate groups.
        Dim tbBases As DataTable = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idfactura FROM ing_facturaspartidas  GROUP BY iva, retencion, idfactura HAVING idfactura=" & rwFactura("id") & " ORDER BY iva DESC", bdEmpresaServer)

        Dim verifactu As Boolean = False
        ' A non-null fechaVerifactu on the company switches every model to its Verifactu report
        ' variant, and only those variants receive the QR parameter.
        If Not IsDBNull(RWEMPRESA("fechaVerifactu")) Then
            verifactu = True
        End If

        ' Example: via C/, direccion Mayor, numero 5, piso 2, puerta A gives C/ Mayor, 5 2A.
        ' Puerta is appended with no separator, and only the direccion step trims, which drops the
        ' leading space when via is empty.
        Dim domicilioCompleto As String = ""
        ' Company fields are compared with the empty string directly, unlike the client fields
        ' below, which are checked for DBNull first.
        If RWEMPRESA("via") <> "" Then
            domicilioCompleto = domicilioCompleto & RWEMPRESA("via")
        End If
        If RWEMPRESA("direccion") <> "" Then
            domicilioCompleto = (domicilioCompleto & " " & RWEMPRESA("direccion")).ToString.Trim
        End If
        If RWEMPRESA("numero") <> "" Then
            domicilioCompleto = domicilioCompleto & ", " & RWEMPRESA("numero")
        End If
        If RWEMPRESA("escalera") <> "" Then
            domicilioCompleto = domicilioCompleto & " " & RWEMPRESA("escalera")
        End If
        If RWEMPRESA("piso") <> "" Then
            domicilioCompleto = domicilioCompleto & " " & RWEMPRESA("piso")
        End If
        If RWEMPRESA("puerta") <> "" Then
            domicilioCompleto = domicilioCompleto & RWEMPRESA("puerta")
        End If

        ' Example: postcode 28001, town Madrid, province Madrid, country España gives 28001 Madrid
        ' (Madrid) España. Unlike the client line, the company's country is added whenever it is
        ' present.
        Dim domicilioPoblacion As String = ""
        If RWEMPRESA("codigopostal") <> "" Then
            domicilioPoblacion = domicilioPoblacion & RWEMPRESA("codigopostal")
        End If
        If RWEMPRESA("poblacion") <> "" Then
            domicilioPoblacion = domicilioPoblacion & " " & RWEMPRESA("poblacion")
        End If
        If RWEMPRESA("provincia") <> "" Then
            domicilioPoblacion = domicilioPoblacion & " (" & RWEMPRESA("provincia") & ")"
        End If
        If RWEMPRESA("pais") <> "" Then
            domicilioPoblacion = domicilioPoblacion & " " & RWEMPRESA("pais")
        End If

        ' Phones, fax and email are chained with a "- " prefix on each item after telefono, and
        ' the Tefl.: label is only written together with telefono.
        Dim domicilioContacto As String = ""
        If RWEMPRESA("telefono") <> "" Then
            domicilioContacto = domicilioContacto & "Tefl.: " & RWEMPRESA("telefono")
        End If
        If RWEMPRESA("telefono2") <> "" Then
            domicilioContacto = domicilioContacto & "- " & RWEMPRESA("telefono2")
        End If
        If RWEMPRESA("fax") <> "" Then
            domicilioContacto = domicilioContacto & "- Fax: " & RWEMPRESA("fax")
        End If
        If RWEMPRESA("email") <> "" Then
            domicilioContacto = domicilioContacto & "- Email: " & RWEMPRESA("email")
        End If

        Dim registroEmpresa As String = ""
        ' The whole registry line depends on provinciaregistro: without it, tomo, libro and the
        ' other entries are ignored even when filled.
        If RWEMPRESA("provinciaregistro") <> "" Then
            registroEmpresa = registroEmpresa & RWEMPRESA("provinciaregistro")

            If RWEMPRESA("tomo") <> "" Then
                registroEmpresa = registroEmpresa & " - Tomo: " & RWEMPRESA("tomo")
            End If

            If RWEMPRESA("libro") <> "" Then
                registroEmpresa = registroEmpresa & " - Libro: " & RWEMPRESA("libro")
            End If
            If RWEMPRESA("seccion") <> "" Then
                registroEmpresa = registroEmpresa & " - Sección: " & RWEMPRESA("seccion")
            End If
            If RWEMPRESA("folio") <> "" Then
                registroEmpresa = registroEmpresa & " - Folio:  " & RWEMPRESA("folio")
            End If
            If RWEMPRESA("hoja") <> "" Then
                registroEmpresa = registroEmpresa & " - Hoja " & RWEMPRESA("hoja")
            End If
            If RWEMPRESA("inscripcion") <> "" Then
                registroEmpresa = registroEmpresa & " - Inscripción:  " & RWEMPRESA("inscripcion")
            End If

            Dim fechaRegistro As String = ""
            ' fecharegistro is turned into text by its default string conversion, so its format
            ' follows the column type and the current culture.
            If Not IsDBNull(RWEMPRESA("fecharegistro")) Then
                fechaRegistro = RWEMPRESA("fecharegistro")
            End If
            If fechaRegistro <> "" Then
                registroEmpresa = registroEmpresa & " - con fecha:  " & fechaRegistro
            End If
        End If

        Dim cifEmpresa As String = RWEMPRESA("cif")
        ' Personalizada 4 later renames this label to RGSEAA by text replacement, so the label
        ' text here and there must match.
        If RWEMPRESA("reg_industrial") <> "" Then
            cifEmpresa = cifEmpresa & " / Nº Registro Industrial: " & RWEMPRESA("reg_industrial")
        End If

        ' digitosNumFactura and seriefactura come from the activity joined in the first query,
        ' while serie is the invoice's own column.
        Dim numero As String = rwFactura("numero")
        Dim serieFactura As String = rwFactura("seriefactura")
        ' Padding is only requested when the configured width exceeds the current length, for
        ' example width 5 and number 42 of length 2. A number that is already as long or longer is
        ' left unchanged.
        If rwFactura("digitosNumFactura") > numero.Length Then
            numero = formatoNumeroDigitos(numero, rwFactura("digitosNumFactura"))
        End If
        If serieFactura <> "" Then
            ' A trailing underscore in the activity's seriefactura puts the invoice serie before
            ' the number; otherwise the serie goes after it, as it also does when seriefactura is
            ' empty. The outer check keeps Substring from running on an empty string, where Length
            ' - 1 would be -1.
            If serieFactura.Substring(serieFactura.Length - 1, 1) = "_" Then
                numero = rwFactura("serie") & numero
            Else
                numero = numero & rwFactura("serie")
            End If
        Else
            numero = numero & rwFactura("serie")
        End If

        ' Taken as the row's string form. The QR URL receives it with slashes replaced by hyphens,
        ' and the payment dates parse it again with DateValue.
        Dim fecha As String = rwFactura("fecha")

        ' Empty surnames leave inner double spaces, because Trim only removes the outer ones.
        Dim cliente As String = (rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")).ToString.Trim

        Dim domicilioClientePoblacion As String = ""
        ' Each client part is checked for DBNull before the empty check, so null columns are
        ' simply skipped.
        If (Not IsDBNull(rwCliente("codigopostal"))) Then
            If (rwCliente("codigopostal") <> "") Then
                domicilioClientePoblacion = rwCliente("codigopostal")
            End If
        End If
        If (Not IsDBNull(rwCliente("poblacion"))) Then
            If (rwCliente("poblacion") <> "") Then
                domicilioClientePoblacion = domicilioClientePoblacion & " " & rwCliente("poblacion")
            End If
        End If
        If (Not IsDBNull(rwCliente("provincia"))) Then
            If (rwCliente("provincia") <> "") Then
                domicilioClientePoblacion = domicilioClientePoblacion & " (" & rwCliente("provincia") & ")"
            End If
        End If
        If (Not IsDBNull(rwCliente("pais"))) Then
            ' The country is left out only when it is exactly ESPAÑA in upper case; any other
            ' spelling is printed.
            If ((rwCliente("pais") <> "") And (rwCliente("pais") <> "ESPAÑA")) Then
                domicilioClientePoblacion = domicilioClientePoblacion & " " & rwCliente("pais")
            End If
        End If

        Dim domicilioClienteCompleto As String = ""
        ' The client street uses Esc: before the stairway and " - " before the floor, unlike the
        ' company format above. When via is empty the result keeps a leading space, since nothing
        ' here is trimmed.
        If (Not IsDBNull(rwCliente("via"))) Then
            If (rwCliente("via") <> "") Then
                domicilioClienteCompleto = rwCliente("via")
            End If
        End If
        If (Not IsDBNull(rwCliente("direccion"))) Then
            If (rwCliente("direccion") <> "") Then
                domicilioClienteCompleto = domicilioClienteCompleto & " " & rwCliente("direccion")
            End If
        End If
        If (Not IsDBNull(rwCliente("numero"))) Then
            If (rwCliente("numero") <> "") Then
                domicilioClienteCompleto = domicilioClienteCompleto & ", " & rwCliente("numero")
            End If
        End If
        If (Not IsDBNull(rwCliente("escalera"))) Then
            If (rwCliente("escalera") <> "") Then
                domicilioClienteCompleto = domicilioClienteCompleto & " Esc:" & rwCliente("escalera")
            End If
        End If
        If (Not IsDBNull(rwCliente("piso"))) Then
            If (rwCliente("piso") <> "") Then
                domicilioClienteCompleto = domicilioClienteCompleto & " - " & rwCliente("piso")
            End If
        End If
        If (Not IsDBNull(rwCliente("puerta"))) Then
            If (rwCliente("puerta") <> "") Then
                domicilioClienteCompleto = domicilioClienteCompleto & rwCliente("puerta")
            End If
        End If

        ' Controls whether the surcharge columns get values; when it is False, friva and bfiva
        ' stay zero in every slot.
        Dim recargoBoolean As Boolean = rwFactura("recargo")

        ' Four fixed slots, one per tax group row. Slots with no matching row keep the Decimal
        ' default of zero and are still sent to the report.
        Dim base1 As Decimal
        Dim fiva1 As Decimal
        Dim civa1 As Decimal
        Dim friva1 As Decimal
        Dim bfiva1 As Decimal
        Dim tretencion1 As Decimal
        Dim cretencion1 As Decimal

        Dim base2 As Decimal
        Dim fiva2 As Decimal
        Dim civa2 As Decimal
        Dim friva2 As Decimal
        Dim bfiva2 As Decimal
        Dim tretencion2 As Decimal
        Dim cretencion2 As Decimal

        Dim base3 As Decimal
        Dim fiva3 As Decimal
        Dim civa3 As Decimal
        Dim friva3 As Decimal
        Dim bfiva3 As Decimal
        Dim tretencion3 As Decimal
        Dim cretencion3 As Decimal

        Dim base4 As Decimal
        Dim fiva4 As Decimal
        Dim civa4 As Decimal
        Dim friva4 As Decimal
        Dim bfiva4 As Decimal
        Dim tretencion4 As Decimal
        Dim cretencion4 As Decimal

        ' Sum of the shown groups, recomputed from the line totals and rates rather than read from
        ' the invoice's stored total, which the payment schedule uses instead.
        Dim totalfact As Double

        ' Worked example: base 100, VAT 21, retention 15 and no surcharge give civa 21 and
        ' cretencion 15, and add 100 + 21 + 0 - 15 = 106 to totalfact. Each slot repeats this with
        ' its own row index, and rows past the fourth are not read.
        If tbBases.Rows.Count > 0 Then
            base1 = tbBases(0)("SumaDetotal")
            fiva1 = tbBases(0)("iva")
            civa1 = (Decimal.Multiply(base1, fiva1)) / 100
            If recargoBoolean = True Then
                ' The surcharge rate is looked up by recargoValor from this VAT rate and the
                ' invoice date in database format; bfiva is then the base times that rate over
                ' 100.
                friva1 = recargoValor(fiva1, formatoFechaDb(rwFactura("fecha")), 0)
                bfiva1 = (Decimal.Multiply(base1, friva1)) / 100
            End If
            tretencion1 = tbBases(0)("retencion")
            cretencion1 = (Decimal.Multiply(base1, tretencion1)) / 100
            ' Retention is subtracted and the surcharge added, and the Decimal result is converted
            ' to Double before it is accumulated.
            totalfact = totalfact + Convert.ToDouble((base1 + civa1 + bfiva1) - cretencion1)
        End If
        If tbBases.Rows.Count > 1 Then
            base2 = tbBases(1)("SumaDetotal")
            fiva2 = tbBases(1)("iva")
            civa2 = (Decimal.Multiply(base2, fiva2)) / 100
            If recargoBoolean = True Then
                friva2 = recargoValor(fiva2, formatoFechaDb(rwFactura("fecha")), 0)
                bfiva2 = (Decimal.Multiply(base2, friva2)) / 100
            End If
            tretencion2 = tbBases(1)("retencion")
            cretencion2 = (Decimal.Multiply(base2, tretencion2)) / 100
            totalfact = totalfact + Convert.ToDouble((base2 + civa2 + bfiva2) - cretencion2)
        End If
        If tbBases.Rows.Count > 2 Then
            base3 = tbBases(2)("SumaDetotal")
            fiva3 = tbBases(2)("iva")
            civa3 = (Decimal.Multiply(base3, fiva3)) / 100
            If recargoBoolean = True Then
                friva3 = recargoValor(fiva3, formatoFechaDb(rwFactura("fecha")), 0)
                bfiva3 = (Decimal.Multiply(base3, friva3)) / 100
            End If
            tretencion3 = tbBases(2)("retencion")
            cretencion3 = (Decimal.Multiply(base3, tretencion3)) / 100
            totalfact = totalfact + Convert.ToDouble((base3 + civa3 + bfiva3) - cretencion3)
        End If
        If tbBases.Rows.Count > 3 Then
            base4 = tbBases(3)("SumaDetotal")
            fiva4 = tbBases(3)("iva")
            civa4 = (Decimal.Multiply(base4, fiva4)) / 100
            If recargoBoolean = True Then
                friva4 = recargoValor(fiva4, formatoFechaDb(rwFactura("fecha")), 0)
                bfiva4 = (Decimal.Multiply(base4, friva4)) / 100
            End If
            tretencion4 = tbBases(3)("retencion")
            cretencion4 = (Decimal.Multiply(base4, tretencion4)) / 100
            totalfact = totalfact + Convert.ToDouble((base4 + civa4 + bfiva4) - cretencion4)
        End If

        ' The QR amount is totalfact formatted by formatoDecimalDb, and the number already carries
        ' its padding and serie, so changing either step above changes the QR content. The QR is
        ' built even when the chosen report does not take it.
        Dim QRVERIFACTU = GuardarQR(urlVerifactu(RWEMPRESA("cif"), numero, fecha.Replace("/", "-"), formatoDecimalDb(totalfact)))

        Dim nombModeloFactura As String = ""

        If Not IsDBNull(RWEMPRESA("modeloFactura")) Then
            nombModeloFactura = RWEMPRESA("modeloFactura")
        End If

        Dim rptFEExt As Object

        ' An empty or null modeloFactura, or any name not listed here, falls to Case Else.
        Select Case nombModeloFactura
            Case "Personalizada 1"
                If verifactu Then
                    rptFEExt = New rptFacturaExt1Verifactu
                    rptFEExt.SetDataSource(tbPartidas)
                    rptFEExt.SetParameterValue("prmQr", QRVERIFACTU)
                Else
                    rptFEExt = New rptFacturaExt1
                    rptFEExt.SetDataSource(tbPartidas)
                End If
                ' The logo is looked up by the activity id read at the start.
                rptFEExt.SetParameterValue("img", obtenerLogo(rwActividad("id")))
                rptFEExt.SetParameterValue("prmNombreEmpresa", RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2"))
                rptFEExt.SetParameterValue("prmCifEmpresa", cifEmpresa)
                rptFEExt.SetParameterValue("prmDireccionEmpresa", domicilioCompleto)
                rptFEExt.SetParameterValue("prmPoblacionEmpresa", domicilioPoblacion)
                rptFEExt.SetParameterValue("prmContactoEmpresa", domicilioContacto)
                rptFEExt.SetParameterValue("prmRegistro", registroEmpresa)

            Case "Personalizada 2"
                If verifactu Then
                    rptFEExt = New rptFacturaExt2Verifactu
                    rptFEExt.SetDataSource(tbPartidas)
                    rptFEExt.SetParameterValue("prmQr", QRVERIFACTU)
                Else
                    rptFEExt = New rptFacturaExt2
                    rptFEExt.SetDataSource(tbPartidas)
                End If


                ' This model receives blank name, CIF and address parameters and gets no logo,
                ' population or contact parameters; the company identity is packed into
                ' prmRegistro instead.
                rptFEExt.SetParameterValue("prmNombreEmpresa", "")
                rptFEExt.SetParameterValue("prmCifEmpresa", "")
                rptFEExt.SetParameterValue("prmDireccionEmpresa", "")

                If registroEmpresa <> "" Then
                    registroEmpresa = " | " & registroEmpresa
                End If

                ' Example: name N, cif C and registry R give N - C | R. With no registry, the |
                ' part is omitted.
                rptFEExt.SetParameterValue("prmRegistro", (RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2")).ToString.Trim & " - " & cifEmpresa & registroEmpresa)
            Case "Personalizada 3"
                ' Companies whose active id is 9 or 46 get the Rojo variant of this model, and all
                ' others get the standard one. The shared parameters after this Select apply to
                ' both.
                Select Case IDEMPRESAACTIVA
                    Case 9, 46
                        If verifactu Then
                            rptFEExt = New rptFacturaExt3RojoVerifactu
                            rptFEExt.SetDataSource(tbPartidas)
                            rptFEExt.SetParameterValue("prmQr", QRVERIFACTU)
                        Else
                            rptFEExt = New rptFacturaExt3Rojo
                            rptFEExt.SetDataSource(tbPartidas)
                        End If
                    Case Else
                        If verifactu Then
                            rptFEExt = New rptFacturaExt3Verifactu
                            rptFEExt.SetDataSource(tbPartidas)
                            rptFEExt.SetParameterValue("prmQr", QRVERIFACTU)
                        Else
                            rptFEExt = New rptFacturaExt3
                            rptFEExt.SetDataSource(tbPartidas)
                        End If

                End Select
                rptFEExt.SetParameterValue("img", obtenerLogo(rwActividad("id")))
                rptFEExt.SetParameterValue("prmNombreEmpresa", RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2"))
                rptFEExt.SetParameterValue("prmCifEmpresa", cifEmpresa)
                rptFEExt.SetParameterValue("prmDireccionEmpresa", domicilioCompleto)
                rptFEExt.SetParameterValue("prmPoblacionEmpresa", domicilioPoblacion)
                rptFEExt.SetParameterValue("prmContactoEmpresa", domicilioContacto)
                rptFEExt.SetParameterValue("prmRegistro", registroEmpresa)

            Case "Personalizada 4"
                If verifactu Then
                    rptFEExt = New rptFacturaExt4Verifactu
                    rptFEExt.SetDataSource(tbPartidas)
                    rptFEExt.SetParameterValue("prmQr", QRVERIFACTU)
                Else
                    rptFEExt = New rptFacturaExt4
                    rptFEExt.SetDataSource(tbPartidas)
                End If


                rptFEExt.SetParameterValue("img", obtenerLogo(rwActividad("id")))
                rptFEExt.SetParameterValue("prmNombreEmpresa", RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2"))

                ' Only changes the label that is added when reg_industrial is filled.
                cifEmpresa = cifEmpresa.Replace("Nº Registro Industrial", "RGSEAA")
                rptFEExt.SetParameterValue("prmCifEmpresa", cifEmpresa)

                rptFEExt.SetParameterValue("prmDireccionEmpresa", domicilioCompleto)
                rptFEExt.SetParameterValue("prmPoblacionEmpresa", domicilioPoblacion)
                ' This model names its contact parameter prmComunicacionEmpresa instead of
                ' prmContactoEmpresa.
                rptFEExt.SetParameterValue("prmComunicacionEmpresa", domicilioContacto)
                rptFEExt.SetParameterValue("prmRegistro", registroEmpresa)

            Case Else
                If verifactu Then
                    rptFEExt = New rptFacturaExtVerifactu
                    rptFEExt.SetDataSource(tbPartidas)
                    rptFEExt.SetParameterValue("prmQr", QRVERIFACTU)
                Else
                    rptFEExt = New rptFacturaExt
                    rptFEExt.SetDataSource(tbPartidas)
                End If


                rptFEExt.SetParameterValue("img", obtenerLogo(rwActividad("id")))
                rptFEExt.SetParameterValue("prmNombreEmpresa", RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2"))
                rptFEExt.SetParameterValue("prmCifEmpresa", cifEmpresa)
                ' The default model has a single address parameter, so street, town and contact
                ' are joined with hyphens even when some parts are empty.
                rptFEExt.SetParameterValue("prmDireccionEmpresa", domicilioCompleto & " - " & domicilioPoblacion & " - " & domicilioContacto)
                rptFEExt.SetParameterValue("prmRegistro", registroEmpresa)
        End Select

        ' From here on, every model receives the same invoice, client, tax and payment parameters.
        rptFEExt.SetParameterValue("prmNumero", numero)
        rptFEExt.SetParameterValue("prmFecha", fecha)
        '--DATOS DEL CLIENTE
        rptFEExt.SetParameterValue("prmNombreCliente", cliente)
        rptFEExt.SetParameterValue("prmDireccionCliente", domicilioClienteCompleto)
        rptFEExt.SetParameterValue("prmPoblacionCliente", domicilioClientePoblacion)
        ' The CIF label is prefixed even when the client's cif is empty.
        rptFEExt.SetParameterValue("prmCifCliente", "CIF: " & rwCliente("cif"))
        Dim ruta As String = ""
        ' ruta is compared without a DBNull check, unlike obra and exencionIva below.
        If (rwCliente("ruta")) <> "" Then
            ruta = "Ruta: " & rwCliente("ruta")
        End If
        rptFEExt.SetParameterValue("prmRuta", ruta)
        Dim obra As String = ""
        If (Not IsDBNull(rwFactura("obra"))) Then
            If (rwFactura("obra") <> "") Then
                obra = "Obra: " & rwFactura("obra")
            End If
        End If
        rptFEExt.SetParameterValue("prmObra", obra)
        Dim mencion As String = ""
        If (Not IsDBNull(rwFactura("exencionIva"))) Then
            ' The exemption text is printed as stored, with no label.
            mencion = rwFactura("exencionIva")
        End If
        rptFEExt.SetParameterValue("prmMencion", mencion)
        '--FIN DATOS CLIENTE
        '--DESGLOSE DE LA FACTURAS
        rptFEExt.SetParameterValue("prmBase1", FormatNumber(base1))
        ' Rates and amounts go through FormatNumber, so they reach the report as text formatted
        ' with the current culture and its default decimals.
        rptFEExt.SetParameterValue("prmTipoIva1", FormatNumber(fiva1))
        rptFEExt.SetParameterValue("prmCuotaIva1", FormatNumber(civa1))
        rptFEExt.SetParameterValue("prmTipoRe1", FormatNumber(friva1))
        rptFEExt.SetParameterValue("prmCuotaRe1", FormatNumber(bfiva1))
        rptFEExt.SetParameterValue("prmTipoRet1", FormatNumber(tretencion1))
        rptFEExt.SetParameterValue("prmCuotaRet1", FormatNumber(cretencion1))

        rptFEExt.SetParameterValue("prmBase2", FormatNumber(base2))
        rptFEExt.SetParameterValue("prmTipoIva2", FormatNumber(fiva2))
        rptFEExt.SetParameterValue("prmCuotaIva2", FormatNumber(civa2))
        rptFEExt.SetParameterValue("prmTipoRe2", FormatNumber(friva2))
        rptFEExt.SetParameterValue("prmCuotaRe2", FormatNumber(bfiva2))
        rptFEExt.SetParameterValue("prmTipoRet2", FormatNumber(tretencion2))
        rptFEExt.SetParameterValue("prmCuotaRet2", FormatNumber(cretencion2))

        rptFEExt.SetParameterValue("prmBase3", FormatNumber(base3))
        rptFEExt.SetParameterValue("prmTipoIva3", FormatNumber(fiva3))
        rptFEExt.SetParameterValue("prmCuotaIva3", FormatNumber(civa3))
        rptFEExt.SetParameterValue("prmTipoRe3", FormatNumber(friva3))
        rptFEExt.SetParameterValue("prmCuotaRe3", FormatNumber(bfiva3))
        rptFEExt.SetParameterValue("prmTipoRet3", FormatNumber(tretencion3))
        rptFEExt.SetParameterValue("prmCuotaRet3", FormatNumber(cretencion3))

        rptFEExt.SetParameterValue("prmBase4", FormatNumber(base4))
        rptFEExt.SetParameterValue("prmTipoIva4", FormatNumber(fiva4))
        rptFEExt.SetParameterValue("prmCuotaIva4", FormatNumber(civa4))
        rptFEExt.SetParameterValue("prmTipoRe4", FormatNumber(friva4))
        rptFEExt.SetParameterValue("prmCuotaRe4", FormatNumber(bfiva4))
        rptFEExt.SetParameterValue("prmTipoRet4", FormatNumber(tretencion4))
        rptFEExt.SetParameterValue("prmCuotaRet4", FormatNumber(cretencion4))


        ' The printed total is the recomputed totalfact, the same figure used for the QR.
        rptFEExt.SetParameterValue("prmTotalFactura", FormatNumber(totalfact))
        '--FIN DESGLOSE DE FACTURAS
        '--DATOS DE PAGO

        rptFEExt.SetParameterValue("prmFormaPago", rwFactura("formapago"))
        ' Running remainder of the stored total, reduced by each installment except the last.
        Dim total As Double = rwFactura("total")
        rptFEExt.SetParameterValue("prmPago1", "")
        rptFEExt.SetParameterValue("prmPago2", "")
        rptFEExt.SetParameterValue("prmPago3", "")
        rptFEExt.SetParameterValue("prmPago4", "")
        ' Any payment method other than GIRO BANCARIO gets a due-date schedule; GIRO BANCARIO
        ' instead shows the client's account.
        If rwFactura("formapago") <> "GIRO BANCARIO" Then
            ' Int truncates numpagos. With zero the loop does not run and all four payment lines
            ' stay blank, and only the first four installments have a slot.
            For i = 1 To Int(rwFactura("numpagos"))
                If (i <> rwFactura("numpagos")) Then
                    If i = 1 Then
                        ' The due date is the invoice date plus pagoN days, and the amount is the
                        ' stored total divided by numpagos.
                        rptFEExt.SetParameterValue("prmPago1", "Vto: " & DateAdd("d", Val(rwFactura("pago1")), DateValue(rwFactura("fecha"))) & "  Importe: " & FormatNumber(rwFactura("total") / rwFactura("numpagos")))
                    End If
                    If i = 2 Then
                        rptFEExt.SetParameterValue("prmPago2", "Vto: " & DateAdd("d", Val(rwFactura("pago2")), DateValue(rwFactura("fecha"))) & "  Importe: " & FormatNumber(rwFactura("total") / rwFactura("numpagos")))
                    End If
                    If i = 3 Then
                        rptFEExt.SetParameterValue("prmPago3", "Vto: " & DateAdd("d", Val(rwFactura("pago3")), DateValue(rwFactura("fecha"))) & "  Importe: " & FormatNumber(rwFactura("total") / rwFactura("numpagos")))
                    End If
                    If i = 4 Then
                        rptFEExt.SetParameterValue("prmPago4", "Vto: " & DateAdd("d", Val(rwFactura("pago4")), DateValue(rwFactura("fecha"))) & "  Importe: " & FormatNumber(rwFactura("total") / rwFactura("numpagos")))
                    End If
                    ' Subtracts the rounded text from FormatNumber, so the last installment
                    ' absorbs the rounding: a total of 100 in 3 payments shows 33.33, 33.33 and
                    ' 100 - 66.66 = 33.34.
                    total = total - FormatNumber(rwFactura("total") / rwFactura("numpagos"))
                Else
                    If i = 1 Then
                        rptFEExt.SetParameterValue("prmPago1", "Vto: " & DateAdd("d", Val(rwFactura("pago1")), DateValue(rwFactura("fecha"))) & "  Importe:  " & FormatNumber(total))
                    End If
                    If i = 2 Then
                        rptFEExt.SetParameterValue("prmPago2", "Vto: " & DateAdd("d", Val(rwFactura("pago2")), DateValue(rwFactura("fecha"))) & "  Importe: " & FormatNumber(total))
                    End If
                    If i = 3 Then
                        rptFEExt.SetParameterValue("prmPago3", "Vto: " & DateAdd("d", Val(rwFactura("pago3")), DateValue(rwFactura("fecha"))) & "  Importe: " & FormatNumber(total))
                    End If
                    If i = 4 Then
                        rptFEExt.SetParameterValue("prmPago4", "Vto: " & DateAdd("d", Val(rwFactura("pago4")), DateValue(rwFactura("fecha"))) & "  Importe: " & FormatNumber(total))
                    End If
                End If
            Next
            ' The company's default account overwrites prmPago2, replacing the second installment
            ' text if one was set.
            If rwFactura("imprimircuentaempresa") = True Then
                Try
                    Dim rwCuenta As DataRow = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & RWEMPRESA("id") & " AND pordefecto=true", bdComunServer).Rows(0)
                    ' The account text is split into six blocks of four characters with spaces
                    ' between them, covering 24 characters. Mid returns an empty string past the
                    ' end, so shorter values leave trailing spaces.
                    Dim iban As String = Mid(rwCuenta("cuentabanco"), 1, 4) & " " & Mid(rwCuenta("cuentabanco"), 5, 4) & " " & Mid(rwCuenta("cuentabanco"), 9, 4) & " " & Mid(rwCuenta("cuentabanco"), 13, 4) & " " & Mid(rwCuenta("cuentabanco"), 17, 4) & " " & Mid(rwCuenta("cuentabanco"), 21, 4)
                    rptFEExt.SetParameterValue("prmPago2", iban)
                Catch ex As Exception
                    ' Any failure in this block, including the lack of a default account (Rows(0)
                    ' on an empty table), only shows this notice and leaves prmPago2 as it was.
                    MsgBox("No existe ningun codigo IBAN de empresa", MsgBoxStyle.Information, "Aviso")
                End Try
            End If
        Else
            ' Applies the same four-character grouping to the client's iban, prefixed with Cuenta
            ' cliente.
            rptFEExt.SetParameterValue("prmPago2", "Cuenta cliente: " & Mid(rwCliente("iban"), 1, 4) & " " & Mid(rwCliente("iban"), 5, 4) & " " & Mid(rwCliente("iban"), 9, 4) & " " & Mid(rwCliente("iban"), 13, 4) & " " & Mid(rwCliente("iban"), 17, 4) & " " & Mid(rwCliente("iban"), 21, 4))
        End If

        Dim leyenda As String = ""
        ' The footer text comes from the company row's escificacionfactura column and is blank
        ' when that column is null.
        If Not IsDBNull(RWEMPRESA("escificacionfactura")) Then
            leyenda = RWEMPRESA("escificacionfactura")
        End If
        rptFEExt.SetParameterValue("prmLeyenda", leyenda)


        ' The caller receives the report object unrendered, with its data source and all
        ' parameters set.
        Return rptFEExt

    End Function

End Module
