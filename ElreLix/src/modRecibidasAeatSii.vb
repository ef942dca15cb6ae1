' Builds a SOAP envelope that lists received invoices for the tax agency's SII service, posts it
' with a certificate and writes each answered line back onto its accounting entry.
' facturasRecibidas collects entry ids from the form's list and passes them to EnviarRecibidas,
' which modSiiAutomatico also calls for a single entry. EnviarRecibidas reads each entry, records
' why an invoice is refused, and writes one record per invoice into the file at ruta through
' escribirDesglose and escribirDetalle. It then sends that file and hands the reply to
' procesarRespuestaAeat. The dictionary keyed by supplier NIF, invoice number and date links the
' records that were written to their entry ids, so the reply can be matched back.
Imports System.Xml

Module modRecibidasAeatSii
    ''' <summary>
    ''' Endpoint that the written file is posted to through EnviarSolicitudConCertificado once at
    ''' least one invoice record has been written.
    ''' </summary>
    Private Const URL_RECIBIDAS As String = "https://www1.agenciatributaria.gob.es/wlpl/SSII-FACT/ws/fr/SiiFactFRV1SOAP"

    ''' <summary>
    ''' Scans every row of the form's list and reports the row index as progress. Ejercicio and
    ''' periodo are stamped on every record, and the records are sent to the company database given
    ''' by modConexionServer.bdEmpresaServer.
    ''' </summary>
    Friend Function facturasRecibidas(ByVal frmLibroFacturasRecibidas As frmLibroFacturasRecibidas, ByVal rwEmpresa As DataRow, ByVal ruta As String, ByVal bwSii As ComponentModel.BackgroundWorker, ByVal Ejercicio As String, ByVal periodo As String) As String
        Dim registros As New List(Of modSiiAutomatico.RegistroSii)
        ' HashSet.Add returns False for an id already seen, so an entry that shows up on several
        ' rows yields only one record.
        Dim idsYaAñadidos As New HashSet(Of Integer)

        For i As Integer = 0 To frmLibroFacturasRecibidas.lvListado.Items.Count - 1
            bwSii.ReportProgress(i)
            Dim item As ListViewItem = frmLibroFacturasRecibidas.lvListado.Items(i)

            ' The column indexes are fixed. A row is dropped when column 27 reads "Excluido", when
            ' column 13 has no "303" or when column 26 holds "x".
            If item.SubItems(27).Text = "Excluido" OrElse Not item.SubItems(13).Text.Contains("303") OrElse item.SubItems(26).Text = "x" Then Continue For

            ' The first column must hold the numeric entry id, because CInt throws on text that is
            ' not a number.
            Dim idAsiento As Integer = CInt(item.Text)
            If idsYaAñadidos.Add(idAsiento) Then
                registros.Add(New modSiiAutomatico.RegistroSii With {.IdAsiento = idAsiento, .Descripcion = item.SubItems(3).Text, .Ejercicio = Ejercicio, .Periodo = periodo})
            End If
        Next

        Return EnviarRecibidas(registros, rwEmpresa, modConexionServer.bdEmpresaServer, ruta)
    End Function

    ''' <summary>
    ''' Always writes the envelope to ruta, replacing any file already there, even when no record
    ''' ends up in it. Returns a summary text made of the agency's answer or a nothing-to-send
    ''' message, plus any notice about refused invoices.
    ''' </summary>
    Friend Function EnviarRecibidas(ByVal registros As List(Of modSiiAutomatico.RegistroSii), ByVal rwEmpresa As DataRow, ByVal bd As String, ByVal ruta As String) As String
        Dim nombreClaseClienteAeat As String = rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")
        ' Trim removes the trailing spaces left when the surname fields are empty.
        nombreClaseClienteAeat = nombreClaseClienteAeat.ToString.Trim
        Dim CifClienteAeat As String = rwEmpresa("cif")

        ' Maps each invoice key to the entry id it was built from. Its count decides whether
        ' anything is sent, and procesarRespuestaAeat uses it to find the entry for each reply
        ' line.
        Dim idPorFactura As New Dictionary(Of String, Integer)
        Dim noEnviadas As Integer = 0

        ' UTF8Encoding(False) writes no byte-order mark. The Using block closes the file before it
        ' is sent, so the sender reads a complete document.
        Using documentoXml As New XmlTextWriter(ruta, New System.Text.UTF8Encoding(False))
            documentoXml.Formatting = Formatting.Indented
            With documentoXml
                ' Passing True makes the XML declaration say standalone="yes".
                .WriteStartDocument(True)
                .WriteStartElement("soapenv:Envelope")
                .WriteAttributeString("xmlns:soapenv", "http://schemas.xmlsoap.org/soap/envelope/")
                .WriteAttributeString("xmlns:siiLR", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/ssii/fact/ws/SuministroLR.xsd")
                .WriteAttributeString("xmlns:sii", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/ssii/fact/ws/SuministroInformacion.xsd")

                .WriteStartElement("soapenv:Header")
                .WriteEndElement() '<soapenv:Header>

                .WriteStartElement("soapenv:Body")
                .WriteStartElement("siiLR:SuministroLRFacturasRecibidas")
                .WriteStartElement("sii:Cabecera")
                .WriteElementString("sii:IDVersionSii", "1.1")
                .WriteStartElement("sii:Titular")
                .WriteElementString("sii:NombreRazon", nombreClaseClienteAeat)
                .WriteElementString("sii:NIF", CifClienteAeat)
                .WriteEndElement() '<sii:Titular>
                ' Every submission uses this fixed communication type.
                .WriteElementString("sii:TipoComunicacion", "A0")
                .WriteEndElement() '<sii:Cabecera>

                For Each registro As modSiiAutomatico.RegistroSii In registros
                    Dim idAsiento As Integer = registro.IdAsiento
                    ' Returns one row per posting line, with the entry's date, document and
                    ' supplier columns repeated on each row. The LEFT JOIN leaves the supplier
                    ' columns null when the subaccount is not linked to a supplier. Row 0 supplies
                    ' the header fields.
                    Dim tbAsiento As DataTable = modConexionServer.consultar("SELECT cont_asientos.fecha, cont_asientos.documento, CONCAT_WS(' ', gast_proveedores.nombre, gast_proveedores.apellido1, gast_proveedores.apellido2) NombreProveedor, gast_proveedores.cif cifProveedor, cont_apuntes.* FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id LEFT JOIN gast_proveedores ON cont_subcuentas.idorigen=gast_proveedores.id WHERE cont_asientos.id=" & idAsiento & " ORDER by cont_apuntes.linea, cont_apuntes.id", bd)
                    ' An entry that is not found is skipped without being counted as refused.
                    If tbAsiento.Rows.Count = 0 Then Continue For

                    Dim nombreProveedor As String = If(IsDBNull(tbAsiento.Rows(0).Item("NombreProveedor")), "", CStr(tbAsiento.Rows(0).Item("NombreProveedor")).Trim)
                    Dim cifProveedor As String = If(IsDBNull(tbAsiento.Rows(0).Item("cifProveedor")), "", CStr(tbAsiento.Rows(0).Item("cifProveedor")).Trim)
                    ' A missing NIF or name stores the reason in error_sii and counts the invoice
                    ' as not sent, and no record is written for it.
                    If cifProveedor = "" OrElse nombreProveedor = "" Then
                        modSiiAutomatico.GuardarError(idAsiento, "No enviada: el proveedor no tiene NIF o la subcuenta no está vinculada a un proveedor", bd)
                        noEnviadas += 1
                        Continue For
                    End If

                    ' Only base lines tagged with model 303 are kept. An entry with none is
                    ' skipped silently, without an error and without being counted.
                    Dim lineas As List(Of modSiiAutomatico.LineaIvaSii) = modSiiAutomatico.LineasIva(tbAsiento, soloModelo303:=True)
                    If lineas.Count = 0 Then Continue For

                    ' Signo is the sign of the base amount, so any negative base line refuses the
                    ' whole invoice.
                    If lineas.Exists(Function(l) l.Signo < 0) Then
                        modSiiAutomatico.GuardarError(idAsiento, "No enviada: las facturas rectificativas se deben presentar a mano en la AEAT", bd)
                        noEnviadas += 1
                        Continue For
                    End If

                    Dim numFactura As String = tbAsiento.Rows(0).Item("documento")
                    ' The dd-MM-yyyy text is reused for the invoice key, the issue date and the
                    ' operation date.
                    Dim fecha As String = Format(CDate(tbAsiento.Rows(0).Item("fecha")), "dd-MM-yyyy")

                    Dim claveFactura As String = cifProveedor & "|" & numFactura & "|" & fecha
                    ' A second entry with the same NIF, number and date gets no record and no
                    ' error, so the reply can only be mapped back to the first entry's id.
                    If idPorFactura.ContainsKey(claveFactura) Then Continue For
                    idPorFactura.Add(claveFactura, idAsiento)

                    Dim ClaveDescriptoraTod As String = "01"
                    Dim fechaRegistro As Date = CDate(tbAsiento.Rows(0).Item("fecha"))
                    ' Takes the last day of the entry's month. If that moment has already passed,
                    ' the current date is used instead. For example, an entry dated the 10th of a
                    ' 30-day month gets the 30th while the 30th has not yet begun, and today's
                    ' date after that.
                    Dim finMes As New Date(fechaRegistro.Year, fechaRegistro.Month, Date.DaysInMonth(fechaRegistro.Year, fechaRegistro.Month))
                    Dim fechaRegContable As String = Format(finMes, "dd-MM-yyyy")
                    If Date.Now() > finMes Then
                        fechaRegContable = Format(Date.Now(), "dd-MM-yyyy")
                    End If

                    .WriteStartElement("siiLR:RegistroLRFacturasRecibidas")
                    .WriteStartElement("sii:PeriodoLiquidacion")
                    .WriteElementString("sii:Ejercicio", registro.Ejercicio)
                    .WriteElementString("sii:Periodo", registro.Periodo)
                    .WriteEndElement() '<sii:PeriodoLiquidacion>
                    .WriteStartElement("siiLR:IDFactura")
                    .WriteStartElement("sii:IDEmisorFactura")
                    .WriteElementString("sii:NIF", cifProveedor)
                    .WriteEndElement() '<sii:IDEmisorFactura>
                    .WriteElementString("sii:NumSerieFacturaEmisor", numFactura)
                    .WriteElementString("sii:FechaExpedicionFacturaEmisor", fecha)
                    .WriteEndElement() '<siiLR:IDFactura>

                    .WriteStartElement("siiLR:FacturaRecibida")
                    .WriteElementString("sii:TipoFactura", "F1")
                    .WriteElementString("sii:FechaOperacion", fecha)
                    .WriteElementString("sii:ClaveRegimenEspecialOTrascendencia", ClaveDescriptoraTod)
                    ' An empty description falls back to "Factura " followed by the invoice
                    ' number.
                    .WriteElementString("sii:DescripcionOperacion", If(registro.Descripcion <> "", registro.Descripcion, "Factura " & numFactura))
                    .WriteStartElement("sii:DesgloseFactura")

                    ' Writes the VAT breakdown inside DesgloseFactura and returns the summed VAT
                    ' quota that is used below as CuotaDeducible.
                    Dim CuotaTotal As Double = escribirDesglose(documentoXml, lineas)

                    .WriteEndElement() '<sii:DesgloseFactura>

                    .WriteStartElement("sii:Contraparte")
                    .WriteElementString("sii:NombreRazon", nombreProveedor)
                    .WriteElementString("sii:NIF", cifProveedor)
                    .WriteEndElement() '<sii:Contraparte>

                    .WriteElementString("sii:FechaRegContable", fechaRegContable)
                    ' Covers the VAT quotas of both the reverse-charge lines and the normal lines.
                    ' Equivalence surcharge quotas are not included.
                    .WriteElementString("sii:CuotaDeducible", modSiiAutomatico.Importe(CuotaTotal))
                    .WriteEndElement() '<siiLR:FacturaRecibida>
                    .WriteEndElement() '<siiLR:RegistroLRFacturasRecibidas>
                Next

                .WriteEndElement() '<siiLR:SuministroLRFacturasRecibidas>
                .WriteEndElement() '<soapenv:Body>
                ' WriteEndDocument closes every element still open, here the envelope element.
                .WriteEndDocument()
            End With
            documentoXml.Flush()
        End Using

        ' The notice is appended both to the agency's summary and to the nothing-to-send message.
        Dim AvisoNoEnviadas As String = If(noEnviadas > 0, vbNewLine & noEnviadas & " factura(s) no se han enviado (ver el motivo en la columna de error).", "")

        Dim respuesta As String
        ' When no invoice record was written, no request is made, although the file at ruta has
        ' still been written.
        If idPorFactura.Count = 0 Then
            respuesta = "No hay facturas recibidas pendientes de enviar al SII." & AvisoNoEnviadas
        Else
            respuesta = procesarRespuestaAeat(modClienteAeat.EnviarSolicitudConCertificado(ruta, URL_RECIBIDAS, CifClienteAeat), idPorFactura, bd) & AvisoNoEnviadas
        End If

        Return respuesta
    End Function

    ''' <summary>
    ''' Splits the lines on the Isp flag. Reverse-charge lines go in an InversionSujetoPasivo block
    ''' first, and the remaining lines go in a DesgloseIVA block. Each block is left out when it is
    ''' empty, and input order is kept inside each block. For example, a normal line with quota 21
    ''' and a reverse-charge line with quota 10 give both blocks and return 31.
    ''' </summary>
    Private Function escribirDesglose(ByVal documentoXml As XmlTextWriter, ByVal lineas As List(Of modSiiAutomatico.LineaIvaSii)) As Double
        Dim cuotaTotal As Double = 0
        Dim lineasIsp As List(Of modSiiAutomatico.LineaIvaSii) = lineas.FindAll(Function(l) l.Isp)
        Dim lineasNormales As List(Of modSiiAutomatico.LineaIvaSii) = lineas.FindAll(Function(l) Not l.Isp)

        With documentoXml
            If lineasIsp.Count > 0 Then
                .WriteStartElement("sii:InversionSujetoPasivo")

                For Each l As modSiiAutomatico.LineaIvaSii In lineasIsp
                    escribirDetalle(documentoXml, l)
                    cuotaTotal += l.Cuota
                Next

                .WriteEndElement() '<sii:InversionSujetoPasivo>
            End If

            If lineasNormales.Count > 0 Then
                .WriteStartElement("sii:DesgloseIVA")

                For Each l As modSiiAutomatico.LineaIvaSii In lineasNormales
                    escribirDetalle(documentoXml, l)
                    cuotaTotal += l.Cuota
                Next

                .WriteEndElement() '<sii:DesgloseIVA>
            End If
        End With

        Return cuotaTotal
    End Function

    ''' <summary>
    ''' Amounts go through Importe, which rounds to two decimals with a dot separator, so 21 becomes
    ''' "21.00". The surcharge rate and quota are written only when the surcharge quota is not zero.
    ''' </summary>
    Private Sub escribirDetalle(ByVal documentoXml As XmlTextWriter, ByVal l As modSiiAutomatico.LineaIvaSii)
        With documentoXml
            .WriteStartElement("sii:DetalleIVA")
            .WriteElementString("sii:TipoImpositivo", modSiiAutomatico.Importe(l.Tipo))
            .WriteElementString("sii:BaseImponible", modSiiAutomatico.Importe(l.Base))
            .WriteElementString("sii:CuotaSoportada", modSiiAutomatico.Importe(l.Cuota))
            If l.CuotaRE <> 0 Then
                .WriteElementString("sii:TipoRecargoEquivalencia", modSiiAutomatico.Importe(l.TipoRE))
                .WriteElementString("sii:CuotaRecargoEquivalencia", modSiiAutomatico.Importe(l.CuotaRE))
            End If
            .WriteEndElement() '<sii:DetalleIVA>
        End With
    End Sub

    ''' <summary>
    ''' Reads the agency's reply and tallies each answered line by its state. It stores the CSV and
    ''' error text on the matching entry and returns a readable summary.
    ''' </summary>
    Private Function procesarRespuestaAeat(ByVal respuestaAeat As String, ByVal enviados As Dictionary(Of String, Integer), ByVal bd As String) As String
        Dim xmlDoc As System.Xml.XmlDocument = modClienteAeat.CargarRespuesta(respuestaAeat)
        Dim nsManager As XmlNamespaceManager = GetNamespaceManager(xmlDoc)

        ' A missing node gives an empty string, and the summary later prints "sin estado" for it.
        Dim estadoEnvio As String = If(xmlDoc.SelectSingleNode("//siiR:EstadoEnvio", nsManager)?.InnerText, "")
        Dim csv As String = ""
        ' The CSV is read once for the whole submission and is copied onto every accepted line.
        Dim nodoCsv As XmlNode = xmlDoc.SelectSingleNode("//siiR:CSV", nsManager)
        If nodoCsv IsNot Nothing Then csv = nodoCsv.InnerText

        Dim correctas As Integer = 0
        Dim aceptadasConErrores As Integer = 0
        Dim rechazadas As Integer = 0

        For Each lineaRespuesta As XmlNode In xmlDoc.SelectNodes("//siiR:RespuestaLinea", nsManager)
            Dim nifEmisor As String = If(lineaRespuesta.SelectSingleNode("siiR:IDFactura/sii:IDEmisorFactura/sii:NIF", nsManager)?.InnerText, "")
            Dim numFactura As String = If(lineaRespuesta.SelectSingleNode("siiR:IDFactura/sii:NumSerieFacturaEmisor", nsManager)?.InnerText, "")
            Dim fecha As String = If(lineaRespuesta.SelectSingleNode("siiR:IDFactura/sii:FechaExpedicionFacturaEmisor", nsManager)?.InnerText, "")
            Dim estadoLinea As String = If(lineaRespuesta.SelectSingleNode("siiR:EstadoRegistro", nsManager)?.InnerText, "")

            'Concatenamos el codigo y la descripcion
            Dim codigoError As XmlNode = lineaRespuesta.SelectSingleNode("siiR:CodigoErrorRegistro", nsManager)
            Dim descripcionError As XmlNode = lineaRespuesta.SelectSingleNode("siiR:DescripcionErrorRegistro", nsManager)
            Dim errorSII As String = ""
            ' The error text is filled only when both the code and the description are present.
            ' Otherwise it stays empty, and the UPDATE below clears error_sii.
            If codigoError IsNot Nothing AndAlso descripcionError IsNot Nothing Then errorSII = codigoError.InnerText & " - " & descripcionError.InnerText

            ' Lines that are not accepted get an empty CSV. Since EnviarAsiento only stops on a
            ' non-empty cvs_sii, such an entry can still be sent again automatically.
            Dim csvLinea As String = If(modClienteAeat.RegistroAceptado(estadoLinea), csv, "")

            ' Any state other than these two is counted as rejected, including a missing state.
            Select Case estadoLinea
                Case "Correcto" : correctas += 1
                Case "AceptadoConErrores" : aceptadasConErrores += 1
                Case Else : rechazadas += 1
            End Select

            'Localizamos el asiento por su clave del envio y, si no, por numero y fecha
            Dim clave As String = nifEmisor & "|" & numFactura & "|" & fecha
            Dim filtro As String
            Dim idAsiento As Integer
            ' The key is rebuilt from the reply's fields and matches only when they equal the NIF,
            ' number and dd-MM-yyyy date text that were sent. Otherwise the entry is looked up by
            ' document number, invoice origin and date.
            If enviados.TryGetValue(clave, idAsiento) Then
                filtro = "id=" & idAsiento
            Else
                filtro = "documento='" & modClienteAeat.TextoSql(numFactura) & "' AND origen='Fact. Recibida' AND fecha='" & modFunciones_comunes.formatoFechaDb(CDate(fecha)) & "'"
            End If

            modConexionServer.execSql("UPDATE cont_asientos SET cvs_sii='" & modClienteAeat.TextoSql(csvLinea) & "', error_sii='" & modClienteAeat.TextoSql(modSiiAutomatico.Recortar(errorSII)) & "' WHERE " & filtro, bd)
        Next

        ' The CSV line is added only when the reply carried one.
        Return "Envío al SII de facturas recibidas: " & If(estadoEnvio <> "", estadoEnvio, "sin estado") & vbNewLine & "Correctas: " & correctas & "   Aceptadas con errores: " & aceptadasConErrores & "   Rechazadas: " & rechazadas & If(csv <> "", vbNewLine & "CSV: " & csv, "")
    End Function

    ''' <summary>
    ''' Registers the prefixes used in the XPath queries above: siiR for the reply schema, sii for
    ''' the shared information schema and env for the SOAP envelope.
    ''' </summary>
    Private Function GetNamespaceManager(ByVal xmlDoc As System.Xml.XmlDocument) As XmlNamespaceManager
        Dim nsManager As New XmlNamespaceManager(xmlDoc.NameTable)
        nsManager.AddNamespace("env", "http://schemas.xmlsoap.org/soap/envelope/")
        nsManager.AddNamespace("siiR", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/ssii/fact/ws/RespuestaSuministro.xsd")
        nsManager.AddNamespace("sii", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/ssii/fact/ws/SuministroInformacion.xsd")
        Return nsManager
    End Function

End Module
