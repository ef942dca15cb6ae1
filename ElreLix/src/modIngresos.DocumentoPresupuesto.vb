' Builds a filled report object for one budget so the caller can show or print it. It reads the
' active company, the budget header joined with its activity settings, the budget's lines and the
' activity row. It turns the company and client fields into display strings and picks a report
' class from the company's billing model. It then sets that report's parameters: the formatted
' number, the date, the work or vehicle label, the client, up to four tax bases grouped by VAT and
' withholding, the total, the payment method and the legend. Every query concatenates ids straight
' into the SQL text, and the company id comes from the text of frmPrincipal.lbId.
Partial Module modIngresos

    ''' <summary>
    ''' No return type is declared, so the function returns Object. Because rptCrystal is also
    ''' declared without a type, every SetDataSource and SetParameterValue call below is late-bound
    ''' and only resolved at run time.
    ''' </summary>
    Private Function documentoPresupuesto(idPresupuesto As Integer) 'NO PUEDE IR A ToString
        'EMPRESA ACTIVA
        modConexionApp.consultar("SELECT * FROM config_empresa WHERE id=" & frmPrincipal.lbId.Text & "")

        'DATOS EMPRESA
        Dim datosEmpresa As DataRow
        ' Rows(0) throws if the common database has no company with that id, so the function
        ' cannot go on without the company row.
        datosEmpresa = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0)

        'DATOS PRESUPUESTO
        Dim datosPresupuesto As DataRow
        ' The inner join to the activities table brings in digitosNumPresupuesto and
        ' seriepresupuesto, which format the budget number further down. The activities table sits
        ' in a database whose name is built from USUARIOSERVIDOR plus "_god_comun". Rows(0) throws
        ' if the budget id does not exist or its activity row is missing.
        datosPresupuesto = modConexionServer.consultar("SELECT ing_presupuestos.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumPresupuesto, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriepresupuesto FROM ing_presupuestos JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_presupuestos.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_presupuestos.id=" & idPresupuesto & "", bdEmpresaServer).Rows(0)

        Dim dtPartidasPresupuesto As DataTable
        ' This table becomes the report's data source, so its column names must match the fields
        ' the report classes expect. ORDER BY orden keeps the lines in the order the user set.
        dtPartidasPresupuesto = modConexionServer.consultar("SELECT idpresupuesto, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, orden FROM ing_presupuestospartidas WHERE idpresupuesto=" & datosPresupuesto("id") & " ORDER BY orden", bdEmpresaServer)

        'DATOS ACTIVIDAD AL CUAL PERTENECE EL PRESUPUESTO
        Dim datosActividad As DataRow
        ' This activity row is used only for its id, which is passed to obtenerLogo in the
        ' branches that set the "img" parameter.
        datosActividad = modConexionServer.consultar("SELECT * FROM empresa_actividades WHERE id= " & datosPresupuesto("idactividad") & "", bdComunServer).Rows(0)

        'DIRECCION
        Dim direccion As String = ""
        ' Each part is appended only when non-empty, with its own separator. For example via "C/",
        ' direccion "Mayor", numero "5", piso "2" and puerta "A" give "C/ Mayor, 5 2 A".
        If datosEmpresa("via") <> "" Then direccion &= datosEmpresa("via")
        If datosEmpresa("direccion") <> "" Then direccion &= " " & datosEmpresa("direccion")
        If datosEmpresa("numero") <> "" Then direccion &= ", " & datosEmpresa("numero")
        If datosEmpresa("escalera") <> "" Then direccion &= " Esc:" & datosEmpresa("escalera")
        If datosEmpresa("piso") <> "" Then direccion &= " " & datosEmpresa("piso") & " "
        If datosEmpresa("puerta") <> "" Then direccion &= datosEmpresa("puerta")

        'CIUDAD
        Dim ciudad As String = ""
        ' For example codigopostal "46001", poblacion "Valencia", provincia "Valencia" and pais
        ' "ESPAÑA" give "46001 Valencia (Valencia) ESPAÑA". The company's country is always
        ' appended, unlike the client's at the end of the function.
        If datosEmpresa("codigopostal") <> "" Then ciudad &= datosEmpresa("codigopostal")
        If datosEmpresa("poblacion") <> "" Then ciudad &= " " & datosEmpresa("poblacion")
        If datosEmpresa("provincia") <> "" Then ciudad &= " (" & datosEmpresa("provincia") & ")"
        If datosEmpresa("pais") <> "" Then ciudad &= " " & datosEmpresa("pais")

        'CONTACTO
        Dim contacto As String = ""
        ' Only the first phone gets the "Tefl.: " prefix; each later part starts with "- " and has
        ' no space before it. For example phones "111" and "222" plus an email give "Tefl.: 111-
        ' 222- Email: ...".
        If datosEmpresa("telefono") <> "" Then contacto &= "Tefl.: " & datosEmpresa("telefono")
        If datosEmpresa("telefono2") <> "" Then contacto &= "- " & datosEmpresa("telefono2")
        If datosEmpresa("fax") <> "" Then contacto &= "- Fax: " & datosEmpresa("fax")
        If datosEmpresa("email") <> "" Then contacto &= "- Email: " & datosEmpresa("email")

        'REGISTRO
        Dim registro As String = ""
        ' Registry data is built only when provinciaregistro is filled in; otherwise registro
        ' stays empty. That also decides whether the Case Else of "Personalizada 2" adds its name
        ' and CIF prefix.
        If datosEmpresa("provinciaregistro") <> "" Then
            registro &= datosEmpresa("provinciaregistro")
            If datosEmpresa("tomo") <> "" Then registro &= " - Tomo: " & datosEmpresa("tomo")
            If datosEmpresa("libro") <> "" Then registro &= " - Libro: " & datosEmpresa("libro")
            If datosEmpresa("seccion") <> "" Then registro &= " - Sección: " & datosEmpresa("seccion")
            If datosEmpresa("folio") <> "" Then registro &= " - Folio: " & " " & datosEmpresa("folio")
            If datosEmpresa("hoja") <> "" Then registro &= " - Hoja " & datosEmpresa("hoja")
            If datosEmpresa("inscripcion") <> "" Then registro &= " - Inscripción: " & " " & datosEmpresa("inscripcion")
            Dim fecharegistro As String = ""
            ' Unlike the other company fields, fecharegistro is checked for DBNull first. Its
            ' value is then converted to a string by implicit conversion.
            If Not IsDBNull(datosEmpresa("fecharegistro")) Then fecharegistro = datosEmpresa("fecharegistro")
            If fecharegistro <> "" Then registro &= " - con fecha: " & " " & fecharegistro
        End If

        'SELECCIONAR REPORT EN BASE AL TIPO DE FACTURA ELEGIDO
        Dim rptCrystal
        ' --- CIF y nº RI ---
        Dim cifempresa As String = datosEmpresa("cif")
        ' cifempresa carries the industrial registry number for display. registroIndustrial keeps
        ' the bare value, which only the company-50 report variant receives as prmRea.
        If datosEmpresa("reg_industrial") <> "" Then cifempresa &= " / Nº Registro Industrial: " & datosEmpresa("reg_industrial")
        Dim registroIndustrial As String = datosEmpresa("reg_industrial")

        'MODELO DE FACTURACIÓN
        Dim modeloFacturacion As String = ""
        ' A null model leaves the string empty, which falls to Case Else below. That branch sets
        ' up the report exactly as "Por defecto" does.
        If Not IsDBNull(datosEmpresa("modeloFactura")) Then modeloFacturacion = datosEmpresa("modeloFactura")


        ' The branches differ in which report class they create and how they pass company data.
        ' "Por defecto" and Case Else join address, city and contact into one parameter with " -
        ' ". "Personalizada 1" passes them separately. "Personalizada 2" sets no "img" logo
        ' parameter and blanks name, CIF and address, leaving prmRegistro to carry the company
        ' identity.
        Select Case modeloFacturacion
            Case "Por defecto"
                rptCrystal = New rptPresupuesto()

                rptCrystal.SetDataSource(dtPartidasPresupuesto)
                rptCrystal.SetParameterValue("img", obtenerLogo(CInt(datosActividad("id"))))

                rptCrystal.SetParameterValue("prmNombreEmpresa", datosEmpresa("nombre") & " " & datosEmpresa("apellido1") & " " & datosEmpresa("apellido2"))
                rptCrystal.SetParameterValue("prmCifEmpresa", cifempresa)
                rptCrystal.SetParameterValue("prmDireccionEmpresa", direccion & " - " & ciudad & " - " & contacto)
                rptCrystal.SetParameterValue("prmRegistro", registro)

            Case "Personalizada 1"
                rptCrystal = New rptPresupuesto1()

                rptCrystal.SetDataSource(dtPartidasPresupuesto)
                rptCrystal.SetParameterValue("img", obtenerLogo(CInt(datosActividad("id"))))

                rptCrystal.SetParameterValue("prmNombreEmpresa", datosEmpresa("nombre") & " " & datosEmpresa("apellido1") & " " & datosEmpresa("apellido2"))
                rptCrystal.SetParameterValue("prmCifEmpresa", cifempresa)
                rptCrystal.SetParameterValue("prmDireccionEmpresa", direccion)
                rptCrystal.SetParameterValue("prmPoblacionEmpresa", ciudad)
                rptCrystal.SetParameterValue("prmContactoEmpresa", contacto)
                rptCrystal.SetParameterValue("prmRegistro", registro)

            Case "Personalizada 2"
                ' ToString.Trim removes the trailing spaces left when apellido1 or apellido2 are
                ' empty. For example "Nombre" with two empty surnames becomes "Nombre", not
                ' "Nombre  ".
                Dim nombreFiscalEmpresa As String = (datosEmpresa("nombre") & " " & datosEmpresa("apellido1") & " " & datosEmpresa("apellido2")).ToString.Trim
                ' For company id 50 a separate report class is used: the registry line is replaced
                ' by the fiscal name, and the industrial registry number goes in its own prmRea
                ' parameter.
                Select Case IDEMPRESAACTIVA
                    Case 50
                        rptCrystal = New rptPresupuesto2_rod()

                        rptCrystal.SetDataSource(dtPartidasPresupuesto)
                        registro = nombreFiscalEmpresa
                        rptCrystal.SetParameterValue("prmRea", registroIndustrial)
                    Case Else
                        rptCrystal = New rptPresupuesto2()

                        rptCrystal.SetDataSource(dtPartidasPresupuesto)
                        ' The prefix is added only when a registry text exists, and cifempresa is
                        ' joined to it with no separator. For example name "Nombre", CIF
                        ' "B00000000" and registro "Valencia - Tomo: 10" give " | Nombre -
                        ' B00000000Valencia - Tomo: 10".
                        If registro <> "" Then registro = " | " & nombreFiscalEmpresa & " - " & cifempresa & registro
                End Select
                ' These four parameters are set after the inner Select, so both "Personalizada 2"
                ' report classes receive them.
                rptCrystal.SetParameterValue("prmRegistro", registro)
                rptCrystal.SetParameterValue("prmNombreEmpresa", "")
                rptCrystal.SetParameterValue("prmCifEmpresa", "")
                rptCrystal.SetParameterValue("prmDireccionEmpresa", "")
            Case Else
                rptCrystal = New rptPresupuesto()

                rptCrystal.SetDataSource(dtPartidasPresupuesto)
                rptCrystal.SetParameterValue("img", obtenerLogo(CInt(datosActividad("id"))))

                rptCrystal.SetParameterValue("prmNombreEmpresa", datosEmpresa("nombre") & " " & datosEmpresa("apellido1") & " " & datosEmpresa("apellido2"))
                rptCrystal.SetParameterValue("prmCifEmpresa", cifempresa)
                rptCrystal.SetParameterValue("prmDireccionEmpresa", direccion & " - " & ciudad & " - " & contacto)
                rptCrystal.SetParameterValue("prmRegistro", registro)
        End Select

        ' The common code from here to the end applies to whichever report class was chosen above,
        ' so every class must declare the parameters set below.
        Dim numeroPresupuesto As String = datosPresupuesto("numero")

        ' formatoNumeroDigitos is called only when the activity asks for more digits than the
        ' stored number has. For example "7" with 4 digits is passed to it, while "12345" with 4
        ' digits is kept as is.
        If datosPresupuesto("digitosNumPresupuesto") > numeroPresupuesto.Length Then
            numeroPresupuesto = formatoNumeroDigitos(numeroPresupuesto, datosPresupuesto("digitosNumPresupuesto"))
        End If

        Dim serieNumeroPresupuesto As String = ""
        If Not IsDBNull(datosPresupuesto("seriepresupuesto")) Then serieNumeroPresupuesto = datosPresupuesto("seriepresupuesto")

        If serieNumeroPresupuesto <> "" Then
            ' The empty check above comes first because Substring(Length - 1, 1) would throw on an
            ' empty string. When the activity's series setting ends in "_", the budget's serie
            ' goes before the number; otherwise it goes after. For example serie "A" and number
            ' "0007" give "A0007" in the first case and "0007A" in the second.
            If serieNumeroPresupuesto.Substring(serieNumeroPresupuesto.Length - 1, 1) = "_" Then
                rptCrystal.SetParameterValue("prmNumero", datosPresupuesto("serie") & numeroPresupuesto)
            Else
                rptCrystal.SetParameterValue("prmNumero", numeroPresupuesto & datosPresupuesto("serie"))
            End If
        Else
            rptCrystal.SetParameterValue("prmNumero", numeroPresupuesto & datosPresupuesto("serie"))
        End If

        rptCrystal.SetParameterValue("prmFecha", datosPresupuesto("fecha"))

        Dim obraDocumento As String = ""
        Dim lbObraDocumento As String = ""
        ' A null obra leaves both label and value empty, so the report shows nothing there.
        ' Otherwise the label is "Obra:", or "Vehìculo:" when destino is "mecanica".
        If Not IsDBNull(datosPresupuesto("obra")) Then
            lbObraDocumento = "Obra:"
            If datosPresupuesto("destino") = "mecanica" Then lbObraDocumento = "Vehìculo:"
            obraDocumento = datosPresupuesto("obra")
        End If
        rptCrystal.SetParameterValue("prmLbObra", lbObraDocumento)
        rptCrystal.SetParameterValue("prmObra", obraDocumento)

        'si no hay cliente local asociado al presupuesto, se usan los datos de cliente
        If datosPresupuesto("idclientelocal") = 0 Then
            ' Without a local client only the free-text client name is shown. The address, city
            ' and CIF parameters are still set to empty strings because the report needs a value
            ' for each of them.
            rptCrystal.SetParameterValue("prmNombreCliente", datosPresupuesto("cliente"))
            rptCrystal.SetParameterValue("prmDireccionCliente", "")
            rptCrystal.SetParameterValue("prmPoblacionCliente", "")
            rptCrystal.SetParameterValue("prmCifCliente", "")
        Else
            'DATOS CLIENTE LOCAL 
            Dim drClienteLocal As DataRow
            ' The join to ing_clientes supplies the CIF, which the local client row does not
            ' carry. Rows(0) throws if the local client id has no row or its parent client is
            ' missing.
            drClienteLocal = modConexionServer.consultar("SELECT ing_clientes_locales.*, ing_clientes.cif FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.id=" & datosPresupuesto("idclientelocal") & "", bdEmpresaServer).Rows(0)

            rptCrystal.SetParameterValue("prmNombreCliente", drClienteLocal("nombrecomercial"))

            'DIRECCION CLIENTE
            Dim direccionCliente As String = ""
            If drClienteLocal("via") <> "" Then direccionCliente = drClienteLocal("via")
            If drClienteLocal("direccion") <> "" Then direccionCliente &= " " & drClienteLocal("direccion")
            If drClienteLocal("numero") <> "" Then direccionCliente &= ", " & drClienteLocal("numero")
            If drClienteLocal("escalera") <> "" Then direccionCliente &= " Esc:" & drClienteLocal("escalera")
            ' The client address joins piso with " - " and appends puerta directly, unlike the
            ' company format. For example piso "2" and puerta "A" give " - 2A".
            If drClienteLocal("piso") <> "" Then direccionCliente &= " - " & drClienteLocal("piso")
            If drClienteLocal("puerta") <> "" Then direccionCliente &= drClienteLocal("puerta")
            rptCrystal.SetParameterValue("prmDireccionCliente", direccionCliente)

            'CIUDAD
            Dim ciudadCliente As String = ""
            If drClienteLocal("codigopostal") <> "" Then ciudadCliente = drClienteLocal("codigopostal")
            If drClienteLocal("poblacion") <> "" Then ciudadCliente &= " " & drClienteLocal("poblacion")
            If drClienteLocal("provincia") <> "" Then ciudadCliente &= " (" & drClienteLocal("provincia") & ")"
            ' The client's country is omitted when it is "ESPAÑA". And, not AndAlso, is used, so
            ' both comparisons are always evaluated.
            If drClienteLocal("pais") <> "" And drClienteLocal("pais") <> "ESPAÑA" Then ciudadCliente &= " " & drClienteLocal("pais")
            rptCrystal.SetParameterValue("prmPoblacionCliente", ciudadCliente)

            rptCrystal.SetParameterValue("prmCifCliente", drClienteLocal("cif"))
        End If

        'BASES DE CALCULO
        Dim dtBases As DataTable
        ' Lines are grouped by VAT and withholding rate. HAVING restricts the groups to this
        ' budget, and ORDER BY iva DESC puts the highest VAT rate in slot 1. For example lines at
        ' 21% and 10% give two rows, so slot 1 holds the 21% base and slot 2 the 10% base. Only
        ' four slots exist in the report; any further groups are not shown.
        dtBases = modConexionServer.consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idpresupuesto FROM ing_presupuestospartidas  GROUP BY iva, retencion, idpresupuesto HAVING idpresupuesto=" & datosPresupuesto("id") & " ORDER BY iva DESC", bdEmpresaServer)

        Try
            ' ElementAtOrDefault returns Nothing past the last row, so .Item then throws and the
            ' Catch sets 0. An empty slot therefore shows 0, not a blank. FormatNumber uses the
            ' regional settings for separators and decimals.
            rptCrystal.SetParameterValue("prmBase1", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(0).Item("SumaDetotal")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmBase1", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoIva1", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(0).Item("iva")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoIva1", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaIva1", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(0).Item("SumaDecuotaiva")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaIva1", 0)
        End Try
        Try
            ' The surcharge parameters are always set to an empty string. Their Catch only runs if
            ' setting the parameter itself fails.
            rptCrystal.SetParameterValue("prmTipoRe1", "")
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoRe1", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaRe1", "")
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaRe1", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoRet1", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(0).Item("retencion")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoRet1", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaRet1", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(0).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaRet1", 0)
        End Try
        '''''''''''''''''''''''''''''''''''''''''''''''''''

        Try
            ' Slot 2 follows the same pattern with the second group row; it falls back to 0 when
            ' the budget has only one VAT and withholding group.
            rptCrystal.SetParameterValue("prmBase2", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(1).Item("SumaDetotal")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmBase2", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoIva2", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(1).Item("iva")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoIva2", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaIva2", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(1).Item("SumaDecuotaiva")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaIva2", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoRe2", "")
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoRe2", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaRe2", "")
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaRe2", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoRet2", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(1).Item("retencion")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoRet2", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaRet2", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(1).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaRet2", 0)
        End Try

        '''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            ' Slot 3 uses the third group row; it shows 0 unless the budget has at least three
            ' groups.
            rptCrystal.SetParameterValue("prmBase3", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(2).Item("SumaDetotal")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmBase3", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoIva3", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(2).Item("iva")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoIva3", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaIva3", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(2).Item("SumaDecuotaiva")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaIva3", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoRe3", "")
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoRe3", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaRe3", "")
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaRe3", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoRet3", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(2).Item("retencion")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoRet3", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaRet3", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(2).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaRet3", 0)
        End Try

        '''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            ' Slot 4 uses the fourth group row; any group beyond the fourth has no report slot and
            ' does not appear.
            rptCrystal.SetParameterValue("prmBase4", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(3).Item("SumaDetotal")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmBase4", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoIva4", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(3).Item("iva")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoIva4", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaIva4", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(3).Item("SumaDecuotaiva")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaIva4", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoRe4", "")
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoRe4", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaRe4", "")
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaRe4", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmTipoRet4", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(3).Item("retencion")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTipoRet4", 0)
        End Try
        Try
            rptCrystal.SetParameterValue("prmCuotaRet4", FormatNumber(dtBases.AsEnumerable.ElementAtOrDefault(3).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmCuotaRet4", 0)
        End Try

        Try
            ' The total is taken from the budget header, not summed from the bases, and falls back
            ' to 0 if formatting it throws.
            rptCrystal.SetParameterValue("prmTotalpresupuesto", FormatNumber(datosPresupuesto("total")))
        Catch ex As Exception
            rptCrystal.SetParameterValue("prmTotalpresupuesto", 0)
        End Try

        rptCrystal.SetParameterValue("prmFormaPago", datosPresupuesto("formapago"))


        Dim subTotal As Double
        subTotal = datosPresupuesto("total")

        Dim leyenda As String
        ' ToString turns a null legend into an empty string, so the report always receives a
        ' value.
        leyenda = datosEmpresa("escificacionpresupuesto").ToString()
        rptCrystal.SetParameterValue("prmLeyenda", leyenda)
        ' The caller receives the fully set-up report as a late-bound Object.
        Return rptCrystal
    End Function

End Module
