' Turns a sales agent's commission lines into a self-billed invoice stored in the company
' database, and renders invoices, invoice listings and commission statements as Crystal Reports
' documents. generarAutofactura writes the invoice header, then its lines, then the header totals,
' and finally marks the commissions as invoiced. It returns the new invoice id, which facturaPdf
' and imprimirFactura then take. Each output routine gets its report from a private builder
' function, then either exports it to a PDF file or prints it to the printer held in the
' module-level PrinterSettings, and closes the report afterwards.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports ElreLix.InformesCrystal

Module modComerciales
    ''' <summary>
    ''' Created once with default PrinterSettings; the three print routines read only its
    ''' PrinterName and assign it to the report before printing.
    ''' </summary>
    Dim impresorapredeterminada As PrinterSettings = New PrinterSettings()


    ''' <summary>
    ''' Builds one invoice for one agent from the lines of one commission settlement and returns the
    ''' new invoice id. The order of steps is required: the header must exist before its id can be
    ''' read, the lines need that id, and the header totals are summed from the stored lines.
    ''' </summary>
    Friend Function generarAutofactura(idComision As Integer, idComercial As Integer) As Integer
        ' Indexing Rows(0) fails if no agent has this id, so the agent must exist before an
        ' invoice is generated.
        Dim comercial As DataRow = modConexionServer.consultar("SELECT * FROM rrhh_comerciales WHERE id=" & idComercial & "", bdEmpresaServer).Rows(0)
        ' Selects exactly the rows that are marked as invoiced at the end of the method, since
        ' both use the same settlement and agent filter.
        Dim comisiones As DataTable = modConexionServer.consultar("SELECT * FROM rrhh_comisionesComercialespartidas WHERE idComisionComercial=" & idComision & " AND idComercial=" & idComercial & "", bdEmpresaServer)

        ' This one timestamp gives both the invoice date and the date used to look up the VAT rate
        ' for every line.
        Dim fecha As DateTime = Date.Now()
        Dim ejecucion As Integer = fecha.Year

        ' Numbering runs per agent and per series. For example, if series A already has numbers 1
        ' to 7 for this agent, the new number is 8; with no previous invoice, IFNULL turns the
        ' empty MAX into 0 and the result is 1.
        Dim numero As Integer = modConexionServer.consultar("SELECT IFNULL(MAX(numero),0)+1 FROM rrhh_Comercialesfacturas WHERE idComercial=@p0 AND serie=@p1", bdEmpresaServer, idComercial, comercial.Item("serie")).Rows(0)(0)
        Dim serie As String = comercial.Item("serie")
        ' Payment terms and IBAN are copied from the agent into the invoice header, so the stored
        ' invoice keeps the values that applied when it was issued.
        Dim pago1 As String = comercial.Item("pago1")
        Dim pago2 As String = comercial.Item("pago2")
        Dim pago3 As String = comercial.Item("pago3")
        Dim pago4 As String = comercial.Item("pago4")
        Dim iban As String = comercial.Item("iban")

        Dim formapago As String = comercial.Item("formapago")
        ' The header is inserted without amounts; base, VAT, retention and total are filled in
        ' after the lines exist. The date goes through ToShortDateString first, so no time of day
        ' is stored.
        modConexionServer.execSql("INSERT INTO rrhh_Comercialesfacturas (fecha, numero, serie, idComercial, formapago, pago1, pago2, pago3, pago4, iban) VALUES ('" & modFunciones_comunes.formatoFechaDb(fecha.ToShortDateString) & "', " & numero & ", '" & MySqlHelper.EscapeString(serie) & "', " & idComercial & ", '" & MySqlHelper.EscapeString(formapago) & "', '" & MySqlHelper.EscapeString(pago1) & "', '" & MySqlHelper.EscapeString(pago2) & "', '" & MySqlHelper.EscapeString(pago3) & "', '" & MySqlHelper.EscapeString(pago4) & "', '" & MySqlHelper.EscapeString(iban) & "')", bdEmpresaServer)
        ' Takes the highest id with this agent, series and number as the new invoice's id, so it
        ' must run after the header insert above.
        Dim idfactura As Integer = modConexionServer.consultar("SELECT MAX(id) FROM rrhh_Comercialesfacturas WHERE idComercial=@p0 AND numero=@p1 AND serie=@p2", bdEmpresaServer, idComercial, numero, serie).Rows(0)(0)

        Dim descripcion As String
        Dim cantidad As Decimal
        Dim base As Decimal
        Dim total As Decimal
        Dim iva As Decimal
        Dim cuotaiva As Decimal

        ' The loop index becomes the line's orden value, so lines keep the order of the commission
        ' table, starting at 0.
        For i = 0 To comisiones.Rows.Count - 1

            ' The line text is the client name, followed by the sponsor in parentheses when one is
            ' set, for example "Client (Sponsor)".
            descripcion = comisiones.Rows(i).Item("cliente")
            If comisiones.Rows(i).Item("patrocinador") <> "" Then
                descripcion = descripcion & " (" & comisiones.Rows(i).Item("patrocinador") & ")"
            End If

            ' Quantity is fixed at one, so price, subtotal and total all equal the commission
            ' amount.
            cantidad = Decimal.One
            base = comisiones.Rows(i).Item("comision")
            total = cantidad * base ' antes hacíamos total = base, actualmente tanto en alta como en modificación hay un check que te permite decidir si le aplicas iva o no, aquí tiene que aplicarle siempre
            ' The rate is read as a percentage for the GENERAL VAT type at the invoice date. For
            ' example, a commission of 200 at a rate of 21 gives a VAT amount of 200 × 21 / 100 =
            ' 42.
            iva = modEjecuciones.ivaValor("GENERAL", modFunciones_comunes.formatoFechaDb(fecha))
            cuotaiva = (total * iva) / 100

            ' Discount and retention are written as 0.00, so invoices created here always total
            ' base plus VAT.
            modConexionServer.execSql("INSERT INTO rrhh_Comercialesfacturaspartidas (orden, idfactura, referencia, concepto, detalle, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (" & i & ", " & idfactura & ", '', '" & MySqlHelper.EscapeString(descripcion) & "', '', '" & modFunciones_comunes.formatoDecimalDb(cantidad) & "', '" & modFunciones_comunes.formatoDecimalDb(base) & "', '" & modFunciones_comunes.formatoDecimalDb(total) & "', '0.00', '" & modFunciones_comunes.formatoDecimalDb(total) & "', '" & modFunciones_comunes.formatoDecimalDb(iva) & "', '" & modFunciones_comunes.formatoDecimalDb(cuotaiva) & "', '0.00', '0.00')", bdEmpresaServer)
        Next

        ' Totals are re-read from the stored lines rather than accumulated in the loop. For
        ' example, lines of 200 and 100 at 21 give a base of 300, VAT of 63, retention of 0 and a
        ' total of 363.
        Dim tbbaseimprv As DataRow = modConexionServer.consultar("SELECT SUM(total) base, SUM(cuotaiva) iva, SUM(cuotaretencion) retencion, SUM(total)+SUM(cuotaiva)-SUM(cuotaretencion) total  FROM rrhh_Comercialesfacturaspartidas WHERE idfactura=" & idfactura & "", bdEmpresaServer).Rows(0)
        modConexionServer.execSql("UPDATE rrhh_Comercialesfacturas SET  base='" & modFunciones_comunes.formatoDecimalDb(tbbaseimprv.Item("base")) & "', iva='" & modFunciones_comunes.formatoDecimalDb(tbbaseimprv.Item("iva")) & "', retencion='" & modFunciones_comunes.formatoDecimalDb(tbbaseimprv.Item("retencion")) & "', total='" & modFunciones_comunes.formatoDecimalDb(tbbaseimprv.Item("total")) & "' WHERE id=" & idfactura & "", bdEmpresaServer)

        ' Tags every commission line of this settlement with FACT_ followed by the invoice id, for
        ' example FACT_15, linking the lines to the invoice that billed them.
        modConexionServer.execSql("UPDATE rrhh_comisionesComercialespartidas SET situacion='FACT_" & idfactura & "' WHERE idComisionComercial=" & idComision & " AND idComercial=" & idComercial & "", bdEmpresaServer)

        Return idfactura

    End Function

    ' documentos
    Friend Sub facturaPdf(idfactura As Integer, ruta As String)

        ' Builds the invoice report, exports it as a PDF to the full file path in ruta, and then
        ' closes the report.
        Dim opcionesDiscodestino As New DiskFileDestinationOptions ' opciones donde se exporta
        Dim opcions As New PdfRtfWordFormatOptions
        Dim informe = documentoFactura(idfactura)

        opcionesDiscodestino.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = opcionesDiscodestino
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Object, and callers reach ExportOptions and
    ''' PrintOptions through late binding. On this self-billed invoice the agent is shown as the
    ''' issuer and the active company as the customer.
    ''' </summary>
    Private Function documentoFactura(idfactura As Integer)

        ' The agent is found through the invoice's idComercial, so this only needs the invoice id.
        Dim comercial As DataRow = modConexionServer.consultar("SELECT rrhh_comerciales.* FROM rrhh_comerciales JOIN rrhh_Comercialesfacturas ON rrhh_comerciales.id=rrhh_Comercialesfacturas.idComercial WHERE rrhh_Comercialesfacturas.id=" & idfactura & "", bdEmpresaServer).Rows(0)
        Dim empresa As DataRow = modConexionServer.consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)
        Dim factura As DataRow = modConexionServer.consultar("SELECT * FROM rrhh_Comercialesfacturas WHERE id = " & idfactura & " ", bdEmpresaServer).Rows(0)
        Dim partidas As DataTable = modConexionServer.consultar("SELECT * FROM rrhh_Comercialesfacturaspartidas WHERE idfactura=" & idfactura & "", bdEmpresaServer)
        ' Groups the lines by VAT rate and retention rate, highest VAT first. Each group fills one
        ' of the four summary slots set further down, so only the first four groups reach the
        ' report.
        Dim bases As DataTable = modConexionServer.consultar("SELECT SUM(total) bases, iva, SUM(cuotaiva) cuotasIva, retencion, SUM(cuotaretencion)cuotasRetencion FROM rrhh_Comercialesfacturaspartidas WHERE idfactura =" & idfactura & " GROUP BY iva, retencion ORDER BY iva DESC", bdEmpresaServer)

        ' creamos la variable dirección para que ponga via+direccion+numero+escalera+piso+puerta
        Dim direccion As String = ""
        ' The issuer's street line is built from via, direccion, numero, escalera, piso and
        ' puerta, for example "C/ Mayor, 3 2B"; puerta is added without a space. The Trim removes
        ' the leading space when via is empty.
        If comercial.Item("via") <> "" Then
            direccion &= comercial.Item("via")
        End If

        If comercial.Item("direccion") <> "" Then
            direccion = (direccion & " " & comercial.Item("direccion")).ToString.Trim
        End If

        If comercial.Item("numero") <> "" Then
            direccion &= ", " & comercial.Item("numero")
        End If

        If comercial.Item("escalera") <> "" Then
            direccion &= " " & comercial.Item("escalera")
        End If

        If comercial.Item("piso") <> "" Then
            direccion &= " " & comercial.Item("piso")
        End If

        If comercial.Item("puerta") <> "" Then
            direccion &= comercial.Item("puerta")
        End If

        ' The issuer's second address line has the form "postcode town (province) country". Empty
        ' parts are skipped, and the country is added whenever it is set.
        Dim direccion1 As String = ""
        If comercial.Item("codigopostal") <> "" Then
            direccion1 &= comercial.Item("codigopostal")
        End If

        If comercial.Item("poblacion") <> "" Then
            direccion1 &= " " & comercial.Item("poblacion")
        End If

        If comercial.Item("provincia") <> "" Then
            direccion1 &= " (" & comercial.Item("provincia") & ")"
        End If

        If comercial.Item("pais") <> "" Then
            direccion1 &= " " & comercial.Item("pais")
        End If

        '' direcciones cliente
        Dim rutacomercial As String
        Dim obra As String
        Dim ubicacion As String
        Dim codigopostal As String = ""
        Dim poblacion As String
        Dim provincia As String
        Dim pais As String


        ' The invoice lines are the report's data source. Every parameter set below is matched by
        ' name against the report definition.
        Dim documento As New rptFactura

        documento.SetDataSource(partidas)
        ' parámetros
        'cabecera
        documento.SetParameterValue("img", "")
        ' The issuer fields come from the agent: full name, tax id and the two address lines
        ' joined with " - ".
        documento.SetParameterValue("prmNombreEmpresa", comercial.Item("nombre") & " " & comercial.Item("apellido1") & " " & comercial.Item("apellido2"))
        documento.SetParameterValue("prmCifEmpresa", comercial.Item("cif"))
        documento.SetParameterValue("prmDireccionEmpresa", direccion & " - " & direccion1)
        documento.SetParameterValue("prmRegistro", "")
        documento.SetParameterValue("prmFecha", factura.Item("fecha"))
        ' Number and series are joined with no separator, so number 8 in series A prints as "8A".
        documento.SetParameterValue("prmNumero", factura.Item("numero") & factura.Item("serie"))
        'cliente
        documento.SetParameterValue("prmNombreCliente", empresa.Item("nombre") & " " & empresa.Item("apellido1") & " " & empresa.Item("apellido2"))

        ' Each company field is checked for DBNull before it is compared, and empty fields are
        ' skipped. Escalera gets an "Esc:" prefix and piso gets " - ", giving for example "C/
        ' Mayor, 3 Esc:B - 2A".
        If Not IsDBNull(empresa.Item("via")) Then
            If empresa.Item("via") <> "" Then
                ubicacion = empresa.Item("via")
            Else
                ubicacion = ""
            End If
        Else
            ubicacion = ""
        End If

        If Not IsDBNull(empresa.Item("direccion")) Then
            If empresa.Item("direccion") <> "" Then
                ubicacion &= " " & empresa.Item("direccion")
            End If
        End If
        If Not IsDBNull(empresa.Item("numero")) Then
            If empresa.Item("numero") <> "" Then
                ubicacion &= ", " & empresa.Item("numero")
            End If
        End If
        If Not IsDBNull(empresa.Item("escalera")) Then
            If empresa.Item("escalera") <> "" Then
                ubicacion &= " Esc:" & empresa.Item("escalera")
            End If
        End If
        If Not IsDBNull(empresa.Item("piso")) Then
            If empresa.Item("piso") <> "" Then
                ubicacion &= " - " & empresa.Item("piso")
            End If
        End If
        If Not IsDBNull(empresa.Item("puerta")) Then
            If empresa.Item("puerta") <> "" Then
                ubicacion &= empresa.Item("puerta")
            End If
        End If
        documento.SetParameterValue("prmDireccionCliente", ubicacion)

        ' The customer's town line follows the same pattern as the issuer's, except that the
        ' country is left out when it is ESPAÑA.
        If Not IsDBNull(empresa.Item("codigopostal")) Then
            If empresa.Item("codigopostal") <> "" Then
                codigopostal = empresa.Item("codigopostal")
            End If
        End If
        If Not IsDBNull(empresa.Item("poblacion")) Then
            If empresa.Item("poblacion") <> "" Then
                codigopostal &= " " & empresa.Item("poblacion")
            End If
        End If
        If Not IsDBNull(empresa.Item("provincia")) Then
            If empresa.Item("provincia") <> "" Then
                codigopostal &= " (" & empresa.Item("provincia") & ")"
            End If
        End If
        If Not IsDBNull(empresa.Item("pais")) Then
            If empresa.Item("pais") <> "" And empresa.Item("pais") <> "ESPAÑA" Then
                codigopostal &= " " & empresa.Item("pais")
            End If
        End If
        documento.SetParameterValue("prmPoblacionCliente", codigopostal)
        documento.SetParameterValue("prmCifCliente", "CIF: " & empresa.Item("cif"))
        documento.SetParameterValue("prmRuta", "")
        documento.SetParameterValue("prmObra", "")
        documento.SetParameterValue("prmMencion", "")

        ' Decimals start at zero, so any summary slot without a matching VAT group prints as 0.
        Dim base1, tipoiva1, cuotaiva1, tiporecargo1, cuotarecargo1, tiporetencion1, cuotaretencion1 As Decimal

        ' Slot 1 holds the group with the highest VAT rate; the equivalence surcharge type and
        ' amount are always passed as 0.
        If bases.Rows.Count > 0 Then
            base1 = bases.Rows(0).Item("bases")
            tipoiva1 = bases.Rows(0).Item("iva")
            cuotaiva1 = bases.Rows(0).Item("cuotasIva")
            tiporetencion1 = bases.Rows(0).Item("retencion")
            cuotaretencion1 = bases.Rows(0).Item("cuotasRetencion")
        End If

        ' A digit count of -1 makes FormatNumber use the regional default number of decimals.
        documento.SetParameterValue("prmBase1", FormatNumber(base1, -1))
        documento.SetParameterValue("prmTipoIva1", FormatNumber(tipoiva1, -1))
        documento.SetParameterValue("prmCuotaIva1", FormatNumber(cuotaiva1, -1))
        documento.SetParameterValue("prmTipoRe1", FormatNumber(0, -1))
        documento.SetParameterValue("prmCuotaRe1", FormatNumber(0, -1))
        documento.SetParameterValue("prmTipoRet1", FormatNumber(tiporetencion1, -1))
        documento.SetParameterValue("prmCuotaRet1", FormatNumber(cuotaretencion1, -1))

        Dim base2, tipoiva2, cuotaiva2, tiporecargo2, cuotarecargo2, tiporetencion2, cuotaretencion2 As Decimal

        ' Slot 2 is filled only when there are at least two VAT and retention groups.
        If bases.Rows.Count > 1 Then
            base2 = bases.Rows(1).Item("bases")
            tipoiva2 = bases.Rows(1).Item("iva")
            cuotaiva2 = bases.Rows(1).Item("cuotasIva")
            tiporetencion2 = bases.Rows(1).Item("retencion")
            cuotaretencion2 = bases.Rows(1).Item("cuotasRetencion")
        End If

        documento.SetParameterValue("prmBase2", FormatNumber(base2, -1))
        documento.SetParameterValue("prmTipoIva2", FormatNumber(tipoiva2, -1))
        documento.SetParameterValue("prmCuotaIva2", FormatNumber(cuotaiva2, -1))
        documento.SetParameterValue("prmTipoRe2", FormatNumber(0, -1))
        documento.SetParameterValue("prmCuotaRe2", FormatNumber(0, -1))
        documento.SetParameterValue("prmTipoRet2", FormatNumber(tiporetencion2, -1))
        documento.SetParameterValue("prmCuotaRet2", FormatNumber(cuotaretencion2, -1))

        Dim base3, tipoiva3, cuotaiva3, tiporecargo3, cuotarecargo3, tiporetencion3, cuotaretencion3 As Decimal

        ' Slot 3 is filled only when there are at least three groups.
        If bases.Rows.Count > 2 Then
            base3 = bases.Rows(2).Item("bases")
            tipoiva3 = bases.Rows(2).Item("iva")
            cuotaiva3 = bases.Rows(2).Item("cuotasIva")
            tiporetencion3 = bases.Rows(2).Item("retencion")
            cuotaretencion3 = bases.Rows(2).Item("cuotasRetencion")
        End If

        documento.SetParameterValue("prmBase3", FormatNumber(base3, -1))
        documento.SetParameterValue("prmTipoIva3", FormatNumber(tipoiva3, -1))
        documento.SetParameterValue("prmCuotaIva3", FormatNumber(cuotaiva3, -1))
        documento.SetParameterValue("prmTipoRe3", FormatNumber(0, -1))
        documento.SetParameterValue("prmCuotaRe3", FormatNumber(0, -1))
        documento.SetParameterValue("prmTipoRet3", FormatNumber(tiporetencion3, -1))
        documento.SetParameterValue("prmCuotaRet3", FormatNumber(cuotaretencion3, -1))

        Dim base4, tipoiva4, cuotaiva4, tiporecargo4, cuotarecargo4, tiporetencion4, cuotaretencion4 As Decimal

        ' Slot 4 is the last one passed to the report; it takes the fourth group when there is
        ' one.
        If bases.Rows.Count > 3 Then
            base4 = bases.Rows(3).Item("bases")
            tipoiva4 = bases.Rows(3).Item("iva")
            cuotaiva4 = bases.Rows(3).Item("cuotasIva")
            tiporetencion4 = bases.Rows(3).Item("retencion")
            cuotaretencion4 = bases.Rows(3).Item("cuotasRetencion")
        End If

        documento.SetParameterValue("prmBase4", FormatNumber(base4, -1))

        documento.SetParameterValue("prmTipoIva4", FormatNumber(tipoiva4, -1))

        documento.SetParameterValue("prmCuotaIva4", FormatNumber(cuotaiva4, -1))

        documento.SetParameterValue("prmTipoRe4", FormatNumber(0, -1))
        documento.SetParameterValue("prmCuotaRe4", FormatNumber(0, -1))
        documento.SetParameterValue("prmTipoRet4", FormatNumber(tiporetencion4, -1))
        documento.SetParameterValue("prmCuotaRet4", FormatNumber(cuotaretencion4, -1))

        ' el total tiene que ser el total de la factura para que incluya la retención
        documento.SetParameterValue("prmTotalFactura", FormatNumber(factura.Item("total"), -1))

        ' Only the payment method is printed; the four payment lines and the legend are passed as
        ' empty text.
        documento.SetParameterValue("prmFormaPago", factura.Item("formapago"))
        documento.SetParameterValue("prmPago1", "")
        documento.SetParameterValue("prmPago2", "")
        documento.SetParameterValue("prmPago3", "")
        documento.SetParameterValue("prmPago4", "")

        documento.SetParameterValue("prmLeyenda", "")

        Return documento

    End Function

    ''' <summary>
    ''' Prints one uncollated copy of every page, since page range 0 to 0 means all pages, on the
    ''' module's printer, and then closes the report.
    ''' </summary>
    Friend Sub imprimirFactura(idFactura As Integer)
        Dim documento As Object = documentoFactura(idFactura)
        documento.PrintOptions.PrinterName = modComerciales.impresorapredeterminada.PrinterName
        documento.PrintToPrinter(1, False, 0, 0)
        documento.Close()
    End Sub

    ''' <summary>
    ''' Prints the invoice listing for a date range in the same way as imprimirFactura: one copy of
    ''' all pages, then the report is closed.
    ''' </summary>
    Friend Sub imprimirListadoFacturas(tbFacturas As DataTable, fechaDesde As DateTime, fechaHasta As DateTime)

        Dim documento As Object = documentoListadoFactura(tbFacturas, fechaDesde, fechaHasta)
        documento.PrintOptions.PrinterName = modComerciales.impresorapredeterminada.PrinterName
        documento.PrintToPrinter(1, False, 0, 0)
        documento.Close()
    End Sub

    ''' <summary>
    ''' Exports the invoice listing to a PDF at ruta, following the same export steps as facturaPdf.
    ''' </summary>
    Friend Sub pdfListadoFacturas(tbFacturas As DataTable, fechaDesde As DateTime, fechaHasta As DateTime, ruta As String)

        Dim opcionesDiscodestino As New DiskFileDestinationOptions ' opciones donde se exporta
        Dim opcions As New PdfRtfWordFormatOptions
        Dim informe = documentoListadoFactura(tbFacturas, fechaDesde, fechaHasta)

        opcionesDiscodestino.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = opcionesDiscodestino
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()

    End Sub

    ''' <summary>
    ''' The caller's table is bound as it is; this function does no filtering by date. The year
    ''' shown as the fiscal year comes from fechaDesde, so a range spanning two years shows its
    ''' starting year.
    ''' </summary>
    Private Function documentoListadoFactura(tbFacturas As DataTable, fechaDesde As DateTime, fechaHasta As DateTime)
        Dim nombreEmpresa As String = RWEMPRESA("nombre")

        Dim documento As New rptListadoFacturaComerciales

        documento.SetDataSource(tbFacturas)
        documento.SetParameterValue("prmFechaDesde", fechaDesde.ToShortDateString)
        documento.SetParameterValue("prmFechaHasta", fechaHasta.ToShortDateString)
        documento.SetParameterValue("prmEjercicio", fechaDesde.Year)

        Return documento
    End Function

    ''' <summary>
    ''' Exports one agent's commission statement to a PDF at ruta and then closes the report.
    ''' </summary>
    Friend Sub pdfComercialComisiones(nombreComercial As String, tbcomisiones As DataTable, fecha As DateTime, ruta As String)
        Dim opcionesDiscodestino As New DiskFileDestinationOptions ' opciones donde se exporta
        Dim opcions As New PdfRtfWordFormatOptions
        Dim informe = documentoComercialComisiones(nombreComercial, tbcomisiones, fecha)

        opcionesDiscodestino.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = opcionesDiscodestino
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()
    End Sub

    ''' <summary>
    ''' Prints one agent's commission statement, one copy of all pages, on the module's printer.
    ''' </summary>
    Friend Sub imprimirComercialComisiones(nombreComercial As String, tbcomisiones As DataTable, fecha As DateTime)
        Dim documento As Object = documentoComercialComisiones(nombreComercial, tbcomisiones, fecha)
        documento.PrintOptions.PrinterName = modComerciales.impresorapredeterminada.PrinterName
        documento.PrintToPrinter(1, False, 0, 0)
        documento.Close()
    End Sub


    ''' <summary>
    ''' Binds the caller's commission table to the report as it is and passes only the agent name
    ''' and the statement date as parameters. Like the other builders, it returns an untyped report
    ''' object.
    ''' </summary>
    Private Function documentoComercialComisiones(nombreComercial As String, tbcomisiones As DataTable, fecha As DateTime)
        Dim documento As New rptComisionesComercial
        documento.SetDataSource(tbcomisiones)
        documento.SetParameterValue("prmFecha", fecha.ToShortDateString)
        documento.SetParameterValue("prmNombreComercial", nombreComercial)
        Return documento

    End Function

End Module
