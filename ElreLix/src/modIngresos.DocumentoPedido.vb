' Builds the printable document for one order (pedido) and returns it as a report object ready to
' show or print. The single function reads the active company, the order header, its lines, its
' client and its activity. It turns the company and client address fields into display strings and
' passes them to the report as parameters. It then groups the order's lines by VAT rate and
' withholding rate and fills up to four tax summary slots, with the optional surcharge. Every slot
' that lacks data is set to zero or blank, so the report always receives every parameter it
' declares.
Partial Module modIngresos

    ''' <summary>
    ''' The only input is the order id; everything else is looked up from it. The header, lines and
    ''' client live in the company database (bdEmpresaServer), while the company and activity come
    ''' from the common database (bdComunServer).
    ''' </summary>
    Private Function documentoPedido(ByVal idpedido As Integer)

        ' Issuer data comes from the active company (IDEMPRESAACTIVA), not from the order. Rows(0)
        ' throws if the query returns no row, so the function cannot run without a company record.
        Dim elem As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)

        ' Order header; its id, idcliente, idactividad, numero, fecha, recargo and total feed
        ' every later step. A missing order throws here before any report is created.
        Dim elem1 As DataRow = consultar("SELECT *  FROM ing_pedidos  WHERE id=" & idpedido & "", bdEmpresaServer).Rows(0)

        ' Lines are sorted by orden so the report's detail section prints them in the sequence
        ' they were entered; this table becomes the report's data source.
        Dim elemData1 As DataTable = consultar("SELECT * FROM ing_pedidospartidas WHERE idpedido=" & elem1("id") & "  ORDER BY orden", bdEmpresaServer)

        'Obtener el cliente del pedido
        Dim elemCliente As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & elem1("idcliente") & "", bdEmpresaServer).Rows(0)
        'Obtener la actividad del pedido
        Dim elemActividad As DataRow = consultar("SELECT * FROM empresa_actividades WHERE id= " & elem1("idactividad") & "", bdComunServer).Rows(0)

        'Preparar los datos del emisor para ser pasados al modelo breve
        Dim viaEmisor As String = ""
        ' Emitter fields are compared with "" directly, with no IsDBNull check, unlike the client
        ' fields further down.
        If elem("via") <> "" Then
            viaEmisor = viaEmisor & elem("via")
        End If
        Dim direccionEmisor As String = viaEmisor
        If elem("direccion") <> "" Then
            ' The Trim removes the leading space when via is empty, e.g. via "" and direccion
            ' "Mayor" gives "Mayor" rather than " Mayor".
            direccionEmisor = (direccionEmisor & " " & elem("direccion")).ToString().Trim()
        End If
        If elem("numero") <> "" Then
            ' Worked example: via "Calle", direccion "Mayor", numero "5", escalera "A", piso "2",
            ' puerta "B" gives "Calle Mayor, 5 A 2B"; puerta is appended with no separator.
            direccionEmisor = direccionEmisor & ", " & elem("numero")
        End If
        If elem("escalera") <> "" Then
            direccionEmisor = direccionEmisor & " " & elem("escalera")
        End If
        If elem("piso") <> "" Then
            direccionEmisor = direccionEmisor & " " & elem("piso")
        End If
        If elem("puerta") <> "" Then
            direccionEmisor = direccionEmisor & elem("puerta")
        End If
        ' Postal line example: codigopostal "28001", poblacion "Madrid", provincia "Madrid", pais
        ' "España" gives "28001 Madrid (Madrid) España".
        Dim poblacioncpEmisor As String = ""
        If elem("codigopostal") <> "" Then
            poblacioncpEmisor = poblacioncpEmisor & elem("codigopostal")
        End If
        If elem("poblacion") <> "" Then
            poblacioncpEmisor = poblacioncpEmisor & " " & elem("poblacion")
        End If
        If elem("provincia") <> "" Then
            poblacioncpEmisor = poblacioncpEmisor & " (" & elem("provincia") & ")"
        End If
        If elem("pais") <> "" Then
            poblacioncpEmisor = poblacioncpEmisor & " " & elem("pais")
        End If
        ' Each later contact item is prefixed with "- ", so with telefono "911" and fax "933" the
        ' result is "Tefl.: 911- Fax: 933"; if telefono is empty the string begins with the
        ' separator.
        Dim telefonosEmisor As String = ""
        If elem("telefono") <> "" Then
            telefonosEmisor = telefonosEmisor & "Tefl.: " & elem("telefono")
        End If
        If elem("telefono2") <> "" Then
            telefonosEmisor = telefonosEmisor & "- " & elem("telefono2")
        End If
        If elem("fax") <> "" Then
            telefonosEmisor = telefonosEmisor & "- Fax: " & elem("fax")
        End If
        If elem("email") <> "" Then
            telefonosEmisor = telefonosEmisor & "- Email: " & elem("email")
        End If

        Dim registroEmisor As String = ""
        ' The whole registry block depends on provinciaregistro: without it, tomo, libro, folio
        ' and the rest are not shown even when filled, and prmRegistro is an empty string.
        If elem("provinciaregistro") <> "" Then
            registroEmisor = registroEmisor & elem("provinciaregistro")
            If elem("tomo") <> "" Then
                registroEmisor = registroEmisor & " - Tomo: " & elem("tomo")
            End If
            If elem("libro") <> "" Then
                registroEmisor = registroEmisor & " - Libro: " & elem("libro")
            End If
            If elem("seccion") <> "" Then
                registroEmisor = registroEmisor & " - Sección: " & elem("seccion")
            End If
            If elem("folio") <> "" Then
                registroEmisor = registroEmisor & " - Folio:  " & elem("folio")
            End If
            If elem("hoja") <> "" Then
                registroEmisor = registroEmisor & " - Hoja " & elem("hoja")
            End If
            If elem("inscripcion") <> "" Then
                registroEmisor = registroEmisor & " - Inscripción:  " & elem("inscripcion")
            End If
            Dim ffecharegistro As String = ""
            ' fecharegistro is read only when not null and converted implicitly to String, so its
            ' text follows whatever format that conversion produces for the stored value.
            If Not IsDBNull(elem("fecharegistro")) Then
                ffecharegistro = elem("fecharegistro")
            End If
            If ffecharegistro <> "" Then
                registroEmisor = registroEmisor & " - con fecha:  " & ffecharegistro
            End If
        End If

        'preparo el cuadro cabecera del cliente
        Dim textoCabecera As String = elem("cif")
        ' The CIF always heads the box; the industrial registry number is appended after " / "
        ' only when present.
        Dim reg_empresa As String = elem("reg_industrial")
        If (elem("reg_industrial") <> "") Then
            textoCabecera = textoCabecera & " / Nº Registro Industrial: " & reg_empresa
        End If

        Dim modeloFactura As String = ""
        If Not IsDBNull(elem("modeloFactura")) Then
            modeloFactura = elem("modeloFactura")
        End If

        ' The report is filled entirely through SetDataSource and named parameters. Parameter
        ' names must match those the report defines.
        Dim rptFac As New rptPedido

        rptFac.SetDataSource(elemData1)
        ' The logo is chosen by the order's activity, so two orders of the same company can carry
        ' different logos.
        rptFac.SetParameterValue("img", modComunes.obtenerLogo(elemActividad("id")))

        ' Name parts are joined with single spaces regardless of content, so a company without
        ' surnames ends in trailing spaces.
        rptFac.SetParameterValue("prmNombreEmpresa", elem("nombre") & " " & elem("apellido1") & " " & elem("apellido2"))
        rptFac.SetParameterValue("prmCifEmpresa", textoCabecera)
        ' The three emitter strings are joined with " - " even when one is empty, which then shows
        ' as consecutive separators.
        rptFac.SetParameterValue("prmDireccionEmpresa", direccionEmisor & " - " & poblacioncpEmisor & " - " & telefonosEmisor)
        rptFac.SetParameterValue("prmRegistro", registroEmisor)

        Dim numero As String = elem1("numero")
        rptFac.SetParameterValue("prmNumero", numero)
        ' The date is passed as stored in the header, without formatting.
        rptFac.SetParameterValue("prmFecha", (elem1("fecha")))
        rptFac.SetParameterValue("prmNombreCliente", elemCliente("nombre") & " " & elemCliente("apellido1") & " " & elemCliente("apellido2"))

        Dim direccioncliente As String = ""
        ' Each client field is checked with IsDBNull before the empty test, so null columns are
        ' skipped instead of being concatenated.
        If Not IsDBNull(elemCliente("via")) Then
            If elemCliente("via") <> "" Then
                direccioncliente = elemCliente("via")
            End If
        End If
        If Not IsDBNull(elemCliente("direccion")) Then
            If elemCliente("direccion") <> "" Then
                direccioncliente = direccioncliente & " " & elemCliente("direccion")
            End If
        End If
        If Not IsDBNull(elemCliente("numero")) Then 'numero
            If elemCliente("numero") <> "" Then
                direccioncliente = direccioncliente & ", " & elemCliente("numero")
            End If
        End If
        If Not IsDBNull(elemCliente("escalera")) Then
            If elemCliente("escalera") <> "" Then
                ' Client address uses its own separators: " Esc:" before escalera and " - " before
                ' piso, e.g. "Calle Mayor, 5 Esc:A - 2B".
                direccioncliente = direccioncliente & " Esc:" & elemCliente("escalera")
            End If
        End If
        If Not IsDBNull(elemCliente("piso")) Then
            If elemCliente("piso") <> "" Then
                direccioncliente = direccioncliente & " - " & elemCliente("piso")
            End If
        End If
        If Not IsDBNull(elemCliente("puerta")) Then
            If elemCliente("puerta") <> "" Then
                direccioncliente = direccioncliente & elemCliente("puerta")
            End If
        End If
        rptFac.SetParameterValue("prmDireccionCliente", direccioncliente)

        Dim poblacioncliente As String = ""
        If Not IsDBNull(elemCliente("codigopostal")) Then
            If elemCliente("codigopostal") <> "" Then
                poblacioncliente = elemCliente("codigopostal")
            End If
        End If

        If Not IsDBNull(elemCliente("poblacion")) Then
            If elemCliente("poblacion") <> "" Then
                poblacioncliente = poblacioncliente & " " & elemCliente("poblacion")
            End If
        End If

        If Not IsDBNull(elemCliente("provincia")) Then
            If elemCliente("provincia") <> "" Then
                poblacioncliente = poblacioncliente & " (" & elemCliente("provincia") & ")"
            End If
        End If

        If Not IsDBNull(elemCliente("pais")) Then
            ' The country is added only when it is not exactly "ESPAÑA", so domestic clients show
            ' just postcode, town and province.
            If elemCliente("pais") <> "" And elemCliente("pais") <> "ESPAÑA" Then
                poblacioncliente = poblacioncliente & " " & elemCliente("pais")
            End If
        End If

        rptFac.SetParameterValue("prmPoblacionCliente", poblacioncliente)
        ' The "CIF: " prefix is always written, even when the client's cif is empty.
        rptFac.SetParameterValue("prmCifCliente", "CIF: " & elemCliente("cif"))

        ' One row per distinct pair of VAT rate and withholding rate among this order's lines,
        ' with their totals summed; HAVING restricts the grouping to this order. Sorting by iva
        ' DESC puts the highest VAT rate in row 0, and only rows 0 to 3 are read below.
        Dim elemData As DataTable = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idpedido FROM ing_pedidospartidas  GROUP BY iva, retencion, idpedido HAVING idpedido=" & elem1("id") & " ORDER BY iva DESC", bdEmpresaServer)

        ' prmBase1 base imponible de la partida 1
        Try
            ' Every summary slot is read inside Try: when the order has fewer groups, Rows(n)
            ' throws and the catch writes 0. For lines at 21% and 10%, slots 1 and 2 are filled
            ' and slots 3 and 4 get 0.
            rptFac.SetParameterValue("prmBase1", FormatNumber(elemData.Rows(0).Item("SumaDetotal")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmBase1", 0)
        End Try

        'prmTipoIva1 tipo de Iva de la partida 1
        Try
            rptFac.SetParameterValue("prmTipoIva1", FormatNumber(elemData.Rows(0).Item("iva")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmTipoIva1", 0)
        End Try

        'prmCuotaIva1 cuota de iva de la partida 1
        Try
            rptFac.SetParameterValue("prmCuotaIva1", FormatNumber(elemData.Rows(0).Item("SumaDecuotaiva")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmCuotaIva1", 0)
        End Try


        'prmTipoRe1 tipo de recargo partida 1
        'prmCuotaRe1 cuota recargo partida 1

        Dim precargo As Double = 0
        ' The surcharge is applied only when the header's recargo is non-zero. Its rate comes from
        ' recargoValor, given the group's VAT rate and the order date formatted by formatoFechaDb.
        If elem1("recargo") <> 0 Then


            Try
                precargo = modEjecuciones.recargoValor(elemData.Rows(0).Item("iva"), formatoFechaDb(elem1("fecha")), 0)
                rptFac.SetParameterValue("prmTipoRe1", precargo)
                ' Surcharge amount is the group base times the rate over 100, e.g. base 250 and
                ' rate 4 give 10. FormatNumber with -1 uses the regional default number of
                ' decimals.
                rptFac.SetParameterValue("prmCuotaRe1", FormatNumber(((elemData.Rows(0).Item("SumaDetotal") * (precargo)) / 100), -1))
            Catch ex As Exception
                ' On any failure, including a missing group row, both surcharge parameters are
                ' blanked. Each blank is attempted as "" first and falls back to 0 if the report
                ' rejects a string.
                Try
                    rptFac.SetParameterValue("prmTipoRe1", "")
                Catch exs As Exception
                    rptFac.SetParameterValue("prmTipoRe1", 0)
                End Try
                Try
                    rptFac.SetParameterValue("prmCuotaRe1", "")
                Catch exs As Exception
                    rptFac.SetParameterValue("prmCuotaRe1", 0)
                End Try
            End Try
        Else
            ' Without a surcharge the same blank-or-zero pair is written, so the report never
            ' lacks prmTipoRe1 or prmCuotaRe1.
            Try
                rptFac.SetParameterValue("prmTipoRe1", "")
            Catch exs As Exception
                rptFac.SetParameterValue("prmTipoRe1", 0)
            End Try
            Try
                rptFac.SetParameterValue("prmCuotaRe1", "")
            Catch exs As Exception
                rptFac.SetParameterValue("prmCuotaRe1", 0)
            End Try

        End If


        'prmTipoRet1 tipo de retencion partida 1
        Try
            ' Withholding rate and amount for the first group follow the same pattern as VAT:
            ' formatted when the row exists, 0 otherwise.
            rptFac.SetParameterValue("prmTipoRet1", FormatNumber(elemData.Rows(0).Item("retencion")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmTipoRet1", 0)
        End Try

        'prmCuotaRet1 cuota retencion partida 1
        Try
            rptFac.SetParameterValue("prmCuotaRet1", FormatNumber(elemData.Rows(0).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmCuotaRet1", 0)
        End Try


        'prmBase2 base imponible de la partida 2
        Try
            ' Slot 2 repeats slot 1's logic on Rows(1), the second-highest VAT rate in the order.
            rptFac.SetParameterValue("prmBase2", FormatNumber(elemData.Rows(1).Item("SumaDetotal")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmBase2", 0)
        End Try


        'prmTipoIva2 tipo de Iva de la partida 2
        Try
            rptFac.SetParameterValue("prmTipoIva2", FormatNumber(elemData.Rows(1).Item("iva")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmTipoIva2", 0)
        End Try

        'prmCuotaIva2 cuota de iva de la partida 2
        Try
            rptFac.SetParameterValue("prmCuotaIva2", FormatNumber(elemData.Rows(1).Item("SumaDecuotaiva")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmCuotaIva2", 0)
        End Try

        'prmTipoRe2 tipo de recargo partida 2
        'prmCuotaRe2 cuota recargo partida 2

        precargo = 0

        If elem1("recargo") <> 0 Then


            Try
                ' Writes the second group's VAT rate to the console. If that row does not exist it
                ' throws here, before recargoValor is called, and control goes to the blanking
                ' catch.
                System.Console.WriteLine(elemData.Rows(1).Item("iva"))
                precargo = modEjecuciones.recargoValor(elemData.Rows(1).Item("iva"), formatoFechaDb(elem1("fecha")), 0)
                rptFac.SetParameterValue("prmTipoRe2", precargo)
                rptFac.SetParameterValue("prmCuotaRe2", FormatNumber(((elemData.Rows(1).Item("SumaDetotal") * (precargo)) / 100), -1))
            Catch ex As Exception
                Try
                    rptFac.SetParameterValue("prmTipoRe2", "")
                Catch exs As Exception
                    rptFac.SetParameterValue("prmTipoRe2", 0)
                End Try
                Try
                    rptFac.SetParameterValue("prmCuotaRe2", "")
                Catch exs As Exception
                    rptFac.SetParameterValue("prmCuotaRe2", 0)
                End Try

            End Try
        Else
            Try
                rptFac.SetParameterValue("prmTipoRe2", "")
            Catch exs As Exception
                rptFac.SetParameterValue("prmTipoRe2", 0)
            End Try
            Try
                rptFac.SetParameterValue("prmCuotaRe2", "")
            Catch exs As Exception
                rptFac.SetParameterValue("prmCuotaRe2", 0)
            End Try

        End If

        'prmTipoRet2 tipo de retencion partida 2
        Try
            rptFac.SetParameterValue("prmTipoRet2", FormatNumber(elemData.Rows(1).Item("retencion")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmTipoRet2", 0)
        End Try


        'prmCuotaRet2 cuota retencion partida 2
        Try
            rptFac.SetParameterValue("prmCuotaRet2", FormatNumber(elemData.Rows(1).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmCuotaRet2", 0)
        End Try


        'prmBase3 base imponible de la partida 3
        Try
            ' Slot 3 reads Rows(2); orders with one or two groups reach the catch and get 0.
            rptFac.SetParameterValue("prmBase3", FormatNumber(elemData.Rows(2).Item("SumaDetotal")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmBase3", 0)
        End Try


        'prmTipoIva3 tipo de Iva de la partida 3
        Try
            rptFac.SetParameterValue("prmTipoIva3", FormatNumber(elemData.Rows(2).Item("iva")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmTipoIva3", 0)
        End Try

        'prmCuotaIva3 cuota de iva de la partida 3
        Try
            rptFac.SetParameterValue("prmCuotaIva3", FormatNumber(elemData.Rows(2).Item("SumaDecuotaiva")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmCuotaIva3", 0)
        End Try

        'prmTipoRe3 tipo de recargo partida 3
        'prmCuotaRe3 cuota recargo partida 3

        precargo = 0

        If elem1("recargo") <> 0 Then


            Try
                ' Same surcharge calculation for the third group, using the third group's own VAT
                ' rate to look up the rate.
                precargo = modEjecuciones.recargoValor(elemData.Rows(2).Item("iva"), formatoFechaDb(elem1("fecha")), 0)
                rptFac.SetParameterValue("prmTipoRe3", precargo)
                rptFac.SetParameterValue("prmCuotaRe3", FormatNumber(((elemData.Rows(2).Item("SumaDetotal") * (precargo)) / 100), -1))

            Catch ex As Exception
                Try
                    rptFac.SetParameterValue("prmTipoRe3", "")
                Catch exs As Exception
                    rptFac.SetParameterValue("prmTipoRe3", 0)
                End Try
                Try
                    rptFac.SetParameterValue("prmCuotaRe3", "")
                Catch exs As Exception
                    rptFac.SetParameterValue("prmCuotaRe3", 0)
                End Try

            End Try
        Else
            Try
                rptFac.SetParameterValue("prmTipoRe3", "")
            Catch exs As Exception
                rptFac.SetParameterValue("prmTipoRe3", 0)
            End Try
            Try
                rptFac.SetParameterValue("prmCuotaRe3", "")
            Catch exs As Exception
                rptFac.SetParameterValue("prmCuotaRe3", 0)
            End Try

        End If


        'prmTipoRet3 tipo de retencion partida 3
        Try
            rptFac.SetParameterValue("prmTipoRet3", FormatNumber(elemData.Rows(2).Item("retencion")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmTipoRet3", 0)
        End Try

        'prmCuotaRet3 cuota retencion partida 3
        Try
            rptFac.SetParameterValue("prmCuotaRet3", FormatNumber(elemData.Rows(2).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmCuotaRet3", 0)
        End Try


        'prmBase4 base imponible de la partida 4
        Try
            ' Slot 4 reads Rows(3); this is the last group shown, so a fifth rate combination
            ' never reaches the report.
            rptFac.SetParameterValue("prmBase4", FormatNumber(elemData.Rows(3).Item("SumaDetotal")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmBase4", 0)
        End Try


        'prmTipoIva4 tipo de Iva de la partida 4
        Try
            rptFac.SetParameterValue("prmTipoIva4", FormatNumber(elemData.Rows(3).Item("iva")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmTipoIva4", 0)
        End Try

        'prmCuotaIva4 cuota de iva de la partida 4
        Try
            rptFac.SetParameterValue("prmCuotaIva4", FormatNumber(elemData.Rows(3).Item("SumaDecuotaiva")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmCuotaIva4", 0)
        End Try


        'prmTipoRe4 tipo de recargo partida 4
        'prmCuotaRe4 cuota recargo partida 4

        precargo = 0

        If elem1("recargo") <> 0 Then


            Try
                ' Surcharge for the fourth group, computed exactly as in the earlier slots.
                precargo = modEjecuciones.recargoValor(elemData.Rows(3).Item("iva"), formatoFechaDb(elem1("fecha")), 0)
                rptFac.SetParameterValue("prmTipoRe4", precargo)
                rptFac.SetParameterValue("prmCuotaRe4", FormatNumber(((elemData.Rows(3).Item("SumaDetotal") * (precargo)) / 100), -1))
            Catch ex As Exception

                Try
                    rptFac.SetParameterValue("prmTipoRe4", "")
                Catch exs As Exception
                    rptFac.SetParameterValue("prmTipoRe4", 0)
                End Try
                Try
                    rptFac.SetParameterValue("prmCuotaRe4", "")
                Catch exs As Exception
                    rptFac.SetParameterValue("prmCuotaRe4", 0)
                End Try


            End Try
        Else
            Try
                rptFac.SetParameterValue("prmTipoRe4", "")
            Catch exs As Exception
                rptFac.SetParameterValue("prmTipoRe4", 0)
            End Try
            Try
                rptFac.SetParameterValue("prmCuotaRe4", "")
            Catch exs As Exception
                rptFac.SetParameterValue("prmCuotaRe4", 0)
            End Try

        End If


        'prmTipoRet4 tipo de retencion partida 4
        Try
            ' Withholding for the fourth group; 0 when the order has fewer than four groups.
            rptFac.SetParameterValue("prmTipoRet4", FormatNumber(elemData.Rows(3).Item("retencion")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmTipoRet4", 0)
        End Try

        'prmCuotaRet4 cuota retencion partida 4
        Try
            rptFac.SetParameterValue("prmCuotaRet4", FormatNumber(elemData.Rows(3).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmCuotaRet4", 0)
        End Try

        'obtener el total general del pedido
        Try
            ' The total comes from the order header, not from the grouped sums, so it shows
            ' whatever the header stores.
            rptFac.SetParameterValue("prmTotalFactura", FormatNumber(elem1("total")))
        Catch ex As Exception
            rptFac.SetParameterValue("prmTotalFactura", 0)
        End Try

        Dim esifica As String = ""
        ' The legend text is taken from the company when not null; otherwise prmLeyenda is an
        ' empty string.
        If Not IsDBNull(elem("escificacionfactura")) Then
            esifica = elem("escificacionfactura")
        End If

        rptFac.SetParameterValue("prmLeyenda", esifica)

        ' The filled report is returned to the caller, which decides whether to show, print or
        ' export it.
        Return rptFac

    End Function
End Module
