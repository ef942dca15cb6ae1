Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports System.Net
Imports System.Net.Http
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Data

Module modVerifactur1
    ''' <summary>
    ''' Writes the SOAP envelope for one invoice to verifactu.xml in the data folder, overwriting
    ''' any earlier file, then sends it and stores the fingerprint, state and message on the
    ''' invoice. Rows(0) throws when the id does not exist.
    ''' </summary>
    Friend Sub emitirFacturas(ByVal idFactura As Integer)
        Dim pathXml As String = modProcesos.CarpetaDatos() & "\verifactu.xml"
        Dim version As String = "1.0"
        Dim idEmisorFactura As String = RWEMPRESA.Item("cif")
        Dim nombreRazonEmisor = (RWEMPRESA.Item("nombre") & " " & RWEMPRESA.Item("apellido1") & " " & RWEMPRESA.Item("apellido2")).ToString.Trim
        Dim rwFactura As DataRow = modConexionServer.consultar("SELECT ing_facturas.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumFactura, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriefactura seriePredefinida        
FROM ing_facturas JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_facturas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id          
WHERE ing_facturas.id=" & idFactura & "
ORDER BY ing_facturas.fecha, ing_facturas.numero", bdEmpresaServer).Rows(0)
        Dim nombreRazonSistemasInformatico As String = "NOVASOFT SOLUCIONES, S.L."
        Dim nifSistemasInformatico As String = "B00000000"
        Dim nombreSistemaInformatico As String = "NOVASOFT"
        Dim idSistemaInformatico As String = "01" ' Identificador personalizado del sistema
        Dim versionSistemaInformativo As String = RWCONTROL.Item("version")
        Dim numeroInstalacion As String = RWCONTROL.Item("numInstalacion")

        ' The file is read again by path when sending, so it has to be closed first.
        Dim xmlDocument As New XmlTextWriter(pathXml, Encoding.UTF8)
        xmlDocument.Formatting = Formatting.Indented

        Dim huella As String = ""
        xmlDocument.WriteStartDocument(True)
        xmlDocument.WriteStartElement("soapenv:Envelope")
        xmlDocument.WriteAttributeString("xmlns:soapenv", "http://schemas.xmlsoap.org/soap/envelope/")
        xmlDocument.WriteAttributeString("xmlns:sum", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/tike/cont/ws/SuministroLR.xsd")
        xmlDocument.WriteAttributeString("xmlns:sum1", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/tike/cont/ws/SuministroInformacion.xsd")
        xmlDocument.WriteAttributeString("xmlns:xd", "http://www.w3.org/2000/09/xmldsig#")

        ' The Header is opened and closed at once, leaving an empty element before Body.
        xmlDocument.WriteStartElement("soapenv:Header")
        With xmlDocument
            .WriteEndElement()
            .WriteStartElement("soapenv:Body")
            .WriteStartElement("sum:RegFactuSistemaFacturacion")
            .WriteStartElement("sum:Cabecera")
            .WriteStartElement("sum1:ObligadoEmision")
            .WriteElementString("sum1:NombreRazon", nombreRazonEmisor)
            .WriteElementString("sum1:NIF", RWEMPRESA.Item("cif"))
            .WriteEndElement()
        End With
        ' Closes Cabecera while RegFactuSistemaFacturacion and Body stay open for the record.
        xmlDocument.WriteEndElement()
        ' Writes RegistroFactura inside the open RegFactuSistemaFacturacion and returns the
        ' fingerprint to store.
        Try
            huella = regitroFactura(xmlDocument, version, idEmisorFactura, rwFactura, nombreRazonEmisor, nombreRazonSistemasInformatico, nifSistemasInformatico, nombreSistemaInformatico, idSistemaInformatico, versionSistemaInformativo, numeroInstalacion)
        Catch
            xmlDocument.Close()
            Throw
        End Try
        With xmlDocument
            ' Closes RegFactuSistemaFacturacion and Body. WriteEndDocument then closes the
            ' Envelope, and Close releases the file before it is sent.
            .WriteEndElement()
            .WriteEndElement()
            .WriteEndDocument()
            .Flush()
            .Close()
        End With

        Dim respuesta As String() = procesarRespuestaAeat(modClienteAeat.EnviarSolicitudConCertificado(pathXml, "https://www1.agenciatributaria.gob.es/wlpl/TIKE-CONT/ws/SistemaFacturacion/VerifactuSOAP", idEmisorFactura)).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim estado As String = ""
        Dim mensaje As String = ""
        Dim codRespuesta As Integer = 0
        ' Lines are matched by prefix, and a later match overwrites an earlier one, so with
        ' several records the last one wins. "Estado del envío:" does not start with "Estado:" and
        ' is ignored. The Factura value is read but never used.
        For Each Linea In respuesta
            Select Case True
                Case Linea.StartsWith("Factura:") : Dim _numFActura As String = Linea.Split(":")(1).Trim()
                Case Linea.StartsWith("Estado:") : estado = Linea.Split(":")(1).Trim()
                ' Expects the form "Error (code): text". The code is the text between the
                ' parentheses, and the message keeps only the part up to the next colon.
                Case Linea.StartsWith("Error (") : codRespuesta = Linea.Split(":")(0).Trim().Split("("c)(1).Split(")"c)(0) : mensaje = Linea.Split(":")(1).Trim()
                Case Linea.StartsWith("Error") : mensaje = Linea.Trim()
            End Select
        Next
        ' Code 3000 replaces whatever state was read. Any other code keeps the reported state
        ' alongside its message.
        If codRespuesta = 3000 Then estado = "Correcto"
        ' The fingerprint and fechaHoraGenRegistro are written whatever state the reply gave. The
        ' lookup for the next record only asks for a non-empty fingerprint and a timestamp, so
        ' this update makes this invoice the predecessor of the next one. The fingerprint holds
        ' only hexadecimal digits, so it is concatenated without escaping.
        modConexionServer.execSql("UPDATE ing_facturas SET huellaVerifactu='" & huella & "', estadoVerifactu='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(estado) & "', errorVerifactu='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(mensaje) & "', fechaHoraGenRegistro='" & modFunciones_comunes.formatoFechaHoraDb(DateTime.Now) & "' WHERE id=" & idFactura, bdEmpresaServer)
    End Sub
    ''' <summary>
    ''' Writes one RegistroFactura with its RegistroAlta and returns its SHA-256 fingerprint. The
    ''' row must carry the joined digitosNumFactura and seriePredefinida columns. Throws when the
    ''' invoice has no non-zero tax base.
    ''' </summary>
    Private Function regitroFactura(ByVal documentoXml As XmlTextWriter, ByVal versionEsquema As String, ByVal iDEmisorFactura As String, ByVal rwFactura As DataRow, ByVal nombreRazonEmisor As String, ByVal nombreRazonSistemasInformatico As String, ByVal nifSistemasInformatico As String, ByVal nombreSistemaInformatico As String, ByVal idSistemaInformatico As String, ByVal versionSistemaInformativo As String, ByVal numeroInstalacion As String) As String

        ' Datos básicos de la factura actual
        Dim numeroFacturaActual As String = rwFactura.Item("numero").ToString().Trim()
        Dim serieActual As String = ""
        If Not IsDBNull(rwFactura.Item("serie")) Then
            serieActual = rwFactura.Item("serie").ToString().Trim()
        End If
        Dim digitosNumFactura As Integer = 0
        If Not IsDBNull(rwFactura.Item("digitosNumFactura")) Then
            Integer.TryParse(rwFactura.Item("digitosNumFactura").ToString(), digitosNumFactura)
        End If
        ' Padding happens only when the configured width exceeds the current length. A longer
        ' number is kept unchanged, and a missing or unparsable width leaves it as it is.
        If digitosNumFactura > numeroFacturaActual.Length Then
            numeroFacturaActual = modIngresos.formatoNumeroDigitos(numeroFacturaActual, digitosNumFactura)
        End If
        Dim seriePredefinida As String = ""
        If Not IsDBNull(rwFactura.Item("seriePredefinida")) Then
            seriePredefinida = rwFactura.Item("seriePredefinida").ToString()
        End If
        ' The same composition is repeated for the previous record, and the two must stay in step.
        Dim numFactura As String = modIngresos.ordenNumeroSerie(seriePredefinida, numeroFacturaActual, serieActual)
        ' Formatea la fecha de la factura
        Dim fechaFactura As String = Convert.ToDateTime(rwFactura.Item("fecha")).ToString("dd-MM-yyyy") 'FechaExpedicionFactura (DD-MM-YYYY)
        ' Obtén el tipo de factura (NIF DESTINATARIO)
        'SI existe el NIF del cliente y este no es "0T" el cliente es NORMAL, en caso contrario el cliente es un ANÓNIMO
        Dim nifDestinatario As String = ""
        Dim nombreRazonDestinatario As String = ""
        Dim clienteNormal As Boolean = False
        Dim idCliente As Integer = 0
        If Not IsDBNull(rwFactura.Item("idcliente")) Then
            Integer.TryParse(rwFactura.Item("idcliente").ToString(), idCliente)
        End If

        If idCliente > 0 Then
            Dim dtCliente As DataTable = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE id = " & idCliente, bdEmpresaServer)
            If dtCliente.Rows.Count > 0 Then
                Dim rwCliente As DataRow = dtCliente.Rows(0)
                Dim nombreCliente As String = ""
                Dim apellido1Cliente As String = ""
                Dim apellido2Cliente As String = ""
                If Not IsDBNull(rwCliente("nombre")) Then
                    nombreCliente = rwCliente("nombre").ToString().Trim()
                End If
                If Not IsDBNull(rwCliente("apellido1")) Then
                    apellido1Cliente = rwCliente("apellido1").ToString().Trim()
                End If
                If Not IsDBNull(rwCliente("apellido2")) Then
                    apellido2Cliente = rwCliente("apellido2").ToString().Trim()
                End If
                ' Aquí se obtiene el NombreRazon del destinatario
                nombreRazonDestinatario = (nombreCliente & " " & apellido1Cliente & " " & apellido2Cliente).Trim()
                If Not IsDBNull(rwCliente("cif")) Then
                    nifDestinatario = rwCliente("cif").ToString().Trim().ToUpper()
                End If
                ' Only a customer with a NIF other than "0T" and a non-empty name counts as
                ' normal. A missing customer row or an idcliente of 0 is also treated as
                ' anonymous.
                clienteNormal = (nifDestinatario <> "" AndAlso nifDestinatario <> "0T" AndAlso nombreRazonDestinatario <> "") 'SI no es un CLIENTE NORMAL debe ser un CLIENTE ANÓNIMO
            End If
        End If
        ' F1 carries a Destinatarios block and F2 carries none. The type is part of the
        ' fingerprint.
        Dim tipoFactura As String = If(clienteNormal, "F1", "F2")
        ' Clears any partial data so an anonymous invoice never sends a name or NIF.
        If Not clienteNormal Then nombreRazonDestinatario = "" : nifDestinatario = ""

        ' Construir la descripción de la operación:
        ' Si se ha rellenado el campo "obra" se usa su contenido;
        ' en caso contrario se deja el texto genérico "Factura emitida".
        Dim descripcionOperacion As String = "Factura emitida"
        ' The column check lets the row arrive without an obra column.
        If rwFactura.Table.Columns.Contains("obra") AndAlso Not IsDBNull(rwFactura.Item("obra")) Then
            Dim obra As String = rwFactura.Item("obra").ToString().Trim()
            If obra <> "" Then
                descripcionOperacion = obra
            End If
        End If

        ' Genera la marca de tiempo con zona horaria+identificador
        Dim fechaHoraHusoGenRegistro As String = DateTimeOffset.Now.ToString("yyyy-MM-ddTHH:mm:sszzz")
        Dim idFactura As Integer = Convert.ToInt32(rwFactura.Item("id"))

        ' Returns one row per VAT rate, and HAVING drops rates whose lines add up to zero. The
        ' quota is rounded per rate; for example, a base of 33.33 at 10 gives ROUND(3.333, 2) =
        ' 3.33.
        Dim dtGravel As DataTable = modConexionServer.consultar("SELECT SUM(total) AS base, iva, ROUND((SUM(total) * iva) / 100, 2) AS cuotaiva FROM ing_facturaspartidas WHERE idfactura = " & idFactura & " GROUP BY iva HAVING SUM(total) <> 0 ORDER BY iva", bdEmpresaServer)
        ' Raised before any RegistroFactura element is written.
        If dtGravel.Rows.Count = 0 Then
            Throw New Exception("La factura no contiene bases imponibles para enviar.")
        End If

        Dim prevIdEmisorFactura As String = ""
        Dim prevFechaExpedicionFactura As String = ""
        Dim prevNumSerieFactura As String = ""
        Dim prevHuellaAnterior As String = ""
        Dim hayRegistroAnterior As Boolean = False

        ' Buscar el registro anterior en base al id
        Dim dtPrevia As DataTable = modConexionServer.consultar("SELECT ing_facturas.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumFactura, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriefactura seriePredefinida FROM ing_facturas LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_facturas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_facturas.id <> " & idFactura & " AND ing_facturas.huellaVerifactu IS NOT NULL AND ing_facturas.huellaVerifactu <> '' AND ing_facturas.fechaHoraGenRegistro IS NOT NULL ORDER BY ing_facturas.fechaHoraGenRegistro DESC LIMIT 1", bdEmpresaServer)
        If dtPrevia.Rows.Count > 0 Then
            Dim rwPrevia As DataRow = dtPrevia.Rows(0)
            ' The previous issuer is taken from the current issuer, not read from the previous
            ' row.
            prevIdEmisorFactura = iDEmisorFactura
            prevFechaExpedicionFactura = Convert.ToDateTime(rwPrevia.Item("fecha")).ToString("dd-MM-yyyy")
            If Not IsDBNull(rwPrevia.Item("huellaVerifactu")) Then
                prevHuellaAnterior = rwPrevia.Item("huellaVerifactu").ToString().Trim()
            End If
            Dim previoNumero As String = rwPrevia.Item("numero").ToString().Trim()
            Dim previoSerie As String = ""
            If Not IsDBNull(rwPrevia.Item("serie")) Then
                previoSerie = rwPrevia.Item("serie").ToString().Trim()
            End If
            Dim previoDigitosNumFactura As Integer = digitosNumFactura
            If rwPrevia.Table.Columns.Contains("digitosNumFactura") AndAlso Not IsDBNull(rwPrevia.Item("digitosNumFactura")) Then
                Integer.TryParse(rwPrevia.Item("digitosNumFactura").ToString(), previoDigitosNumFactura)
            End If
            If previoDigitosNumFactura > previoNumero.Length Then
                previoNumero = modIngresos.formatoNumeroDigitos(previoNumero, previoDigitosNumFactura)
            End If
            Dim previaSeriePredefinida As String = seriePredefinida
            If rwPrevia.Table.Columns.Contains("seriePredefinida") AndAlso Not IsDBNull(rwPrevia.Item("seriePredefinida")) Then
                previaSeriePredefinida = rwPrevia.Item("seriePredefinida").ToString()
            End If
            ' Built the same way as numFactura, so the chained number matches the one sent for
            ' that invoice.
            prevNumSerieFactura = modIngresos.ordenNumeroSerie(previaSeriePredefinida, previoNumero, previoSerie)
            ' Chaining needs all four previous values. If any is missing, the record is sent as
            ' PrimerRegistro.
            hayRegistroAnterior = (prevIdEmisorFactura <> "" AndAlso prevNumSerieFactura <> "" AndAlso prevFechaExpedicionFactura <> "" AndAlso prevHuellaAnterior <> "")
        End If
        With documentoXml
            .WriteStartElement("sum:RegistroFactura")
            .WriteStartElement("sum1:RegistroAlta")
            .WriteElementString("sum1:IDVersion", versionEsquema)
            .WriteStartElement("sum1:IDFactura")
            .WriteElementString("sum1:IDEmisorFactura", iDEmisorFactura)
            .WriteElementString("sum1:NumSerieFactura", numFactura)
            .WriteElementString("sum1:FechaExpedicionFactura", fechaFactura)
            .WriteEndElement()
            .WriteElementString("sum1:NombreRazonEmisor", nombreRazonEmisor)
            .WriteElementString("sum1:TipoFactura", tipoFactura)
            .WriteElementString("sum1:DescripcionOperacion", descripcionOperacion)
            ' Only F1 invoices get a recipient block.
            If clienteNormal Then
                .WriteStartElement("sum1:Destinatarios")
                .WriteStartElement("sum1:IDDestinatario")
                .WriteElementString("sum1:NombreRazon", nombreRazonDestinatario)
                .WriteElementString("sum1:NIF", nifDestinatario)
                .WriteEndElement()
                .WriteEndElement()
            End If
            Dim importeTotalBases As Decimal = 0
            Dim importeTotalCuotas As Decimal = 0
            .WriteStartElement("sum1:Desglose")
            For i As Integer = 0 To dtGravel.Rows.Count - 1
                Dim ClaveRegimen As String = "01" '01 Operación de régimen general / 02 Exportación / 03 Operaciones a las que se aplique el régimen especial de bienes usados, objetos de arte, antigüedades y objetos de colección. / 04 Régimen especial del oro de inversión / 05 Régimen especial de las agencias de viajes / 06 Régimen especial grupo de entidades en IVA (Nivel Avanzado) / 07 Régimen especial del criterio de caja / 08 Operaciones sujetas al IPSI/IGIC (Impuesto sobre la Producción, los Servicios y la Importación / 09 Facturación de las prestaciones de servicios de agencias de viaje que actúan como mediadoras en nombre y por cuenta ajena (D.A.4ª RD1619/2012) / 10 Cobros por cuenta de terceros de honorarios profesionales o de derechos derivados de la propiedad industrial, de autor u otros por sociedades, asociaciones, colegios profesionales u otras entidades que los perciban de sus socios, colegiados o asociados, en su condición de intermediarios. (Ley 9/2017, de 8noviembre, de Contratos del Sector Público, por la que se transponen al ordenamiento jurídico español las Directivas del Parlamento Europeo y del Consejo 2014/23/UE y 2014/24/UE, de 26 de febrero de 2014) / 11 Operaciones de arrendamiento de local de negocio / 12 Factura con IVA pendiente de devengo en certificaciones de obra cuyo destinatario sea una Administración Pública / 13 Factura con IVA pendiente de devengo en operaciones de tracto sucesivo / 14 Factura con IVA pendiente de devengo en Ventas a plazos de bienes / 15 Factura con IVA pendiente de devengo en Administraciones Públicas, cuando el contrato se ha adjudicado de acuerdo con la Disposición adicional primera, apartados 7, 8 y 9, de la Ley 30/2007, de 30 de octubre, de Contratos del Sector Público. / 16 Factura con IVA pendiente del devengo cuando el destinatario es (…) Administraciones Públicas y adicionalmente las aplicables (leyes de adhesión: Canarias,País Vasco y Navarra)
                Dim CalificacionOperacion As String = "S1" 'S1 Operación Sujeta y No exenta - Sin inversión del sujeto pasivo.
                Dim TipoImpositivo As Decimal = Convert.ToDecimal(dtGravel.Rows(i).Item("iva")) '21 IVA General
                Dim BaseImponibleOimporteNoSujeto As Decimal = Convert.ToDecimal(dtGravel.Rows(i).Item("base"))
                Dim CuotaRepercutida As Decimal = Convert.ToDecimal(dtGravel.Rows(i).Item("cuotaiva"))
                ' The totals are sums of the rounded per-rate figures. For example, rows
                ' 100.00/21.00 and 50.00/5.00 give CuotaTotal 26.00 and ImporteTotal 176.00.
                importeTotalBases = importeTotalBases + BaseImponibleOimporteNoSujeto
                importeTotalCuotas = importeTotalCuotas + CuotaRepercutida
                .WriteStartElement("sum1:DetalleDesglose")
                .WriteElementString("sum1:Impuesto", "01")
                .WriteElementString("sum1:ClaveRegimen", ClaveRegimen)
                .WriteElementString("sum1:CalificacionOperacion", CalificacionOperacion)
                ' InvariantCulture keeps "." as the decimal separator whatever the Windows
                ' regional settings, and these same strings feed the fingerprint.
                .WriteElementString("sum1:TipoImpositivo", TipoImpositivo.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))
                .WriteElementString("sum1:BaseImponibleOimporteNoSujeto", BaseImponibleOimporteNoSujeto.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))
                .WriteElementString("sum1:CuotaRepercutida", CuotaRepercutida.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))
                .WriteEndElement()
            Next
            .WriteEndElement() 'Desglose
            Dim importeTotalFactura As Decimal = importeTotalBases + importeTotalCuotas 'cantidad total de la factura + IVA si tiene
            .WriteElementString("sum1:CuotaTotal", importeTotalCuotas.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))
            .WriteElementString("sum1:ImporteTotal", importeTotalFactura.ToString("F2", System.Globalization.CultureInfo.InvariantCulture))
            .WriteStartElement("sum1:Encadenamiento")
            If Not hayRegistroAnterior Then
                .WriteElementString("sum1:PrimerRegistro", "S")
            Else
                .WriteStartElement("sum1:RegistroAnterior")
                .WriteElementString("sum1:IDEmisorFactura", prevIdEmisorFactura)
                .WriteElementString("sum1:NumSerieFactura", prevNumSerieFactura)
                .WriteElementString("sum1:FechaExpedicionFactura", prevFechaExpedicionFactura)
                .WriteElementString("sum1:Huella", prevHuellaAnterior)
                .WriteEndElement()
            End If
            .WriteEndElement() 'Encadenamiento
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
            .WriteEndElement() 'SistemaInformatico
            ' Se añade el nodo FechaHoraHusoGenRegistro que contendrá la marca de tiempo
            .WriteElementString("sum1:FechaHoraHusoGenRegistro", fechaHoraHusoGenRegistro)
            .WriteElementString("sum1:TipoHuella", "01") '01 SHA-256


            ' Se añade el nodo 'TipoHuella' y 'Huella' que obligatoriamente han de ser los dos últimos
            Dim huella As String = generarHuella(iDEmisorFactura, numFactura, fechaFactura, tipoFactura, importeTotalCuotas.ToString("F2", System.Globalization.CultureInfo.InvariantCulture), importeTotalFactura.ToString("F2", System.Globalization.CultureInfo.InvariantCulture), prevHuellaAnterior, fechaHoraHusoGenRegistro)
            .WriteElementString("sum1:Huella", huella)
            Dim resultado = huella
            .WriteEndElement() 'RegistroAlta
            .WriteEndElement() 'RegistroFactura
            Return resultado
        End With
    End Function
    Private Function generarHuella(ByVal IDEmisorFactura As String, ByVal NumSerieFactura As String, ByVal FechaExpedicionFactura As String, ByVal TipoFactura As String, ByVal CuotaTotal As String, ByVal ImporteTotal As String, ByVal HuellaAnterior As String, ByVal FechaHoraHusoGenRegistro As String) As String
        ' Si “Huella” está vacío, el resultado queda:
        ' "IDEmisorFactura=00000000A&NumSerieFactura=abc123-4762&FechaExpedicionFactura=07-04-2025&TipoFactura=F2&CuotaTotal=1234.12&ImporteTotal=0.00&Huella=&FechaHoraHusoGenRegistro=2025-07-04T21:22:17+02:00"
        ' Si “Huella” tiene valor, el resultado sería:
        ' "IDEmisorFactura=00000000A&NumSerieFactura=abc123-4762&FechaExpedicionFactura=07-04-2025&TipoFactura=F2&CuotaTotal=1234.12&ImporteTotal=0.00&Huella=B0DA6217C9B4FEAEFB3E015E9B285B4621697C6416CC78B1631692DC9A67EEC3&FechaHoraHusoGenRegistro=2025-07-04T21:22:17+02:00"
        ' Además, tened en cuenta que NO llevan punto de separación de miles, por ejemplo, si se importe fuera 1.000,00 se escibiria como 1000.00
        If String.IsNullOrEmpty(HuellaAnterior) Then HuellaAnterior = ""
        ' Field names and order are fixed, with each value joined as name=value and separated by
        ' "&". With no predecessor the pair stays as "Huella=" followed directly by
        ' "&FechaHoraHusoGenRegistro=".
        Dim cadena As String = "IDEmisorFactura=" & IDEmisorFactura &
        "&NumSerieFactura=" & NumSerieFactura &
        "&FechaExpedicionFactura=" & FechaExpedicionFactura &
        "&TipoFactura=" & TipoFactura &
        "&CuotaTotal=" & CuotaTotal.Replace(",", ".") &
        "&ImporteTotal=" & ImporteTotal.Replace(",", ".") &
        "&Huella=" & HuellaAnterior &
        "&FechaHoraHusoGenRegistro=" & FechaHoraHusoGenRegistro
        Return getHashVerifactu(cadena)
    End Function
    ''' <summary>
    ''' Returns 64 uppercase hexadecimal characters, the form that is stored and chained into the
    ''' next record.
    ''' </summary>
    Private Function getHashVerifactu(ByVal referencia As String) As String
        Using sha256 As SHA256 = SHA256.Create() ' crea el objeto Hash de SHA-256
            Dim inputBytes As Byte() = Encoding.UTF8.GetBytes(referencia) ' codifica la cadena de referencia en bytes
            Dim hashBytes As Byte() = sha256.ComputeHash(inputBytes) ' calcula el hash de la cadena de bytes
            Dim hashHex As String = BitConverter.ToString(hashBytes).Replace("-", "").ToUpper() ' convierte el hash de bytes a string hexadecimal
            Return hashHex ' devuelve el hash como una cadena de texto
        End Using
    End Function
    ''' <summary>
    ''' Returns plain text, not XML, one item per line joined with vbNewLine (CR LF), which is what
    ''' emitirFacturas splits on. The lines are "Estado del envío: ...", optional "CSV: ..." and
    ''' "NIF Presentador: ...", then, for each record, a separator, "Factura: ...", "Estado: ..."
    ''' and possibly "Error (code): text" or "Huella correcta: ...". Renaming any prefix breaks the
    ''' parsing in emitirFacturas.
    ''' </summary>
    Private Function procesarRespuestaAeat(respuestaAeat As String) As String
        Dim resultado As String
        Dim mensaje As String = ""
        Dim numeroFactura As String = ""

        Try
            Dim doc As New XmlDocument()
            doc.LoadXml(respuestaAeat)

            Dim xmlNsManager As New XmlNamespaceManager(doc.NameTable)
            xmlNsManager.AddNamespace("env", "http://schemas.xmlsoap.org/soap/envelope/")
            xmlNsManager.AddNamespace("tikR", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/tike/cont/ws/RespuestaSuministro.xsd")
            xmlNsManager.AddNamespace("tik", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/tike/cont/ws/SuministroInformacion.xsd")

            ' Buscar errores SOAP
            Dim faultNode As XmlNode = doc.SelectSingleNode("//env:Fault", xmlNsManager)
            ' A fault returns a single line carrying none of the prefixes emitirFacturas parses,
            ' so the invoice is stored with an empty state and message.
            If faultNode IsNot Nothing Then
                ' SOAP 1.1 puts faultcode and faultstring in no namespace, hence the unprefixed
                ' names.
                Dim faultCode As String = faultNode.SelectSingleNode("faultcode")?.InnerText
                Dim faultString As String = faultNode.SelectSingleNode("faultstring")?.InnerText
                Return String.Format("SOAP Fault: {0} - {1}", faultCode, faultString).Trim()
            End If

            ' Procesar respuesta normal
            Dim estadoEnvio As String = doc.SelectSingleNode("//tikR:EstadoEnvio", xmlNsManager)?.InnerText
            mensaje &= "Estado del envío: " & estadoEnvio
            Dim CSV As String = doc.SelectSingleNode("//tikR:CSV", xmlNsManager)?.InnerText
            If Not String.IsNullOrEmpty(CSV) Then
                mensaje &= vbNewLine & "CSV: " & CSV
            End If
            Dim NIFPresentador As String = doc.SelectSingleNode("//tikR:DatosPresentacion/tik:NIFPresentador", xmlNsManager)?.InnerText
            If Not String.IsNullOrEmpty(NIFPresentador) Then
                mensaje &= vbNewLine & "NIF Presentador: " & NIFPresentador
            End If

            ' Recorrer respuestas de líneas
            Dim respuestas As XmlNodeList = doc.SelectNodes("//tikR:RespuestaLinea", xmlNsManager)

            If respuestas IsNot Nothing Then
                For Each respuesta As XmlNode In respuestas
                    numeroFactura = respuesta.SelectSingleNode("tikR:IDFactura/tik:NumSerieFactura", xmlNsManager)?.InnerText
                    Dim estadoRegistro As String = respuesta.SelectSingleNode("tikR:EstadoRegistro", xmlNsManager)?.InnerText
                    Dim codigoError As String = respuesta.SelectSingleNode("tikR:CodigoErrorRegistro", xmlNsManager)?.InnerText
                    Dim descripcionError As String = respuesta.SelectSingleNode("tikR:DescripcionErrorRegistro", xmlNsManager)?.InnerText
                    mensaje &= vbNewLine & "-----------------------------------------" & vbNewLine & String.Format("Factura: {0}", numeroFactura) & vbNewLine
                    mensaje &= String.Format("Estado: {0}", estadoRegistro)

                    If Not String.IsNullOrEmpty(codigoError) Then
                        ' For code 2000, the error line is replaced by the 64-character
                        ' fingerprint found after "Huella calculada:". As a result emitirFacturas
                        ' sees no Error line and codRespuesta stays 0. If the text does not match
                        ' the pattern, nothing is added for that record.
                        If codigoError = "2000" Then
                            Dim patron As String = "Huella calculada:\s*([A-Fa-f0-9]{64})" ' Expresión para capturar una cadena hexadecimal de 64 caracteres después de "Huella calculada:"
                            Dim regex As New Regex(patron)
                            Dim match As Match = regex.Match(descripcionError)
                            If match.Success Then mensaje &= vbNewLine & String.Format("Huella correcta: {0}", match.Groups(1).Value) ' Muestra solo la huella, no la desc. completa
                        Else
                            mensaje &= vbNewLine & String.Format("Error ({0}): {1}", codigoError, descripcionError)
                        End If
                    End If
                Next
            End If
        Catch ex As System.Xml.XmlException
            ' An unreadable reply keeps the same line shape, with "Estado: Incorrecto" followed by
            ' the raw reply, so the state saved on the invoice is "Incorrecto".
            mensaje = "Estado del envío: Incorrecto" & vbNewLine & "-----------------------------------------" & vbNewLine & String.Format("Factura: {0}", numeroFactura) & vbNewLine & "Estado: Incorrecto" & vbNewLine & respuestaAeat
        Catch ex As Exception
            mensaje = "Error procesando respuesta AEAT: " & ex.Message
        End Try

        resultado = mensaje
        Return resultado
    End Function
End Module
Public Class VerifactuModule
    Private certificadoEnvio As X509Certificate2

    ' Modelo para generar XML de factura
    Friend Function GenerarXmlFactura(idFActura) As Object

    End Function

    ' Enviar factura a la AEAT
    Public Function EnviarFacturaAEAT(xmlFactura As String, uuidAnterior As String, certificado As X509Certificate2) As String
        ' Se calcula la huella, se inserta en el XML, se firma y se envía a la AEAT
        Dim hash As String = CalcularHash(xmlFactura, uuidAnterior)
        Dim xmlFacturaConHash As String = InsertarHashEnXML(xmlFactura, hash)

        ' Firmar el XML de la factura con el certificado digital
        Dim xmlFirmado As String = FirmarXML(xmlFacturaConHash, certificado)
        certificadoEnvio = certificado
        ' Enviar el XML a la AEAT
        Dim respuesta As String = EnviarXMLaAEAT(xmlFirmado)

        Return respuesta
    End Function

    ' Función para calcular el hash SHA-256 para asegurar la cadena de facturas
    Private Function CalcularHash(xmlFactura As String, uuidAnterior As String) As String
        ' The previous value is placed before the XML text, so swapping the two changes the hash.
        Dim cadena As String = uuidAnterior & xmlFactura
        Using sha256 As SHA256 = SHA256.Create()
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(cadena)
            Dim hash As Byte() = sha256.ComputeHash(bytes)
            Return Convert.ToBase64String(hash)
        End Using
    End Function

    ' Insertar el hash en el XML de la factura
    Private Function InsertarHashEnXML(xml As String, hash As String) As String
        ' Insertar el hash en el XML de la factura generada
        Dim xmlDoc As New XmlDocument()
        xmlDoc.LoadXml(xml)

        Dim hashElement As XmlElement = xmlDoc.CreateElement("VeriFactuHash")
        hashElement.InnerText = hash
        ' The hash element is appended as the last child of the root element.
        xmlDoc.DocumentElement.AppendChild(hashElement)

        Return xmlDoc.OuterXml
    End Function

    ' Firmar el XML con certificado digital
    Private Function FirmarXML(xml As String, certificado As X509Certificate2) As String
        Return xml
    End Function

    ' Enviar el XML firmado a la AEAT
    Private Function EnviarXMLaAEAT(xml As String) As String
        Dim request As HttpWebRequest = DirectCast(WebRequest.Create("https://aeat.es/verifactu/envio"), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "application/xml"
        ' The certificate is presented as the client certificate during the TLS handshake.
        request.ClientCertificates.Add(GetCertificado())

        Dim data() As Byte = Encoding.UTF8.GetBytes(xml)
        Using stream As Stream = request.GetRequestStream()
            stream.Write(data, 0, data.Length)
        End Using

        ' Obtener la respuesta de la AEAT
        Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
            Using reader As New StreamReader(response.GetResponseStream())
                Dim result As String = reader.ReadToEnd()
                Return result
            End Using
        End Using
    End Function

    ' Obtener el certificado digital desde el almacén de Windows
    Private Function GetCertificado() As X509Certificate2
        If certificadoEnvio IsNot Nothing Then Return certificadoEnvio
        Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        ' The store is opened read-only and closed before the certificate is returned.
        store.Open(OpenFlags.ReadOnly)
        Try
            Dim certs As X509Certificate2Collection = store.Certificates
            Dim certificado As X509Certificate2 = certs(0) ' Obtener el primer certificado
            Return certificado
        Finally
            store.Close()
        End Try
    End Function

End Class
