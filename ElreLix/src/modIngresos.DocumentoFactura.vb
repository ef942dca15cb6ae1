' Builds the printable report for one invoice. It reads the invoice, its lines, the client, the
' activity and a per-rate tax summary. Then it picks a report class and fills its parameters.
' documentoFactura runs straight through: it loads the rows, optionally collapses the lines into
' delivery-note blocks, assembles the company and client texts, and computes up to four tax groups
' and the invoice total. It then builds a Verifactu QR once the company's Verifactu date is
' reached and sets the header, tax and instalment parameters. The report class depends on the
' invoice origin, the company's modeloFactura and IDEMPRESAACTIVA, and the filled report object is
' the return value.
Partial Module modIngresos

    ''' <summary>
    ''' Returns the filled report as Object, since no return type is declared. Every branch below
    ''' assigns a report class to the function name before setting any parameter, so the shared
    ''' parameters at the end always find an instance. If the invoice, client or activity query
    ''' returns no rows, the Rows(0) access throws and nothing here catches it. The invoice row also
    ''' carries the activity's digit count and series setting, joined from the schema named by
    ''' USUARIOSERVIDOR followed by _god_comun.
    ''' </summary>
    Private Function documentoFactura(ByVal idfactura As Integer, ByVal titulosAlbaran As Boolean, ByVal rwEmpresa As DataRow)
        'Actividad
        Dim rwFactura As DataRow = consultar("SELECT ing_facturas.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumFactura, " &
                                             USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriefactura FROM ing_facturas JOIN " & USUARIOSERVIDOR &
                                             "_god_comun.empresa_actividades ON ing_facturas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_facturas.id=" & idfactura & "", bdEmpresaServer).Rows(0)

        ' Lines come ordered by orden. This table is the report's data source, and it is replaced
        ' by the block summary when titulosAlbaran is set.
        Dim dtPartidas As DataTable = consultar("SELECT * FROM ing_facturaspartidas WHERE idfactura=" & rwFactura.Item("id") & "  ORDER BY orden", bdEmpresaServer)


        ' The client is read by the invoice's idcliente; most of its address fields are
        ' null-checked further down.
        Dim rwCliente As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & rwFactura.Item("idcliente") & "", bdEmpresaServer).Rows(0)
        ' Read through the common connection; only its id is used, to fetch the logo for the img
        ' parameter.
        Dim rwActividad As DataRow = consultar("SELECT * FROM empresa_actividades WHERE id= " & rwFactura.Item("idactividad") & "", bdComunServer).Rows(0)
        ' Gives one row per distinct iva and retencion pair of this invoice, highest rate first,
        ' so one VAT rate can appear twice with different withholdings. It is always built from
        ' the stored lines, so the block summary made for titulosAlbaran leaves the tax breakdown
        ' unchanged. Only SumaDetotal, iva and retencion are read later.
        Dim dtDetotal As DataTable = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idfactura FROM ing_facturaspartidas " &
    " GROUP BY iva, retencion, idfactura HAVING idfactura=" & rwFactura.Item("id") & " ORDER BY iva DESC", bdEmpresaServer)


        'variables para pasar valores al documento
        Dim direccion, poblacion, contacto, registro, cif, numfact, datefact, dircliente, poblacliente As String

        ' Filled from the invoice's recargo flag; while it is false every surcharge type and quota
        ' stays at zero.
        Dim wsRecargo As Boolean




        ' Running total of base plus VAT plus surcharge minus withholding over the tax groups
        ' read. It is printed as prmTotalFactura and goes into the QR; the stored total column
        ' does not feed it.
        Dim importe As Double

        ' Four fixed tax slots matching the report parameters; a slot with no group keeps zero and
        ' is still printed.
        Dim prmBase1, prmTipoIva1, prmCuotaIva1, prmTipoRecargo1, prmCuotaRecargo1, prmTipoRet1, prmCuotaRet1,
            prmBase2, prmTipoIva2, prmCuotaIva2, prmTipoRecargo2, prmCuotaRecargo2, prmTipoRet2, prmCuotaRet2,
            prmBase3, prmTipoIva3, prmCuotaIva3, prmTipoRecargo3, prmCuotaRecargo3, prmTipoRet3, prmCuotaRet3,
            prmBase4, prmTipoIva4, prmCuotaIva4, prmTipoRecargo4, prmCuotaRecargo4, prmTipoRet4, prmCuotaRet4 As Decimal

        '''''''''''''''''Verifactu
        Dim modeloFactura As String = ""
        ' A null modeloFactura stays empty and falls to the default Case Else report below.
        If Not IsDBNull(rwEmpresa.Item("modeloFactura")) Then
            modeloFactura = rwEmpresa.Item("modeloFactura")
        End If

        'Preguntamos si la emrpesa esta incluida dentro de Verifactu
        Dim esVerifactu As Boolean = False
        ' Verifactu applies from the configured date onward, compared with the current clock
        ' rather than the invoice date. A null date keeps the plain report classes and leaves the
        ' QR empty.
        If Not IsDBNull(rwEmpresa.Item("fechaVerifactu")) AndAlso (CDate(rwEmpresa.Item("fechaVerifactu")) <= Date.Now()) Then
            esVerifactu = True
        End If

        ' With titulosAlbaran the printed lines become one row per block headed by a line whose
        ' concepto starts with >>> Albaran. The new table declares the columns the report data
        ' source is fed with, so it can stand in for dtPartidas.
        If titulosAlbaran Then
            'Creamos etiquetas con titulos de albaran
            Dim dtAless As New DataTable("registros")
            'crear las columnas para los datos
            Dim colId = New DataColumn("id")
            colId.DataType = System.Type.GetType("System.Int32")
            dtAless.Columns.Add(colId)
            Dim colIdFactura = New DataColumn("idfactura")
            colIdFactura.DataType = System.Type.GetType("System.Int32")
            dtAless.Columns.Add(colIdFactura)
            Dim colConcepto = New DataColumn("concepto")
            colConcepto.DataType = System.Type.GetType("System.String")
            dtAless.Columns.Add(colConcepto)
            Dim colCantidad = New DataColumn("cantidad")
            colCantidad.DataType = System.Type.GetType("System.Decimal")
            dtAless.Columns.Add(colCantidad)
            Dim colPrecio = New DataColumn("precio")
            colPrecio.DataType = System.Type.GetType("System.Decimal")
            dtAless.Columns.Add(colPrecio)
            Dim colSubTotal = New DataColumn("subtotal")
            colSubTotal.DataType = System.Type.GetType("System.Decimal")
            dtAless.Columns.Add(colSubTotal)
            Dim colDto = New DataColumn("dto")
            colDto.DataType = System.Type.GetType("System.Decimal")
            dtAless.Columns.Add(colDto)
            Dim colTotal = New DataColumn("total")
            colTotal.DataType = System.Type.GetType("System.Decimal")
            dtAless.Columns.Add(colTotal)
            Dim colIva = New DataColumn("iva")
            colIva.DataType = System.Type.GetType("System.Decimal")
            dtAless.Columns.Add(colIva)
            Dim colCuotaIva = New DataColumn("cuotaiva")
            colCuotaIva.DataType = System.Type.GetType("System.Decimal")
            dtAless.Columns.Add(colCuotaIva)
            Dim colRetencion = New DataColumn("retencion")
            colRetencion.DataType = System.Type.GetType("System.Decimal")
            dtAless.Columns.Add(colRetencion)
            Dim colCuotaRet = New DataColumn("cuotaretencion")
            colCuotaRet.DataType = System.Type.GetType("System.Decimal")
            dtAless.Columns.Add(colCuotaRet)
            'crear fila
            Dim rwAless As DataRow = dtAless.NewRow

            ' Title of the block being summed; it is empty until the first title line is met, so
            ' no row is emitted before then.
            Dim conceptoAlbaran As String = ""
            Dim importeAlbaran As Double
            ' Example with lines T1(0), a(10), b(20), T2(0), c(5). At T1 nothing is emitted and T1
            ' becomes the title. a and b bring the sum to 30. At T2 the sum of 30 is emitted under
            ' T1 and T2 opens a new block. c is the last line, so it adds 5 and closes T2 with 5.
            For d = 0 To dtPartidas.Rows.Count - 1
                'si el concepto de la partida comienza por ">>> Albaran" es titulo del albaran
                If Left(dtPartidas.Rows(d).Item("concepto"), 11) = ">>> Albaran" Or d = dtPartidas.Rows.Count - 1 Then
                    ' The closing line's own total is added before emitting, so a title's amount
                    ' counts toward the previous block and the last line's amount toward the final
                    ' block.
                    importeAlbaran += dtPartidas.Rows(d).Item("total")
                    If conceptoAlbaran <> "" Then
                        rwAless = dtAless.NewRow
                        ' The emitted row takes id and idfactura from the line that closes the
                        ' block, not from the title line.
                        rwAless.Item("id") = dtPartidas.Rows(d).Item("id")
                        rwAless.Item("idfactura") = dtPartidas.Rows(d).Item("idfactura")
                        rwAless.Item("concepto") = conceptoAlbaran
                        ' Each block prints as one unit at its summed amount with no discount, VAT
                        ' or withholding; the tax summary still comes from dtDetotal.
                        rwAless.Item("cantidad") = 1
                        rwAless.Item("precio") = importeAlbaran
                        rwAless.Item("subtotal") = importeAlbaran
                        rwAless.Item("dto") = 0
                        rwAless.Item("total") = importeAlbaran
                        rwAless.Item("iva") = 0
                        rwAless.Item("cuotaiva") = 0
                        rwAless.Item("retencion") = 0
                        rwAless.Item("cuotaretencion") = 0
                        dtAless.Rows.Add(rwAless)
                    End If
                    ' The closing line's concepto becomes the next title and the sum restarts at
                    ' zero; when that line is the last, no further row is emitted for it.
                    conceptoAlbaran = dtPartidas.Rows(d).Item("concepto")
                    importeAlbaran = 0
                Else
                    importeAlbaran += dtPartidas.Rows(d).Item("total")
                End If
            Next
            ' From here on the report is fed the block summary instead of the stored lines.
            dtPartidas = dtAless


        End If

        ' DIRECCION DE LA EMPRESA
        direccion = ""
        ' Company fields are compared with empty strings without an IsDBNull guard, unlike the
        ' client fields, so these columns are expected to hold strings. With via V, direccion D,
        ' numero N, piso P and puerta Q the result is V D, N PQ. puerta is appended with no space,
        ' and the Trim after direccion drops the leading space when via is empty.
        If rwEmpresa.Item("via") <> "" Then direccion = direccion & rwEmpresa.Item("via")
        If rwEmpresa.Item("direccion") <> "" Then direccion = (direccion & " " & rwEmpresa.Item("direccion")).ToString.Trim
        If rwEmpresa.Item("numero") <> "" Then direccion = direccion & ", " & rwEmpresa.Item("numero")
        If rwEmpresa.Item("escalera") <> "" Then direccion = direccion & " " & rwEmpresa.Item("escalera")
        If rwEmpresa.Item("piso") <> "" Then direccion = direccion & " " & rwEmpresa.Item("piso")
        If rwEmpresa.Item("puerta") <> "" Then direccion = direccion & rwEmpresa.Item("puerta")
        '  POBLACION DE LA EMPRESA
        poblacion = ""
        ' Joins the postal code, the town, the province in parentheses and the country, each
        ' separated by a space.
        If rwEmpresa.Item("codigopostal") <> "" Then poblacion = poblacion & rwEmpresa.Item("codigopostal")
        If rwEmpresa.Item("poblacion") <> "" Then poblacion = poblacion & " " & rwEmpresa.Item("poblacion")
        If rwEmpresa.Item("provincia") <> "" Then poblacion = poblacion & " (" & rwEmpresa.Item("provincia") & ")"
        If rwEmpresa.Item("pais") <> "" Then poblacion = poblacion & " " & rwEmpresa.Item("pais")

        'Datos de contacto
        contacto = ""
        ' Phone, second phone, fax and email are joined by a dash with no space before it, for
        ' example Tefl.: t1- t2- Fax: f.
        If rwEmpresa.Item("telefono") <> "" Then contacto = contacto & "Tefl.: " & rwEmpresa.Item("telefono")
        If rwEmpresa.Item("telefono2") <> "" Then contacto = contacto & "- " & rwEmpresa.Item("telefono2")
        If rwEmpresa.Item("fax") <> "" Then contacto = contacto & "- Fax: " & rwEmpresa.Item("fax")
        If rwEmpresa.Item("email") <> "" Then contacto = contacto & "- Email: " & rwEmpresa.Item("email")

        ' DATOS DE REGISTRO DE LA EMPRESA
        registro = ""
        ' Registry details are printed only when a registry province is set; without it the other
        ' registry parts are ignored. Each present part is appended as - Label: value in fixed
        ' order.
        If rwEmpresa.Item("provinciaregistro") <> "" Then
            registro = registro & rwEmpresa.Item("provinciaregistro")
            If rwEmpresa.Item("tomo") <> "" Then registro = registro & " - Tomo: " & rwEmpresa.Item("tomo")
            If rwEmpresa.Item("libro") <> "" Then registro = registro & " - Libro: " & rwEmpresa.Item("libro")
            If rwEmpresa.Item("seccion") <> "" Then registro = registro & " - Sección: " & rwEmpresa.Item("seccion")
            If rwEmpresa.Item("folio") <> "" Then registro = registro & " - Folio:  " & rwEmpresa.Item("folio")
            If rwEmpresa.Item("hoja") <> "" Then registro = registro & " - Hoja " & rwEmpresa.Item("hoja")
            If rwEmpresa.Item("inscripcion") <> "" Then registro = registro & " - Inscripción:  " & rwEmpresa.Item("inscripcion")
            Dim fechaRegistro As String = ""
            ' The registry date is the one registry field guarded against null; it is turned into
            ' text with the current culture's format.
            If Not IsDBNull(rwEmpresa.Item("fecharegistro")) Then fechaRegistro = rwEmpresa.Item("fecharegistro")
            If fechaRegistro <> "" Then registro = registro & " - con fecha:  " & fechaRegistro
        End If

        'CIF
        cif = rwEmpresa.Item("cif")

        'Nº REGISTRO INDUSTRIAL
        Dim registroIndustrial As String = rwEmpresa.Item("reg_industrial")

        ' registroIndustrial is read before this check, also without a null guard. When it is set,
        ' the CIF text becomes cif / Nº Registro Industrial: value. For IDEMPRESAACTIVA 50 the
        ' word Industrial is replaced, giving cif / Nº Registro R.E.A.: value. The reports print
        ' this decorated cif, while the QR uses the raw company cif.
        If rwEmpresa.Item("reg_industrial") <> "" Then
            cif = cif & " / Nº Registro Industrial: " & registroIndustrial
            If IDEMPRESAACTIVA = 50 Then
                cif = cif.Replace("Industrial", "R.E.A.")
            End If
        End If

        'DATOS DE LA FACTURA
        numfact = rwFactura.Item("numero")
        ' Comes from the joined activity and only decides where the invoice's own serie goes; it
        ' is not printed.
        Dim seriefactura As String = rwFactura.Item("seriefactura")

        ' formatoNumeroDigitos is called only when the activity asks for more digits than the
        ' stored number has; numbers already that long stay as stored.
        If rwFactura.Item("digitosNumFactura") > numfact.Length Then
            numfact = formatoNumeroDigitos(numfact, rwFactura.Item("digitosNumFactura"))
        End If



        ' A series setting ending in an underscore puts the invoice serie before the number; any
        ' other setting, or none, puts it after. With serie A and number 12, the setting F_ gives
        ' A12, while F or an empty setting gives 12A. The outer empty test keeps Substring(Length
        ' - 1) from running on an empty string, where it would throw.
        If seriefactura <> "" Then
            'Verificamos si se sustituye la serie
            If seriefactura.Substring(seriefactura.Length - 1, 1) = "_" Then
                numfact = rwFactura.Item("serie") & numfact
            Else
                numfact &= rwFactura.Item("serie")
            End If
        Else
            numfact &= rwFactura.Item("serie")
        End If

        ' The date is kept in its default text form. That same text is printed and, with slashes
        ' turned into dashes, passed to the QR.
        datefact = rwFactura.Item("fecha")

        'CLIENTE
        dircliente = ""
        ' Client fields are null-checked before comparing. The address reads V D, N Esc:E - PQ.
        ' When via is empty the text starts with a space, since no Trim is applied here.
        If Not IsDBNull(rwCliente.Item("via")) Then
            If rwCliente.Item("via") <> "" Then dircliente = rwCliente.Item("via")
        End If

        If Not IsDBNull(rwCliente.Item("direccion")) Then
            If rwCliente.Item("direccion") <> "" Then dircliente = dircliente & " " & rwCliente.Item("direccion")
        End If

        If Not IsDBNull(rwCliente.Item("numero")) Then
            If rwCliente.Item("numero") <> "" Then dircliente = dircliente & ", " & rwCliente.Item("numero")
        End If

        If Not IsDBNull(rwCliente.Item("escalera")) Then
            If rwCliente.Item("escalera") <> "" Then dircliente = dircliente & " Esc:" & rwCliente.Item("escalera")
        End If
        If Not IsDBNull(rwCliente.Item("piso")) Then
            If rwCliente.Item("piso") <> "" Then dircliente = dircliente & " - " & rwCliente.Item("piso")
        End If
        If Not IsDBNull(rwCliente.Item("puerta")) Then
            If rwCliente.Item("puerta") <> "" Then dircliente = dircliente & rwCliente.Item("puerta")
        End If

        'POBLACION CLIENTE
        poblacliente = ""

        If Not IsDBNull(rwCliente.Item("codigopostal")) Then
            If rwCliente.Item("codigopostal") <> "" Then poblacliente = rwCliente.Item("codigopostal")
        End If

        If Not IsDBNull(rwCliente.Item("poblacion")) Then
            If rwCliente.Item("poblacion") <> "" Then poblacliente = poblacliente & " " & rwCliente.Item("poblacion")
        End If

        If Not IsDBNull(rwCliente.Item("provincia")) Then
            If rwCliente.Item("provincia") <> "" Then poblacliente = poblacliente & " (" & rwCliente.Item("provincia") & ")"
        End If

        If Not IsDBNull(rwCliente.Item("pais")) Then
            ' The country is left out when it is ESPAÑA and appended for any other value.
            If rwCliente.Item("pais") <> "" And rwCliente.Item("pais") <> "ESPAÑA" Then poblacliente = poblacliente & " " & rwCliente.Item("pais")
        End If


        ' The surcharge flag is per invoice and decides whether recargoValor is called for each
        ' tax group.
        wsRecargo = rwFactura.Item("recargo")

        ' Group 1 is the highest VAT rate, given ORDER BY iva DESC. Quotas are recomputed as base
        ' × rate / 100 instead of taken from the summed cuotaiva. Example: base 100, iva 21 and
        ' retencion 15 with no surcharge give VAT 21 and withholding 15, and add 106 to importe.
        If dtDetotal.Rows.Count > 0 Then
            prmBase1 = dtDetotal(0).Item("SumaDetotal")
            prmTipoIva1 = dtDetotal(0).Item("iva")
            prmCuotaIva1 = (prmBase1 * prmTipoIva1) / 100
            If wsRecargo = True Then
                ' recargoValor receives the VAT rate, the invoice date in database format and 0.
                ' Its result is applied as a percentage of the base, like the VAT rate.
                prmTipoRecargo1 = recargoValor(prmTipoIva1, formatoFechaDb(rwFactura.Item("fecha")), 0)
                prmCuotaRecargo1 = (prmBase1 * prmTipoRecargo1) / 100
            End If


            prmTipoRet1 = dtDetotal(0).Item("retencion")
            prmCuotaRet1 = (prmBase1 * prmTipoRet1) / 100

            ' When wsRecargo is false the surcharge quota is still zero and adds nothing.
            importe += prmBase1 + prmCuotaIva1 + prmCuotaRecargo1 - prmCuotaRet1

        End If

        ' Groups two to four repeat the same steps on the next rows; a fifth or later group is
        ' neither printed nor added to importe.
        If dtDetotal.Rows.Count > 1 Then
            prmBase2 = dtDetotal(1).Item("SumaDetotal")
            prmTipoIva2 = dtDetotal(1).Item("iva")
            prmCuotaIva2 = (prmBase2 * prmTipoIva2) / 100
            If wsRecargo = True Then
                prmTipoRecargo2 = recargoValor(prmTipoIva2, formatoFechaDb(rwFactura.Item("fecha")), 0)
                prmCuotaRecargo2 = (prmBase2 * prmTipoRecargo2) / 100
            End If


            prmTipoRet2 = dtDetotal(1).Item("retencion")
            prmCuotaRet2 = (prmBase2 * prmTipoRet2) / 100

            importe += prmBase2 + prmCuotaIva2 + prmCuotaRecargo2 - prmCuotaRet2

        End If

        If dtDetotal.Rows.Count > 2 Then

            prmBase3 = dtDetotal(2).Item("SumaDetotal")
            prmTipoIva3 = dtDetotal(2).Item("iva")
            prmCuotaIva3 = (prmBase3 * prmTipoIva3) / 100
            If wsRecargo = True Then
                prmTipoRecargo3 = recargoValor(prmTipoIva3, formatoFechaDb(rwFactura.Item("fecha")), 0)
                prmCuotaRecargo3 = (prmBase3 * prmTipoRecargo3) / 100
            End If

            prmTipoRet3 = dtDetotal(2).Item("retencion")
            prmCuotaRet3 = (prmBase3 * prmTipoRet3) / 100

            importe += prmBase3 + prmCuotaIva3 + prmCuotaRecargo3 - prmCuotaRet3


        End If

        If dtDetotal.Rows.Count > 3 Then

            prmBase4 = dtDetotal(3).Item("SumaDetotal")
            prmTipoIva4 = dtDetotal(3).Item("iva")
            prmCuotaIva4 = (prmBase4 * prmTipoIva4) / 100
            If wsRecargo = True Then
                prmTipoRecargo4 = recargoValor(prmTipoIva4, formatoFechaDb(rwFactura.Item("fecha")), 0)
                prmCuotaRecargo4 = (prmBase4 * prmTipoRecargo4) / 100
            End If

            prmTipoRet4 = dtDetotal(3).Item("retencion")
            prmCuotaRet4 = (prmBase4 * prmTipoRet4) / 100

            importe += prmBase4 + prmCuotaIva4 + prmCuotaRecargo4 - prmCuotaRet4


        End If


        ' Stays an empty string for companies outside Verifactu; only the Verifactu report classes
        ' receive it.
        Dim qr As String = ""
        If esVerifactu Then
            ' urlVerifactu gets the raw company cif, the final number with its serie, the date
            ' with dashes and importe in database decimal format. The string GuardarQR returns
            ' becomes prmQr. This call must stay after numfact and importe are final.
            qr = GuardarQR(urlVerifactu(rwEmpresa.Item("cif"), numfact, datefact.Replace("/", "-"), formatoDecimalDb(importe)))
        End If

        ' Invoices with origen mecanica ignore modeloFactura and use their own report pair; every
        ' other origin is routed by the company's model. In each branch the Verifactu class
        ' additionally receives prmQr.
        If CStr(rwFactura.Item("origen")) = "mecanica" Then
            'MECANICA
            If esVerifactu Then
                documentoFactura = New rptMecanicaVerifactu
                'Pasamos los datos cargados al documento
                documentoFactura.SetDataSource(dtPartidas)

                documentoFactura.SetParameterValue("prmQr", qr)
            Else
                documentoFactura = New rptFacturaMecanica
                'Pasamos los datos cargados al documento
                documentoFactura.SetDataSource(dtPartidas)
            End If


            ' The logo is looked up by activity id here and in models 1, 3, 4 and the default;
            ' Personalizada 2 sets no img.
            documentoFactura.SetParameterValue("img", obtenerLogo(rwActividad.Item("id")))

            ' Name and surnames are joined with spaces and not trimmed, unlike in Personalizada 2.
            documentoFactura.SetParameterValue("prmNombreEmpresa", rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2"))
            documentoFactura.SetParameterValue("prmCifEmpresa", cif)
            documentoFactura.SetParameterValue("prmDireccionEmpresa", direccion)
            documentoFactura.SetParameterValue("prmPoblacionEmpresa", poblacion)
            documentoFactura.SetParameterValue("prmContactoEmpresa", contacto)
            documentoFactura.SetParameterValue("prmRegistro", registro)

            Dim obraMecanica As String = ""
            ' Workshop reports get obra as stored, without the Obra: prefix the other reports use,
            ' plus the invoice's kms.
            If Not IsDBNull(rwFactura.Item("obra")) Then obraMecanica = rwFactura.Item("obra")
            documentoFactura.SetParameterValue("prmObra", obraMecanica)

            documentoFactura.SetParameterValue("prmKms", rwFactura.Item("kms"))
        Else
            'FIN MECANICA
            Select Case modeloFactura
                ' Personalizada 1 and Personalizada 3 set the same parameters and differ only in
                ' report class.
                Case "Personalizada 1"
                    'Pasamos los datos cargados al documento
                    If esVerifactu Then
                        documentoFactura = New rptFactura1Verifactu
                        'Pasamos los datos cargados al documento
                        documentoFactura.SetDataSource(dtPartidas)

                        documentoFactura.SetParameterValue("prmQr", qr)
                    Else
                        documentoFactura = New rptFactura1
                        'Pasamos los datos cargados al documento
                        documentoFactura.SetDataSource(dtPartidas)
                    End If

                    documentoFactura.SetParameterValue("img", obtenerLogo(rwActividad.Item("id")))

                    documentoFactura.SetParameterValue("prmNombreEmpresa", rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2"))
                    documentoFactura.SetParameterValue("prmCifEmpresa", cif)
                    documentoFactura.SetParameterValue("prmDireccionEmpresa", direccion)
                    documentoFactura.SetParameterValue("prmPoblacionEmpresa", poblacion)
                    documentoFactura.SetParameterValue("prmContactoEmpresa", contacto)
                    documentoFactura.SetParameterValue("prmRegistro", registro)

                ' This model blanks the name, CIF and address header parameters and carries the
                ' identifying data in prmRegistro instead; poblacion, contacto and the logo are
                ' not set for it.
                Case "Personalizada 2"
                    ' Trimmed so that a company without surnames does not end in spaces.
                    Dim nombreEmpresa As String = rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")
                    nombreEmpresa = nombreEmpresa.ToString.Trim
                    Select Case IDEMPRESAACTIVA

                        Case 50
                            If esVerifactu Then
                                documentoFactura = New rptFactura2_rodVerifactu
                                'Pasamos los datos cargados al documento
                                documentoFactura.SetDataSource(dtPartidas)

                                documentoFactura.SetParameterValue("prmQr", qr)
                            Else
                                documentoFactura = New rptFactura2_rod
                                'Pasamos los datos cargados al documento
                                documentoFactura.SetDataSource(dtPartidas)
                            End If
                            ' For company 50 the registry line is just the trimmed company name,
                            ' and the industrial registry number goes to its own prmRea parameter.
                            registro = nombreEmpresa
                            documentoFactura.SetParameterValue("prmRea", registroIndustrial)


                        Case Else
                            If esVerifactu Then
                                documentoFactura = New rptFactura2Verifactu
                                'Pasamos los datos cargados al documento
                                documentoFactura.SetDataSource(dtPartidas)

                                documentoFactura.SetParameterValue("prmQr", qr)
                            Else
                                documentoFactura = New rptFactura2
                                'Pasamos los datos cargados al documento
                                documentoFactura.SetDataSource(dtPartidas)
                            End If

                            'Hay empresa que no esta dada de alta como sociedad
                            If IDEMPRESAACTIVA = 52 Then
                                ' Company 52 prints no registry line.
                                registro = ""
                            ElseIf registro <> "" Then ' Si viene informado los datos de registro                         
                                ' With registry data the line becomes | name - cif, followed
                                ' directly by the registry text. That text starts with the
                                ' province, with no separator after the cif. cif here already
                                ' carries any industrial registry suffix.
                                registro = " | " & nombreEmpresa & " - " & cif & registro
                            End If

                    End Select
                    'Evitamos que informe estos datos en la cabecera
                    documentoFactura.SetParameterValue("prmNombreEmpresa", "")
                    documentoFactura.SetParameterValue("prmCifEmpresa", "")
                    documentoFactura.SetParameterValue("prmDireccionEmpresa", "")



                    ' Set after the inner Select, so it receives whatever registro text that
                    ' branch left.
                    documentoFactura.SetParameterValue("prmRegistro", registro)

                Case "Personalizada 3" 'Facturas con dirección en la cabecera
                    'Pasamos los datos cargados al documento
                    If esVerifactu Then
                        documentoFactura = New rptFactura3Verifactu
                        'Pasamos los datos cargados al documento
                        documentoFactura.SetDataSource(dtPartidas)

                        documentoFactura.SetParameterValue("prmQr", qr)
                    Else
                        documentoFactura = New rptFactura3
                        'Pasamos los datos cargados al documento
                        documentoFactura.SetDataSource(dtPartidas)
                    End If

                    documentoFactura.SetParameterValue("img", obtenerLogo(rwActividad.Item("id")))

                    documentoFactura.SetParameterValue("prmNombreEmpresa", rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2"))
                    documentoFactura.SetParameterValue("prmCifEmpresa", cif)
                    documentoFactura.SetParameterValue("prmDireccionEmpresa", direccion)
                    documentoFactura.SetParameterValue("prmPoblacionEmpresa", poblacion)
                    documentoFactura.SetParameterValue("prmContactoEmpresa", contacto)

                    documentoFactura.SetParameterValue("prmRegistro", registro)

                Case "Personalizada 4"
                    'Pasamos los datos cargados al documento
                    If esVerifactu Then
                        documentoFactura = New rptFactura4Verifactu
                        'Pasamos los datos cargados al documento
                        documentoFactura.SetDataSource(dtPartidas)

                        documentoFactura.SetParameterValue("prmQr", qr)
                    Else
                        documentoFactura = New rptFactura4
                        'Pasamos los datos cargados al documento
                        documentoFactura.SetDataSource(dtPartidas)
                    End If

                    documentoFactura.SetParameterValue("img", obtenerLogo(rwActividad.Item("id")))

                    documentoFactura.SetParameterValue("prmNombreEmpresa", rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2"))
                    ' Relabels the industrial registry suffix as RGSEAA. For company 50 the suffix
                    ' already reads R.E.A., so this Replace finds nothing to change.
                    cif = cif.Replace("Nº Registro Industrial", "RGSEAA")
                    documentoFactura.SetParameterValue("prmCifEmpresa", cif)

                    documentoFactura.SetParameterValue("prmDireccionEmpresa", direccion)
                    documentoFactura.SetParameterValue("prmPoblacionEmpresa", poblacion)
                    ' This model takes the contact line as prmComunicacionEmpresa rather than
                    ' prmContactoEmpresa.
                    documentoFactura.SetParameterValue("prmComunicacionEmpresa", contacto)
                    documentoFactura.SetParameterValue("prmRegistro", registro)
                Case Else
                    If esVerifactu Then
                        documentoFactura = New rptFacturaVerifactu
                        'Pasamos los datos cargados al documento
                        documentoFactura.SetDataSource(dtPartidas)

                        documentoFactura.SetParameterValue("prmQr", qr)
                    Else
                        documentoFactura = New rptFactura
                        'Pasamos los datos cargados al documento
                        documentoFactura.SetDataSource(dtPartidas)
                    End If

                    documentoFactura.SetParameterValue("img", obtenerLogo(rwActividad.Item("id")))

                    documentoFactura.SetParameterValue("prmNombreEmpresa", rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2"))
                    documentoFactura.SetParameterValue("prmCifEmpresa", cif)


                    ' The default model has no separate town or contact parameters, so the three
                    ' share one line joined by -, even when some parts are empty.
                    documentoFactura.SetParameterValue("prmDireccionEmpresa", direccion & " - " & poblacion & " - " & contacto)
                    documentoFactura.SetParameterValue("prmRegistro", registro)

            End Select

            Dim obra As String = ""
            ' Outside the workshop branch obra prints as Obra: value, and as empty when it is null
            ' or blank.
            If Not IsDBNull(rwFactura.Item("obra")) Then
                If rwFactura.Item("obra") <> "" Then obra = "Obra: " & rwFactura.Item("obra")
            End If

            documentoFactura.SetParameterValue("prmObra", obra)
        End If

        ' Every parameter from here on is set whichever report class was chosen, so each class
        ' above is expected to declare them.
        documentoFactura.SetParameterValue("prmNumero", numfact)
        documentoFactura.SetParameterValue("prmFecha", datefact)
        documentoFactura.SetParameterValue("prmNombreCliente", rwCliente.Item("nombre") & " " & rwCliente.Item("apellido1") & " " & rwCliente.Item("apellido2"))
        documentoFactura.SetParameterValue("prmDireccionCliente", dircliente)
        documentoFactura.SetParameterValue("prmPoblacionCliente", poblacliente)
        documentoFactura.SetParameterValue("prmCifCliente", "CIF: " & rwCliente.Item("cif"))
        Dim ruta As String = ""
        ' ruta is compared without a null guard and prints as Ruta: value when present.
        If rwCliente.Item("ruta") <> "" Then ruta = "Ruta: " & rwCliente.Item("ruta")
        documentoFactura.SetParameterValue("prmRuta", ruta)

        Dim mencion As String = ""
        ' The invoice's exemption text, if any, is printed as prmMencion.
        If Not IsDBNull(rwFactura.Item("exencionIva")) Then mencion = rwFactura.Item("exencionIva")
        documentoFactura.SetParameterValue("prmMencion", mencion)
        ' Every slot goes through FormatNumber with the current regional settings, including empty
        ' slots, which print as zero.
        documentoFactura.SetParameterValue("prmBase1", FormatNumber(prmBase1))
        documentoFactura.SetParameterValue("prmTipoIva1", FormatNumber(prmTipoIva1))
        documentoFactura.SetParameterValue("prmCuotaIva1", FormatNumber(prmCuotaIva1))
        documentoFactura.SetParameterValue("prmTipoRe1", FormatNumber(prmTipoRecargo1))
        documentoFactura.SetParameterValue("prmCuotaRe1", FormatNumber(prmCuotaRecargo1))
        documentoFactura.SetParameterValue("prmTipoRet1", FormatNumber(prmTipoRet1))
        documentoFactura.SetParameterValue("prmCuotaRet1", FormatNumber(prmCuotaRet1))

        documentoFactura.SetParameterValue("prmBase2", FormatNumber(prmBase2))
        documentoFactura.SetParameterValue("prmTipoIva2", FormatNumber(prmTipoIva2))
        documentoFactura.SetParameterValue("prmCuotaIva2", FormatNumber(prmCuotaIva2))
        documentoFactura.SetParameterValue("prmTipoRe2", FormatNumber(prmTipoRecargo2))
        documentoFactura.SetParameterValue("prmCuotaRe2", FormatNumber(prmCuotaRecargo2))
        documentoFactura.SetParameterValue("prmTipoRet2", FormatNumber(prmTipoRet2))
        documentoFactura.SetParameterValue("prmCuotaRet2", FormatNumber(prmCuotaRet2))

        documentoFactura.SetParameterValue("prmBase3", FormatNumber(prmBase3))
        documentoFactura.SetParameterValue("prmTipoIva3", FormatNumber(prmTipoIva3))
        documentoFactura.SetParameterValue("prmCuotaIva3", FormatNumber(prmCuotaIva3))
        documentoFactura.SetParameterValue("prmTipoRe3", FormatNumber(prmTipoRecargo3))
        documentoFactura.SetParameterValue("prmCuotaRe3", FormatNumber(prmCuotaRecargo3))
        documentoFactura.SetParameterValue("prmTipoRet3", FormatNumber(prmTipoRet3))
        documentoFactura.SetParameterValue("prmCuotaRet3", FormatNumber(prmCuotaRet3))

        documentoFactura.SetParameterValue("prmBase4", FormatNumber(prmBase4))
        documentoFactura.SetParameterValue("prmTipoIva4", FormatNumber(prmTipoIva4))
        documentoFactura.SetParameterValue("prmCuotaIva4", FormatNumber(prmCuotaIva4))
        documentoFactura.SetParameterValue("prmTipoRe4", FormatNumber(prmTipoRecargo4))
        documentoFactura.SetParameterValue("prmCuotaRe4", FormatNumber(prmCuotaRecargo4))
        documentoFactura.SetParameterValue("prmTipoRet4", FormatNumber(prmTipoRet4))
        documentoFactura.SetParameterValue("prmCuotaRet4", FormatNumber(prmCuotaRet4))

        ' The printed total is the sum computed from the tax groups. The stored total column feeds
        ' only the instalments below.
        documentoFactura.SetParameterValue("prmTotalFactura", FormatNumber(importe))
        documentoFactura.SetParameterValue("prmFormaPago", rwFactura.Item("formapago"))
        ' Starts at the stored total and is reduced by each printed share, so the last instalment
        ' takes up any rounding.
        Dim importe2 As Double = rwFactura.Item("total")

        ' All four payment slots are cleared first, so any slot left unused prints blank.
        documentoFactura.SetParameterValue("prmPago1", "")
        documentoFactura.SetParameterValue("prmPago2", "")
        documentoFactura.SetParameterValue("prmPago3", "")
        documentoFactura.SetParameterValue("prmPago4", "")

        'PAGO EFECTO
        If rwFactura.Item("formapago") <> "GIRO BANCARIO" Then
            ' For any method other than GIRO BANCARIO, numpagos instalments are listed, each due
            ' pagoN days after the invoice date. Only slots 1 to 4 exist, so instalments past the
            ' fourth set nothing.
            Dim numpagos As Integer = Int(rwFactura.Item("numpagos"))
            For i = 1 To numpagos
                ' Every instalment except the last shows total / numpagos. Example: a total of 100
                ' in three payments, formatted with two decimals, prints 33.33 twice. importe2
                ' then drops to 33.34, which the last instalment shows, so the printed amounts add
                ' up to the total.
                If i <> rwFactura.Item("numpagos") Then
                    If i = 1 Then documentoFactura.SetParameterValue("prmPago1", "Vto: " & DateAdd("d", Val(rwFactura.Item("pago1")), DateValue(rwFactura.Item("fecha"))) & "  Importe: " & FormatNumber(rwFactura.Item("total") / rwFactura.Item("numpagos")))
                    If i = 2 Then documentoFactura.SetParameterValue("prmPago2", "Vto: " & DateAdd("d", Val(rwFactura.Item("pago2")), DateValue(rwFactura.Item("fecha"))) & "  Importe: " & FormatNumber(rwFactura.Item("total") / rwFactura.Item("numpagos")))
                    If i = 3 Then documentoFactura.SetParameterValue("prmPago3", "Vto: " & DateAdd("d", Val(rwFactura.Item("pago3")), DateValue(rwFactura.Item("fecha"))) & "  Importe: " & FormatNumber(rwFactura.Item("total") / rwFactura.Item("numpagos")))
                    If i = 4 Then documentoFactura.SetParameterValue("prmPago4", "Vto: " & DateAdd("d", Val(rwFactura.Item("pago4")), DateValue(rwFactura.Item("fecha"))) & "  Importe: " & FormatNumber(rwFactura.Item("total") / rwFactura.Item("numpagos")))
                    ' The formatted string is converted back to a number, so the rounded amount
                    ' actually printed is what gets subtracted.
                    importe2 -= FormatNumber(rwFactura.Item("total") / rwFactura.Item("numpagos"))
                Else
                    ' The last instalment prints the remainder instead of a fresh division.
                    If i = 1 Then documentoFactura.SetParameterValue("prmPago1", "Vto: " & DateAdd("d", Val(rwFactura.Item("pago1")), DateValue(rwFactura.Item("fecha"))) & "  Importe:  " & FormatNumber(importe2))
                    If i = 2 Then documentoFactura.SetParameterValue("prmPago2", "Vto: " & DateAdd("d", Val(rwFactura.Item("pago2")), DateValue(rwFactura.Item("fecha"))) & "  Importe: " & FormatNumber(importe2))
                    If i = 3 Then documentoFactura.SetParameterValue("prmPago3", "Vto: " & DateAdd("d", Val(rwFactura.Item("pago3")), DateValue(rwFactura.Item("fecha"))) & "  Importe: " & FormatNumber(importe2))
                    If i = 4 Then documentoFactura.SetParameterValue("prmPago4", "Vto: " & DateAdd("d", Val(rwFactura.Item("pago4")), DateValue(rwFactura.Item("fecha"))) & "  Importe: " & FormatNumber(importe2))
                End If
            Next
            ' When the invoice asks for the company account and a slot is free, the account goes
            ' in the slot after the last instalment. With two instalments it lands in prmPago3;
            ' with four there is no room and it is skipped.
            If rwFactura.Item("imprimircuentaempresa") = True AndAlso numpagos < 4 Then
                numpagos += 1
                Try
                    ' Only the company account flagged pordefecto is read. If there is none,
                    ' Rows(0) throws and the catch shows a notice, leaving the slot blank. Any
                    ' other error in this block shows the same message.
                    Dim rw As DataRow = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & rwEmpresa.Item("id") & " AND pordefecto=true", bdComunServer).Rows(0)
                    ' The account text is split into groups of four characters, up to 24
                    ' characters in all.
                    documentoFactura.SetParameterValue("prmPago" & numpagos, Mid(rw.Item("cuentabanco"), 1, 4) & " " & Mid(rw.Item("cuentabanco"), 5, 4) & " " & Mid(rw.Item("cuentabanco"), 9, 4) & " " & Mid(rw.Item("cuentabanco"), 13, 4) & " " & Mid(rw.Item("cuentabanco"), 17, 4) & " " & Mid(rw.Item("cuentabanco"), 21, 4))
                Catch ex As Exception
                    'Entramos si no existe ningun IBAN de la empresa
                    MsgBox("No existe ningun codigo IBAN de empresa", vbInformation, "Aviso")
                End Try

            End If
        Else
            ' For GIRO BANCARIO no due dates are printed: slot 2 shows the client's IBAN in groups
            ' of four characters and slot 1 stays blank.
            documentoFactura.SetParameterValue("prmPago2", "Cuenta cliente: " & Mid(rwCliente.Item("iban"), 1, 4) & " " & Mid(rwCliente.Item("iban"), 5, 4) & " " & Mid(rwCliente.Item("iban"), 9, 4) & " " & Mid(rwCliente.Item("iban"), 13, 4) & " " & Mid(rwCliente.Item("iban"), 17, 4) & " " & Mid(rwCliente.Item("iban"), 21, 4))
        End If

        'AÑADIMOS LA LEYENDA
        Dim add As String = ""
        ' The company's invoice legend prints when set and is empty when the column is null.
        If Not IsDBNull(rwEmpresa.Item("escificacionfactura")) Then add = rwEmpresa.Item("escificacionfactura")
        documentoFactura.SetParameterValue("prmLeyenda", add)

    End Function


End Module
