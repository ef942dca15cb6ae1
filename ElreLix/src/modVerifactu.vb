' Builds a SOAP envelope that registers invoices with the AEAT Verifactu service, writes it to a
' file, sends it and prints the reply. generar drives the flow. It reads company and control data,
' queries the invoices, opens one XmlTextWriter and hands it to regitroFactura once per invoice,
' then closes the file and passes its path to the sender. The reply text then goes to
' procesarRespuestaAeat. Each record is chained to the invoice most recently stamped in
' ing_facturas, and regitroFactura stamps the current invoice as it writes it, so records must be
' produced one after another in the loop's order. generarHuella and getHashVerifactu turn a
' record's key fields into the SHA-256 hash written in that record, while firmarElectronicamente
' writes an XML signature block built entirely from fixed literals.
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Http
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml

Module modVerifactu

    ''' <summary>
    ''' Builds the whole request for the selected invoices and sends it. The writer is shared with
    ''' regitroFactura, which must leave it at the same element depth it received it so that the
    ''' closing calls below match the opening ones.
    ''' </summary>
    Friend Sub generar()
        'variables generales que se enviarán en todos los envíos de facturas
        formatoFechaDb(RWEMPRESA("fechaVerifactu"))
        ' The file sits in the data folder and is overwritten on every run, because XmlTextWriter
        ' created from a path creates or truncates the file.
        Dim rutaDocumentoXml As String = CarpetaDatos() & "\verifactu.xml"
        Dim versionEsquema As String = "1.0"
        ' The company cif serves as the issuer of every record and, below, as the NIF of the
        ' obliged party in the header.
        Dim iDEmisorFactura As String = RWEMPRESA("cif")
        ' Name parts are joined with single spaces and only the ends are trimmed, so an empty
        ' middle part still leaves a double space inside, e.g. "A" & " " & "" & " " & "C" gives "A
        ' C".
        Dim nombreRazonEmisor As String = (RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2")).ToString.Trim()

        ' Pulls the invoices to register, joined to their activity for the number-digit count and
        ' default series used to build NumSerieFactura; the WHERE clause fixes which rows are
        ' sent. Ordering by date, then number, matters because each record chains to the invoice
        ' stamped just before it, so the loop must process them in issue order.
        Dim dtFacturas As DataTable = consultar("SELECT ing_facturas.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumFactura, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriefactura seriePredefinida FROM ing_facturas JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_facturas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_facturas.id=1019 OR ing_facturas.id=1020 ORDER BY ing_facturas.fecha, ing_facturas.numero", bdEmpresaServer)

        Dim nombreRazonSistemasInformatico As String = "VALDENOR SISTEMAS, S.L."
        Dim nifSistemasInformatico As String = "B00000000"
        Dim nombreSistemaInformatico As String = "VALDENOR"
        Dim idSistemaInformatico As String = "01"

        ' Version and installation number come from the control row and are written unchanged into
        ' every record's SistemaInformatico block.
        Dim versionSistemaInformativo As String = RWCONTROL("version")
        Dim numeroInstalacion As String = RWCONTROL("numInstalacion")

        ' Element names are passed with their prefixes already attached, so those prefixes only
        ' resolve through the xmlns attributes written on the Envelope below.
        Dim escritor As New XmlTextWriter(rutaDocumentoXml, Encoding.UTF8)
        escritor.Formatting = Formatting.Indented
        With escritor
            'nodo inicial
            .WriteStartDocument(True)
            .WriteStartElement("soapenv:Envelope")
            ' All namespace declarations sit on the root element so the soapenv, sum, sum1 and xd
            ' prefixes resolve anywhere in the body.
            .WriteAttributeString("xmlns:soapenv", "http://schemas.xmlsoap.org/soap/envelope/")
            .WriteAttributeString("xmlns:sum", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/tike/cont/ws/SuministroLR.xsd")
            .WriteAttributeString("xmlns:sum1", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/tike/cont/ws/SuministroInformacion.xsd")
            .WriteAttributeString("xmlns:xd", "http://www.w3.org/2000/09/xmldsig#")
            ' The SOAP header is written empty; nothing is ever placed in it.
            .WriteStartElement("soapenv:Header")
            .WriteEndElement() 'fin soapenv:Header
            .WriteStartElement("soapenv:Body")

            .WriteStartElement("sum:RegFactuSistemaFacturacion")

            'datos de la cabecera son comunes para todas las facturas
            .WriteStartElement("sum:Cabecera")
            ' The obliged party is the company itself, identified by the same cif used as issuer
            ' in every record.
            .WriteStartElement("sum1:ObligadoEmision")
            .WriteElementString("sum1:NombreRazon", nombreRazonEmisor)
            .WriteElementString("sum1:NIF", RWEMPRESA("cif")) ' NIF de tu empresa
            .WriteEndElement() 'fin sum1:ObligadoEmision
            .WriteEndElement() 'fin sum:Cabecera

            'Iniciamos el envío de las facturas
            For i As Integer = 0 To dtFacturas.Rows.Count - 1
                ' Each invoice row becomes one RegistroFactura inside the same
                ' RegFactuSistemaFacturacion element; with zero rows the request still goes out
                ' carrying only the header.
                regitroFactura(escritor, versionEsquema, iDEmisorFactura, dtFacturas.Rows(i), nombreRazonEmisor, nombreRazonSistemasInformatico, nifSistemasInformatico, nombreSistemaInformatico, idSistemaInformatico, versionSistemaInformativo, numeroInstalacion)
            Next

            .WriteEndElement() 'fin sum:RegFactuSistemaFacturacion
            .WriteEndElement() 'fin soapenv:Body
            ' WriteEndDocument closes any element still open, here the Envelope.
            .WriteEndDocument()
        End With
        escritor.Flush()
        ' Closing flushes and releases the file, so the complete envelope is on disk before its
        ' path is handed to the sender.
        escritor.Close()

        ' The sender receives the file path, the endpoint and a NIF, and returns the reply body as
        ' text.
        Dim respuesta As String = EnviarSolicitudConCertificado(rutaDocumentoXml, "https://prewww1.aeat.es/wlpl/TIKE-CONT/ws/SistemaFacturacion/VerifactuSOAP", "00000000T")
        ' The reply is only printed; no invoice row is updated from it.
        procesarRespuestaAeat(respuesta)

    End Sub

    ''' <summary>
    ''' Writes one RegistroAlta for an invoice row and, as a side effect, stores that record's hash
    ''' and a generation timestamp on the row. Before writing it looks up the client, the VAT
    ''' breakdown of this invoice and the most recently stamped invoice for the chaining block.
    ''' </summary>
    Private Sub regitroFactura(documentoXml As XmlTextWriter, versionEsquema As String, iDEmisorFactura As String, rwFactura As DataRow, nombreRazonEmisor As String, nombreRazonSistemasInformatico As String, nifSistemasInformatico As String, nombreSistemaInformatico As String, idSistemaInformatico As String, versionSistemaInformativo As String, numeroInstalacion As String)
        Dim NumSerieFactura As String = rwFactura("numero") 'serie+numero
        Dim serie As String = "" : If Not IsDBNull(rwFactura("serie")) Then serie = rwFactura("serie")
        ' Padding happens only when the activity's digit count exceeds the stored number's length;
        ' a number that long or longer is used as is. ordenNumeroSerie then combines it with the
        ' invoice's series, empty when null, and the activity's default series.
        If rwFactura("digitosNumFactura") > NumSerieFactura.Length Then NumSerieFactura = formatoNumeroDigitos(NumSerieFactura, rwFactura("digitosNumFactura"))
        NumSerieFactura = ordenNumeroSerie(rwFactura("seriePredefinida"), NumSerieFactura, serie)

        ' Day-month-year with dashes; this same string is written to the XML and later re-parsed
        ' by generarHuella.
        Dim FechaExpedicionFactura As String = Convert.ToDateTime(rwFactura("fecha")).ToString("dd-MM-yyyy")
        Dim TipoFactura As String = "F1"
        Dim DescripcionOperacion As String = "Factura emitida"

        ' Local time with its UTC offset appended, ending in something like "+01:00", and the
        ' literal T copied as is. The same string goes into the XML and into the hash, so both
        ' must keep using this variable.
        Dim fechaHoraHusoGenRegistro As String = DateTimeOffset.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")

        'datos del cliente
        Dim rwCliente As DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & rwFactura("idcliente") & "", bdEmpresaServer).Rows(0)
        ' The client name is built the same way as the company name, and its NIF is read from the
        ' cif column.
        Dim nombreDestinatario As String = (rwCliente("nombre") & " " & rwCliente("apellido1") & " " & rwCliente("apellido2")).ToString.Trim
        Dim nifDestinatario As String = rwCliente("cif")
        'obtenemos el desglose con las bases imponibles y porcentajes de iva
        Dim dtDesglose As DataTable = consultar("SELECT SUM(total) base, iva, ((SUM(total)*iva)/100) cuotaiva FROM ing_facturaspartidas WHERE idfactura = " & rwFactura("id") & " GROUP BY iva HAVING iva<>0 ORDER BY iva", bdEmpresaServer)

        'obtenemos los datos de la última factura generada para el encadenamiento
        Dim rwUltFactura As DataTable = consultar("SELECT * FROM ing_facturas ORDER BY fechaHoraGenRegistro DESC LIMIT 1", bdEmpresaServer)
        Dim iDEmisorFacturaAnterior As String
        Dim FechaExpedicionFacturaAnterior As String
        Dim NumSerieFacturaAnterior As String
        Dim HuellaAnterior As String
        ' A nonzero row count converts to True. With no previous invoice the four variables stay
        ' Nothing, and the Encadenamiento elements are written with no content.
        If rwUltFactura.Rows.Count Then
            ' The previous issuer is taken to be the current one; it is not read from the previous
            ' row.
            iDEmisorFacturaAnterior = iDEmisorFactura
            FechaExpedicionFacturaAnterior = Convert.ToDateTime(rwUltFactura.Rows(0)("fecha")).ToString("dd-MM-yyyy")
            ' A previous row without a stored hash leaves HuellaAnterior as Nothing.
            If Not IsDBNull(rwUltFactura.Rows(0)("huellaVerifactu")) Then HuellaAnterior = rwUltFactura.Rows(0)("huellaVerifactu")
            'obtenemos el número de serie
            Dim numero As String = rwUltFactura.Rows(0)("numero")
            Dim serieUltFact As String = "" : If Not IsDBNull(rwUltFactura.Rows(0)("serie")) Then serieUltFact = rwUltFactura.Rows(0)("serie")
            ' The previous number is padded and ordered using the current invoice's digit count
            ' and default series, not settings read for the previous row's activity.
            If rwFactura("digitosNumFactura") > numero.Length Then numero = formatoNumeroDigitos(numero, rwFactura("digitosNumFactura"))
            NumSerieFacturaAnterior = ordenNumeroSerie(rwFactura("seriePredefinida"), numero, serieUltFact)
        End If

        'Iniciamos el envío de las facturas
        With documentoXml
            .WriteStartElement("sum:RegistroFactura")
            .WriteStartElement("sum1:RegistroAlta")
            .WriteElementString("sum1:IDVersion", versionEsquema)
            .WriteStartElement("sum1:IDFactura")
            .WriteElementString("sum1:IDEmisorFactura", iDEmisorFactura)
            .WriteElementString("sum1:NumSerieFactura", NumSerieFactura)
            .WriteElementString("sum1:FechaExpedicionFactura", FechaExpedicionFactura)
            .WriteEndElement() 'fin sum1:IDFactura
            .WriteElementString("sum1:NombreRazonEmisor", nombreRazonEmisor)
            .WriteElementString("sum1:TipoFactura", TipoFactura)
            .WriteElementString("sum1:DescripcionOperacion", DescripcionOperacion)

            'datos del cliente
            .WriteStartElement("sum1:Destinatarios")
            .WriteStartElement("sum1:IDDestinatario")
            .WriteElementString("sum1:NombreRazon", nombreDestinatario)
            .WriteElementString("sum1:NIF", nifDestinatario)
            .WriteEndElement() 'fin sum1:IDDestinatario
            .WriteEndElement() 'fin sum1:Destinatarios

            'desglose de la factura
            Dim baseAnterior As Double
            Dim cuotaIvaAnterior As Double
            Dim cuotaTotal As Double
            .WriteStartElement("sum1:Desglose")
            For i As Integer = 0 To dtDesglose.Rows.Count - 1
                ' Every breakdown line gets the same fixed regime key and qualification.
                Dim ClaveRegimen As String = "01"
                Dim CalificacionOperacion As String = "S1"
                Dim TipoImpositivo As Double = dtDesglose.Rows(i)("iva")
                Dim BaseImponibleOImporteNoSujeto As Double = dtDesglose.Rows(i)("base")
                Dim CuotaRepercutida As Double = dtDesglose.Rows(i)("cuotaiva")
                baseAnterior += BaseImponibleOImporteNoSujeto
                cuotaIvaAnterior += CuotaRepercutida

                ' One DetalleDesglose is written per VAT rate row; when every line has rate 0,
                ' Desglose stays empty and both totals come out as 0.00.
                .WriteStartElement("sum1:DetalleDesglose")
                .WriteElementString("sum1:ClaveRegimen", ClaveRegimen)
                .WriteElementString("sum1:CalificacionOperacion", CalificacionOperacion)
                ' F2 with the invariant culture always gives two decimals and a point, e.g. 10.5
                ' becomes "10.50", whatever the machine's decimal separator.
                .WriteElementString("sum1:TipoImpositivo", TipoImpositivo.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))
                .WriteElementString("sum1:BaseImponibleOimporteNoSujeto", BaseImponibleOImporteNoSujeto.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))
                .WriteElementString("sum1:CuotaRepercutida", CuotaRepercutida.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))
                .WriteEndElement() 'fin sum1:DetalleDesglose
            Next
            ' The total amount is bases plus quotas. With the example above, (50 + 100) + (5 + 21)
            ' = 176, written as ImporteTotal "176.00", while CuotaTotal gets only the quota sum,
            ' "26.00".
            cuotaTotal = baseAnterior + cuotaIvaAnterior 'base desglose + cuotaiva(iva = cuotaiva/100*baseDesglose) ->cuotatotal 
            .WriteEndElement() 'fin sum1:Desglose
            .WriteElementString("sum1:CuotaTotal", cuotaIvaAnterior.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))
            .WriteElementString("sum1:ImporteTotal", cuotaTotal.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))

            'encadenamiento con la factura anterior
            .WriteStartElement("sum1:Encadenamiento")
            .WriteStartElement("sum1:RegistroAnterior")
            .WriteElementString("sum1:IDEmisorFactura", iDEmisorFacturaAnterior)
            .WriteElementString("sum1:NumSerieFactura", NumSerieFacturaAnterior)
            .WriteElementString("sum1:FechaExpedicionFactura", FechaExpedicionFacturaAnterior)
            .WriteElementString("sum1:Huella", HuellaAnterior)
            .WriteEndElement() 'fin sum1:RegistroAnterior
            .WriteEndElement() 'fin sum1:Encadenamiento

            'datos del software/sistema informático generador de la factura
            .WriteStartElement("sum1:SistemaInformatico")
            .WriteElementString("sum1:NombreRazon", nombreRazonSistemasInformatico)
            .WriteElementString("sum1:NIF", nifSistemasInformatico)
            .WriteElementString("sum1:NombreSistemaInformatico", nombreSistemaInformatico)
            .WriteElementString("sum1:IdSistemaInformatico", idSistemaInformatico)
            .WriteElementString("sum1:Version", versionSistemaInformativo)
            .WriteElementString("sum1:NumeroInstalacion", numeroInstalacion)
            .WriteElementString("sum1:TipoUsoPosibleSoloVerifactu", "N")
            .WriteElementString("sum1:TipoUsoPosibleMultiOT", "S")
            .WriteElementString("sum1:IndicadorMultiplesOT", "S")
            .WriteEndElement() 'fin sum1:SistemaInformatico

            .WriteElementString("sum1:FechaHoraHusoGenRegistro", fechaHoraHusoGenRegistro)
            .WriteElementString("sum1:TipoHuella", "01")
            ' The hashed amounts use the same F2 invariant strings as CuotaTotal and ImporteTotal,
            ' and the date and timestamp are the same strings written above, so the hash is
            ' computed from the values as they appear in the record.
            Dim huella As String = generarHuella(iDEmisorFactura, NumSerieFactura, FechaExpedicionFactura, TipoFactura, cuotaIvaAnterior.ToString("F2", System.Globalization.CultureInfo.InvariantCulture), cuotaTotal.ToString("F2", System.Globalization.CultureInfo.InvariantCulture), "", fechaHoraHusoGenRegistro)
            .WriteElementString("sum1:Huella", huella)
            ' Stores this record's hash and a timestamp on the invoice; that timestamp is what the
            ' previous-invoice query orders by, so the next record chains to this one. The update
            ' runs before the envelope is sent, so it stays whatever the reply says.
            Dim sql As String = "UPDATE ing_facturas SET huellaVerifactu='" & huella & "', fechaHoraGenRegistro='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & rwFactura("id") & ""
            execSql(sql, bdEmpresaServer)

            .WriteEndElement() 'fin : sum1:RegistroAlta
            .WriteEndElement() 'fin : sum:RegistroFactura
        End With
    End Sub

    ''' <summary>
    ''' Builds the text whose SHA-256 becomes the record's hash: eight name=value pairs joined by
    ''' "&amp;" in a fixed order, with no URL encoding. Changing the order, names or formatting of
    ''' any field changes the resulting hash.
    ''' </summary>
    Private Function generarHuella(IDEmisorFactura As String, NumSerieFactura As String, FechaExpedicionFactura As String, TipoFactura As String, CuotaTotal As String, ImporteTotal As String, HuellaAnterior As String, FechaHoraHusoGenRegistro As String) As String
        ' The dd-MM-yyyy string is parsed by Convert.ToDateTime under the current culture and
        ' rewritten as yyyy-MM-dd; under a day-first culture, day 05 of month 03 comes out as
        ' yyyy-03-05.
        FechaExpedicionFactura = Convert.ToDateTime(FechaExpedicionFactura).ToString("yyyy-MM-dd")
        ' Nothing becomes an empty string, so that pair reads "Huella=" followed directly by
        ' "&FechaHoraHusoGenRegistro=".
        If String.IsNullOrEmpty(HuellaAnterior) Then HuellaAnterior = ""
        ' Replace turns a decimal comma into a point, e.g. "26,00" into "26.00"; the strings
        ' passed from regitroFactura already use a point.
        Return getHashVerifactu("IDEmisorFactura=" & IDEmisorFactura & "&NumSerieFactura=" & NumSerieFactura & "&FechaExpedicionFactura=" & FechaExpedicionFactura & "&TipoFactura=" & TipoFactura & "&CuotaTotal=" & CuotaTotal.Replace(",", ".") & "&ImporteTotal=" & ImporteTotal.Replace(",", ".") & "&Huella=" & HuellaAnterior & "&FechaHoraHusoGenRegistro=" & FechaHoraHusoGenRegistro)
    End Function

    ''' <summary>
    ''' Builds one name=value pair with the value encoded by WebUtility.UrlEncode, plus a trailing
    ''' "&amp;" when separador is True; e.g. ("A", "x y", True) gives "A=x+y&amp;".
    ''' </summary>
    Private Function getValorCampo(nombre As String, valor As String, separador As Boolean) As String
        Dim campo As String = nombre & "=" & WebUtility.UrlEncode(valor)
        If separador Then campo &= "&"
        Return campo
    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes of the text with SHA-256 and returns 64 uppercase hex characters;
    ''' BitConverter yields pairs like "AB-CD", and the dashes are removed.
    ''' </summary>
    Private Function getHashVerifactu(referencia As String) As String
        Dim referenciaHash As String
        Using sha256 As SHA256 = SHA256.Create()
            Dim byteReferencia As Byte() = Encoding.UTF8.GetBytes(referencia)
            Dim hashBytes As Byte() = sha256.ComputeHash(byteReferencia)
            referenciaHash = BitConverter.ToString(hashBytes).Replace("-", "").ToUpper()
        End Using
        Return referenciaHash
    End Function

    ''' <summary>
    ''' Writes an enveloped XML-DSig Signature with XAdES qualifying properties into the given
    ''' writer. Every digest, signature value, certificate, key, time and identifier is a string
    ''' literal, so nothing here is computed from the document being written.
    ''' </summary>
    Private Sub firmarElectronicamente(documentoXml As XmlTextWriter)
        With documentoXml
            .WriteStartElement("ds:Signature")
            .WriteAttributeString("xmlns:ds", "http://www.w3.org/2000/09/xmldsig#")
            ' The Target of QualifyingProperties further down points at this Id, and the second
            ' Reference names the signedprops Id, so these Ids must change together.
            .WriteAttributeString("Id", "xmldsig-cd137bee-ae4d-4c1b-bbdf-4a5291c0b38f")

            .WriteStartElement("ds:SignedInfo")

            .WriteStartElement("ds:CanonicalizationMethod")
            .WriteAttributeString("Algorithm", "http://www.w3.org/TR/2001/REC-xml-c14n-20010315")
            .WriteEndElement() 'fin ds:CanonicalizationMethod

            .WriteStartElement("ds:SignatureMethod")
            .WriteAttributeString("Algorithm", "http://www.w3.org/2001/04/xmldsig-more#rsa-sha256")
            .WriteEndElement() 'fin ds:SignatureMethod

            .WriteStartElement("ds:Reference")
            .WriteAttributeString("Id", "xmldsig-cd137bee-ae4d-4c1b-bbdf-4a5291c0b38f-ref0")
            ' An empty URI combined with the enveloped-signature transform refers to the whole
            ' enclosing document minus this Signature element.
            .WriteAttributeString("URI", "")
            .WriteStartElement("ds:Transforms")
            .WriteStartElement("ds:Transform")
            .WriteAttributeString("Algorithm", "http://www.w3.org/2000/09/xmldsig#enveloped-signature")
            .WriteEndElement() 'fin ds:Transform
            .WriteEndElement() 'fin ds:Transforms
            .WriteStartElement("ds:DigestMethod")
            .WriteAttributeString("Algorithm", "http://www.w3.org/2001/04/xmlenc#sha256")
            .WriteEndElement() 'fin ds:DigestMethod
            .WriteElementString("ds:DigestValue", "tvhJSkSx7f7wccHZ5t3wheEzLzLjJJgNIxg9e9CGy3w=")
            .WriteEndElement() 'fin ds:Reference

            .WriteStartElement("ds:Reference")
            .WriteElementString("Type", "http://uri.etsi.org/01903#SignedProperties")
            .WriteElementString("URI", "#xmldsig-cd137bee-ae4d-4c1b-bbdf-4a5291c0b38f-signedprops")
            .WriteStartElement("ds:Transforms")
            .WriteStartElement("ds:Transform")
            .WriteAttributeString("Algorithm", "http://www.w3.org/TR/2001/REC-xml-c14n-20010315")
            .WriteEndElement() 'fin ds:Transform
            .WriteEndElement() 'fin ds:Transforms
            .WriteStartElement("ds:DigestMethod")
            .WriteAttributeString("Algorithm", "http://www.w3.org/2001/04/xmlenc#sha256")
            .WriteElementString("ds:DigestValue", "cwsM+dcIDdncxmTK2wR1NLmqmScuUJyjBJP/IXHwu1s=")
            .WriteEndElement() 'fin ds:DigestMethod
            .WriteEndElement() 'fin ds:Reference

            .WriteEndElement() 'fin ds:SignedInfo
            .WriteStartElement("ds:SignatureValue")
            .WriteElementString("Id", "RvjfaPYU98C5NBgUO4RGeMhk1yzGvojwN9mR7lO8ttTlfu/S9eKrjXSKuhg1kg5wckQKdB8X5jwy&#13; " &
                                      "bZopbH65rfcb3LPE+v6d4lgcwiUlZqBIy1hYar2tKYx8Nq11LFHhsEshr3WxgjQFbCf4IAosUuRQ&#13; " &
                                      "20AjtvHAik6grvO/iWF5SqNX0R0a+6UJ5NOmy4vheCGZ/pVCPWKncw6dSju8yQG2kOaRu63+h6r3&#13; " &
                                      "tzvtCsNwvjPGbpR8imSOYv0p3HbIKlw3LKsn5WA+dEUMKP47qglcxdqXrGkwdyLdRuVI59CcJXt1&#13; " &
                                      "8Nx2qud3YolDHboR1x+ePbuJfrU859hcB25OeQ==")
            .WriteEndElement() 'fin ds:SignatureValue
            .WriteStartElement("ds:KeyInfo")
            .WriteStartElement("ds:X509Data")
            .WriteElementString("ds:X509Certificate", "MIIDrTCCApWgAwIBAgIUZPpb63n9H8d9VgsG4YgpdwpdreYwDQYJKoZIhvcNAQELBQAwZjELMAkG&#13; " &
                                                      "A1UEBhMCRVMxDDAKBgNVBAgMA01BRDEPMA0GA1UEBwwGTWFkcmlkMRUwEwYDVQQKDAxGaXJtYUZh&#13; " &
                                                      "Y3R1cmExCzAJBgNVBAsMAklUMRQwEgYDVQQDDAtGYWN0dXJhY2lvbjAeFw0yNDAxMjYwODUwMTBa&#13; " &
                                                      "Fw0yNTAxMjUwODUwMTBaMGYxCzAJBgNVBAYTAkVTMQwwCgYDVQQIDANNQUQxDzANBgNVBAcMBk1h&#13; " &
                                                      "ZHJpZDEVMBMGA1UECgwMRmlybWFGYWN0dXJhMQswCQYDVQQLDAJJVDEUMBIGA1UEAwwLRmFjdHVy&#13; " &
                                                      "YWNpb24wggEiMA0GCSqGSIb3DQEBAQUAA4IBDwAwggEKAoIBAQC+aGQ7IDfQSPux7mZF1fn+q6Fh&#13; " &
                                                      "pohOOjT3wWWZc33FpnIbHGop61mTQ7I5anqNQH3BnbBp8u+Y6r6DI5KO3nFB9LPDD9xnAfXMrC1E&#13; " &
                                                      "gIyFfRI4gqbfisQaCAYFouk0zJstAIFu7zAq/ntGLMbyFkublxhDo1mqOxm3vlAvQjTwPdxrIeY7&#13; " &
                                                      "Dj2OpgyoBjvXn6pzsKgc+u3KvLX2xP4PlQzTMllJBfhp8n2gYEMHB0d5v2uF86JN7YSX0RsQyf6y&#13; " &
                                                      "C0loXIGI/JwF4V2Dys45Zbe6GRliQzGVurjS9B53rnvT2RbZsZWkUziOLcMTBQc0OGqvZJniBXja&#13; " &
                                                      "rDNt6K8i++2hAgMBAAGjUzBRMB0GA1UdDgQWBBQ3D07fv/INEyd5Iu2m7Ax3/Lr/IjAfBgNVHSME&#13; " &
                                                      "GDAWgBQ3D07fv/INEyd5Iu2m7Ax3/Lr/IjAPBgNVHRMBAf8EBTADAQH/MA0GCSqGSIb3DQEBCwUA&#13; " &
                                                      "A4IBAQBJNeHjIh2fMn2omR8CxbpvUjvn/vM1vaLzN+UaF0f8xfF5bOyJrrlEVu6ECZ3hNR4sqxfE&#13;" &
                                                      "TagzOiu/n2J/PKON4yqvt9R4bBvY8z/H8pC1wXw+PvBHFqqt3RXmw8xB+BcRBPoW9BfiQmvhcIdM&#13; " &
                                                      "gv1y5RZwdmt+092SRKbzW3GB3MiPhh+SkwuXiGHjMGJD2z2pbtH3Fbe4XgDGFVHkAPCofzP5I7me&#13; " &
                                                      "dg+i+OPq3YwNCbQ9qeMeipgnjxSTbkzVsNrF6j+0TNU3q2vMCnITnkjdiRckOKOyHe1Uoi+UuZna&#13; " &
                                                      "I4+GkhVOUpHIldTO54dSaR67cg2tYhDoYWU63DXe89yy")
            .WriteEndElement() 'fin ds:X509Data

            .WriteStartElement("ds:KeyValue")
            .WriteStartElement("ds:RSAKeyValue")
            .WriteElementString("ds:Modulus", "vmhkOyA30Ej7se5mRdX5/quhYaaITjo098FlmXN9xaZyGxxqKetZk0OyOWp6jUB9wZ2wafLvmOq+&#13; " &
                                              "gyOSjt5xQfSzww/cZwH1zKwtRICMhX0SOIKm34rEGggGBaLpNMybLQCBbu8wKv57RizG8hZLm5cY&#13; " &
                                              "Q6NZqjsZt75QL0I08D3cayHmOw49jqYMqAY715+qc7CoHPrtyry19sT+D5UM0zJZSQX4afJ9oGBD&#13; " &
                                              "BwdHeb9rhfOiTe2El9EbEMn+sgtJaFyBiPycBeFdg8rOOWW3uhkZYkMxlbq40vQed65709kW2bGV&#13; " &
                                              "pFM4ji3DEwUHNDhqr2SZ4gV42qwzbeivIvvtoQ==")
            .WriteElementString("ds:Exponent", "AQAB")
            .WriteEndElement() 'fin ds:RSAKeyValue
            .WriteEndElement() 'fin ds:KeyValue

            .WriteEndElement() 'fin ds:KeyInfo

            ' The XAdES block names the signing certificate by digest and issuer/serial and a
            ' signature policy by identifier and hash, all as fixed values.
            .WriteStartElement("ds:Object")
            .WriteStartElement("xades:QualifyingProperties")
            .WriteAttributeString("xmlns:xades", "http://uri.etsi.org/01903/v1.3.2#")
            .WriteAttributeString("xmlns:xades141", "http://uri.etsi.org/01903/v1.4.1#")
            .WriteAttributeString("Target", "#xmldsig-cd137bee-ae4d-4c1b-bbdf-4a5291c0b38f")
            .WriteStartElement("xades:SignedProperties")
            .WriteAttributeString("Id", "xmldsig-cd137bee-ae4d-4c1b-bbdf-4a5291c0b38f-signedprops")
            .WriteStartElement("xades:SignedSignatureProperties")
            .WriteElementString("xades:SigningTime", "2024-07-22T09:00:46.397+02:00")
            .WriteStartElement("xades:SigningCertificate")
            .WriteStartElement("xades:Cert")
            .WriteStartElement("xades:CertDigest")
            .WriteStartElement("ds:DigestMethod")
            .WriteAttributeString("Algorithm", "http://www.w3.org/2001/04/xmlenc#sha256")
            .WriteEndElement() 'fin ds:DigestMethod
            .WriteElementString("ds:DigestValue", "YUhXomOMz7gh8rOuiBM+i3+LUoDDKvcOibuPlRaW4DY=")
            .WriteEndElement() 'fin xades:CertDigest
            .WriteStartElement("xades:IssuerSerial")
            .WriteElementString("ds:X509IssuerName", "cn=Facturacion,ou=IT,o=FirmaFactura,l=Madrid,st=MAD,c=ES")
            .WriteElementString("ds:X509SerialNumber", "576482270728543507966757905488730867767223102950")
            .WriteEndElement() 'fin xades:IssuerSerial
            .WriteEndElement() 'fin xades:Cert
            .WriteEndElement() 'fin xades:SigningCertificate

            .WriteStartElement("xades:SignaturePolicyIdentifier")
            .WriteStartElement("xades:SignaturePolicyId")
            .WriteStartElement("xades:SigPolicyId")
            .WriteElementString("xades:Identifier", "urn:oid:2.16.724.1.3.1.1.2.1.9")
            .WriteStartElement("xades:Description")
            .WriteEndElement() 'fin .xades:Description
            .WriteEndElement() 'fin .xades:SigPolicyId
            .WriteStartElement("xades:SigPolicyHash")
            .WriteStartElement("ds:DigestMethod")
            .WriteAttributeString("Algorithm", "http://www.w3.org/2001/04/xmlenc#sha256")
            .WriteEndElement() 'fin .ds:DigestMethod
            .WriteElementString("ds:DigestValue", "Dkx2R3nMv8kWo7iSAh+/1SQ70hfseOEaQbpJnURk+pg=")
            .WriteEndElement() 'fin .xades:SigPolicyHash
            .WriteStartElement("xades:SigPolicyQualifiers")
            .WriteStartElement("xades:SigPolicyQualifier")
            .WriteElementString("xades:SPURI", "https://sede.administracion.gob.es/politica_de_firma_anexo_1.pdf")
            .WriteEndElement() 'fin .xades:SigPolicyQualifier
            .WriteEndElement() 'fin .xades:SigPolicyQualifiers
            .WriteEndElement() 'fin .xades:SignaturePolicyId
            .WriteEndElement() 'fin .xades:SignaturePolicyIdentifier

            .WriteEndElement() 'fin xades:SignedSignatureProperties
            .WriteEndElement() 'fin xades:SignedProperties
            .WriteEndElement() 'fin xades:QualifyingProperties
            .WriteEndElement() 'fin ds:Object
            .WriteEndElement() 'fin ds:Signature
        End With
    End Sub

    ''' <summary>
    ''' Prints the raw reply, then parses it as XML and prints the overall state, the CSV, the
    ''' presenter NIF and one block per RespuestaLinea. Any exception, such as a reply that is not
    ''' XML, is caught and only its message is printed, so the caller gets no indication of failure.
    ''' </summary>
    Private Sub procesarRespuestaAeat(respuestaAeat As String)
        Console.WriteLine(respuestaAeat)
        Try
            'vamos a inspeccionar la respuesta devuelta por la AEAT, que como se puede comprobar es un formato xml
            Dim xmlDoc As New XmlDocument()
            xmlDoc.LoadXml(respuestaAeat)

            ' Espacios de nombres utilizados en el documento XML
            Dim nsManager As New XmlNamespaceManager(xmlDoc.NameTable)
            nsManager.AddNamespace("env", "http://schemas.xmlsoap.org/soap/envelope/")
            nsManager.AddNamespace("tikR", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/tike/cont/ws/RespuestaSuministro.xsd")
            nsManager.AddNamespace("tik", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/tike/cont/ws/SuministroInformacion.xsd")

            ' Obtener el estado del envío de facturas
            Dim estadoEnvio As String = xmlDoc.SelectSingleNode("//tikR:EstadoEnvio", nsManager)?.InnerText
            Console.WriteLine("Estado del envío: " & estadoEnvio)

            ' Obtener el CSV del envío
            Dim csv As String = xmlDoc.SelectSingleNode("//tikR:CSV", nsManager)?.InnerText
            Console.WriteLine("CSV: " & csv)

            ' Obtener el NIF del Presentador
            Dim nifPresentador As String = xmlDoc.SelectSingleNode("//tikR:DatosPresentacion/tik:NIFPresentador", nsManager)?.InnerText
            Console.WriteLine("NIF Presentador: " & nifPresentador)

            ' Obtener todos los registros de líneas de respuesta
            Dim respuestasLineas As XmlNodeList = xmlDoc.SelectNodes("//tikR:RespuestaLinea", nsManager)
            Console.WriteLine("Facturas procesadas:")
            For Each nodo As XmlNode In respuestasLineas
                Dim idEmisorFactura As String = nodo.SelectSingleNode("tikR:IDFactura/tik:IDEmisorFactura", nsManager)?.InnerText
                Dim numSerieFactura As String = nodo.SelectSingleNode("tikR:IDFactura/tik:NumSerieFactura", nsManager)?.InnerText
                Dim fechaExpedicionFactura As String = nodo.SelectSingleNode("tikR:IDFactura/tik:FechaExpedicionFactura", nsManager)?.InnerText
                Dim estadoRegistro As String = nodo.SelectSingleNode("tikR:EstadoRegistro", nsManager)?.InnerText
                Dim codigoErrorRegistro As String = nodo.SelectSingleNode("tikR:CodigoErrorRegistro", nsManager)?.InnerText
                Dim descripcionErrorRegistro As String = nodo.SelectSingleNode("tikR:DescripcionErrorRegistro", nsManager)?.InnerText

                Console.WriteLine("-----------------------------------------")
                Console.WriteLine("Emisor: " & idEmisorFactura)
                Console.WriteLine("Número de Serie: " & numSerieFactura)
                Console.WriteLine("Fecha Expedición: " & fechaExpedicionFactura)
                Console.WriteLine("Estado: " & estadoRegistro)
                ' The error code and description are printed only when a code is present; accepted
                ' lines show just their state.
                If Not String.IsNullOrEmpty(codigoErrorRegistro) Then
                    Console.WriteLine("Código de Error: " & codigoErrorRegistro)
                    Console.WriteLine("Descripción Error: " & descripcionErrorRegistro)
                End If
            Next

        Catch ex As Exception
            Console.WriteLine("Error procesando la respuesta de AEAT: " & ex.Message)
        End Try

    End Sub
End Module
