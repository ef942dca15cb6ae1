Imports System.Text
Imports System.Xml

''' <summary>
''' Genera y envía al SII las facturas emitidas.
''' </summary>
Module modEmitidasAeatSii

    ''' <summary>
    ''' Servicio electrónico de facturas emitidas del SII (entorno de producción).
    ''' </summary>
    Private Const URL_EMITIDAS As String = "https://www1.agenciatributaria.gob.es/wlpl/SSII-FACT/ws/fe/SiiFactFEV1SOAP"

    ''' <summary>
    ''' Localiza en el libro de facturas emitidas todos los asientos seleccionados y
    ''' genera el XML para ser enviado al SII
    ''' </summary>
    ''' <returns>Cadena con el resultado del envío, con formato para el usuario.</returns>
    Friend Function facturasEmitidas(ByVal frmLibroFacturasEmitidas As frmLibroFacturasEmitidas, ByVal rwEmpresa As DataRow,
                                     ByVal ruta As String, ByVal bwSii As System.ComponentModel.BackgroundWorker, ByVal Ejercicio As String,
                                     ByVal periodo As String) As String
        ' Localizamos en el listado todos los asientos seleccionados y generamos el xml para ser enviado al SII
        Dim registros As New List(Of modSiiAutomatico.RegistroSii)
        ' One entry can fill several list rows, so only its first row is taken, and that row's
        ' description is the one used.
        Dim idsAsientos As New HashSet(Of Integer)
        For i As Integer = 0 To frmLibroFacturasEmitidas.lvListado.Items.Count - 1
            'actualizamos el progreso del backgroudworker
            bwSii.ReportProgress(i)
            Dim row As ListViewItem = frmLibroFacturasEmitidas.lvListado.Items.Item(i)
            If row.SubItems(27).Text <> "x" Then
                ' CInt throws if the row text is not an integer entry id.
                Dim idAsiento As Integer = CInt(row.Text)
                If idsAsientos.Add(idAsiento) Then
                    registros.Add(New modSiiAutomatico.RegistroSii With {
                                  .IdAsiento = idAsiento,
                                  .Descripcion = row.SubItems(3).Text,
                                  .Ejercicio = Ejercicio,
                                  .Periodo = periodo})
                End If
            End If
        Next

        Return EnviarEmitidas(registros, rwEmpresa, bdEmpresaServer, ruta)
    End Function

    ''' <summary>
    ''' Genera y envía al SII las facturas emitidas dadas. Reutilizado también por el
    ''' envío automático. Devuelve un texto (para el usuario) describiendo el resultado.
    ''' </summary>
    Friend Function EnviarEmitidas(ByVal registros As List(Of modSiiAutomatico.RegistroSii), ByVal rwEmpresa As DataRow,
                                   ByVal bd As String, ByVal ruta As String) As String

        ' The & operator turns DBNull fields into empty text, and Trim removes spaces left at the
        ' ends. Example: "ACME", empty, empty gives "ACME". An empty middle field still leaves a
        ' double space.
        Dim nombreEmpresa As String = (rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")).ToString.Trim
        Dim nifEmpresa As String = rwEmpresa.Item("cif")

        ' Maps "number|dd-MM-yyyy" to the entry id so that each response line can be matched back
        ' to its entry.
        Dim enviados As New Dictionary(Of String, Integer)
        Dim noEnviadas As Integer = 0

        ' Written without a BOM, so the bytes sent start directly with the XML declaration.
        Using writer As XmlTextWriter = New XmlTextWriter(ruta, New UTF8Encoding(False)) With {
            .Formatting = Formatting.Indented
        }

            With writer
                .WriteStartDocument(True)

                ' The prefixes are written literally in element names and declared by hand just
                ' below. Renaming one means renaming the other.
                .WriteStartElement("soapenv:Envelope")
                .WriteAttributeString("xmlns:soapenv", "http://schemas.xmlsoap.org/soap/envelope/")
                .WriteAttributeString("xmlns:siiLR", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/ssii/fact/ws/SuministroLR.xsd")
                .WriteAttributeString("xmlns:sii", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/ssii/fact/ws/SuministroInformacion.xsd")
                .WriteStartElement("soapenv:Header")
                .WriteEndElement()
                .WriteStartElement("soapenv:Body")
                .WriteStartElement("siiLR:SuministroLRFacturasEmitidas")

                ' Cabecera: titular (la empresa) y tipo de comunicación (A0 = alta)
                .WriteStartElement("sii:Cabecera")
                .WriteElementString("sii:IDVersionSii", "1.1")
                .WriteStartElement("sii:Titular")
                .WriteElementString("sii:NombreRazon", nombreEmpresa)
                .WriteElementString("sii:NIF", nifEmpresa)
                .WriteEndElement() 'Titular
                .WriteElementString("sii:TipoComunicacion", "A0")
                .WriteEndElement() 'Cabecera

                ' Localizamos los asientos y escribimos cada uno como su registro
                For Each registro In registros
                    Dim idAsiento As Integer = registro.IdAsiento

                    ' Recuperamos los datos de la factura, el cliente y el detalle de IVA del asiento
                    Dim dtAsiento As DataTable = consultar("SELECT cont_asientos.fecha, cont_asientos.documento," &
                                                           " CONCAT_WS(' ', ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2) NombreCliente," &
                                                           " ing_clientes.cif cifCliente, cont_apuntes.*" &
                                                           " FROM cont_asientos JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento" &
                                                           " JOIN cont_subcuentas ON cont_apuntes.idsubcuenta=cont_subcuentas.id" &
                                                           " LEFT JOIN ing_clientes ON cont_subcuentas.idorigen=ing_clientes.id" &
                                                           " WHERE cont_asientos.id=" & idAsiento &
                                                           " ORDER by cont_apuntes.linea, cont_apuntes.id", bd)
                    ' An entry with no rows is skipped silently: no error is stored and it is not
                    ' counted in noEnviadas.
                    If dtAsiento.Rows.Count = 0 Then Continue For

                    ' The customer comes from the subaccount of the first row in line order. If
                    ' that row's subaccount is not linked to a customer, both fields are empty.
                    Dim nombreCliente As String = If(IsDBNull(dtAsiento.Rows(0).Item("NombreCliente")), "", CStr(dtAsiento.Rows(0).Item("NombreCliente")).Trim)
                    Dim cifCliente As String = If(IsDBNull(dtAsiento.Rows(0).Item("cifCliente")), "", CStr(dtAsiento.Rows(0).Item("cifCliente")).Trim)

                    ' El SII exige el NIF y el nombre del cliente contra el que se factura
                    If cifCliente = "" OrElse nombreCliente = "" Then
                        modSiiAutomatico.GuardarError(idAsiento, "No enviada: el cliente no tiene NIF o la subcuenta no está vinculada a un cliente", bd)
                        noEnviadas += 1
                        Continue For
                    End If

                    ' El primer apunte del asiento lleva el total de la factura
                    Dim totalFactura As Double = dtAsiento.Rows(0).Item("importe")
                    Dim bases As List(Of modSiiAutomatico.LineaIvaSii) = modSiiAutomatico.LineasIva(dtAsiento, False)
                    If bases.Count = 0 Then
                        modSiiAutomatico.GuardarError(idAsiento, "No enviada: el asiento no tiene base imponible", bd)
                        noEnviadas += 1
                        Continue For
                    End If
                    ' Any base with positive Signo, or a negative total, rejects the whole
                    ' invoice.
                    If bases.Exists(Function(l As modSiiAutomatico.LineaIvaSii) l.Signo > 0) OrElse totalFactura < 0 Then
                        ' Factura rectificativa: no se envía, se presenta a mano en la AEAT
                        modSiiAutomatico.GuardarError(idAsiento, "No enviada: las facturas rectificativas se deben presentar a mano en la AEAT", bd)
                        noEnviadas += 1
                        Continue For
                    End If
                    ' A single base with a zero rate rejects the whole invoice, even if its other
                    ' bases are taxed.
                    If bases.Exists(Function(l As modSiiAutomatico.LineaIvaSii) l.Tipo = 0) Then
                        modSiiAutomatico.GuardarError(idAsiento, "No enviada: tiene bases exentas o no sujetas, que se deben presentar a mano en la AEAT", bd)
                        noEnviadas += 1
                        Continue For
                    End If

                    Dim numeroFactura As String = dtAsiento.Rows(0).Item("documento")
                    Dim fechaFactura As String = Format(CDate(dtAsiento.Rows(0).Item("fecha")), "dd-MM-yyyy")
                    ' The date format must match the text the response returns in
                    ' FechaExpedicionFacturaEmisor. Otherwise the lookup in procesarRespuestaAeat
                    ' misses and falls back to searching by document.
                    Dim claveFactura As String = numeroFactura & "|" & fechaFactura
                    ' No se envía dos veces la misma factura
                    If enviados.ContainsKey(claveFactura) Then Continue For
                    ' Recorded only after every check has passed, so the dictionary holds exactly
                    ' the invoices written below.
                    enviados.Add(claveFactura, idAsiento)

                    ' Régimen especial o trascendencia: solo se admite el general (01)
                    Dim regimen As String = "01"

                    .WriteStartElement("siiLR:RegistroLRFacturasEmitidas")

                    ' Periodo de liquidación del registro
                    .WriteStartElement("sii:PeriodoLiquidacion")
                    .WriteElementString("sii:Ejercicio", registro.Ejercicio)
                    .WriteElementString("sii:Periodo", registro.Periodo)
                    .WriteEndElement() 'PeriodoLiquidacion

                    ' Identificación de la factura: la empresa emisora y el número
                    .WriteStartElement("siiLR:IDFactura")
                    .WriteStartElement("sii:IDEmisorFactura")
                    .WriteElementString("sii:NIF", nifEmpresa)
                    .WriteEndElement() 'IDEmisorFactura
                    .WriteElementString("sii:NumSerieFacturaEmisor", numeroFactura)
                    .WriteElementString("sii:FechaExpedicionFacturaEmisor", fechaFactura)
                    .WriteEndElement() 'IDFactura

                    .WriteStartElement("siiLR:FacturaExpedida")
                    ' Always F1, since corrective invoices were excluded above.
                    .WriteElementString("sii:TipoFactura", "F1")
                    .WriteElementString("sii:ClaveRegimenEspecialOTrascendencia", regimen)
                    .WriteElementString("sii:ImporteTotal", modSiiAutomatico.Importe(totalFactura))
                    ' An empty description falls back to "Factura " plus the invoice number.
                    .WriteElementString("sii:DescripcionOperacion", If(registro.Descripcion <> "", registro.Descripcion, "Factura " & numeroFactura))

                    ' Contraparte: el cliente contra el que se emite la factura
                    .WriteStartElement("sii:Contraparte")
                    .WriteElementString("sii:NombreRazon", nombreCliente)
                    .WriteElementString("sii:NIF", cifCliente)
                    .WriteEndElement() 'Contraparte

                    ' Desglose de la factura: una línea por tipo de IVA
                    .WriteStartElement("sii:TipoDesglose")
                    .WriteStartElement("sii:DesgloseFactura")
                    ' Every base is sent as subject and not exempt (S1). This holds only because
                    ' zero-rate bases were rejected above.
                    .WriteStartElement("sii:Sujeta")
                    .WriteStartElement("sii:NoExenta")
                    .WriteElementString("sii:TipoNoExenta", "S1")
                    .WriteStartElement("sii:DesgloseIVA")
                    For Each base As modSiiAutomatico.LineaIvaSii In bases
                        .WriteStartElement("sii:DetalleIVA")
                        .WriteElementString("sii:TipoImpositivo", modSiiAutomatico.Importe(base.Tipo))
                        .WriteElementString("sii:BaseImponible", modSiiAutomatico.Importe(base.Base))
                        .WriteElementString("sii:CuotaRepercutida", modSiiAutomatico.Importe(base.Cuota))
                        ' Both equivalence surcharge elements are written only when the surcharge
                        ' amount is nonzero.
                        If base.CuotaRE <> 0 Then
                            .WriteElementString("sii:TipoRecargoEquivalencia", modSiiAutomatico.Importe(base.TipoRE))
                            .WriteElementString("sii:CuotaRecargoEquivalencia", modSiiAutomatico.Importe(base.CuotaRE))
                        End If
                        .WriteEndElement() 'DetalleIVA
                    Next
                    .WriteEndElement() 'DesgloseIVA
                    .WriteEndElement() 'NoExenta
                    .WriteEndElement() 'Sujeta
                    .WriteEndElement() 'DesgloseFactura
                    .WriteEndElement() 'TipoDesglose

                    .WriteEndElement() 'FacturaExpedida
                    .WriteEndElement() 'RegistroLRFacturasEmitidas
                Next

                .WriteEndElement() 'SuministroLRFacturasEmitidas
                ' The Envelope is left open here; WriteEndDocument closes every element still
                ' open.
                .WriteEndElement() 'soapenv:Body

                ' Cerramos el documento y vaciamos el buffer
                .WriteEndDocument()
            End With
            writer.Flush()
        End Using

        Dim resumen As String = If(noEnviadas > 0, vbCrLf & noEnviadas & " factura(s) no se han enviado (ver el motivo en la columna de error).", "")
        ' When every invoice was skipped, nothing is sent, although the file with an empty batch
        ' has already been written.
        If enviados.Count = 0 Then
            Return "No hay facturas emitidas pendientes de enviar al SII." & resumen
        End If

        ' The file is read back only after the writer has been disposed. Send errors propagate as
        ' exceptions, so no response is stored and the skipped invoices keep their saved errors.
        Return procesarRespuestaAeat(EnviarSolicitudConCertificado(ruta, URL_EMITIDAS, nifEmpresa), enviados, bd) & resumen
    End Function

    ''' <summary>
    ''' Procesa la respuesta de la AEAT. Localiza cada registro en los asientos enviados y
    ''' guarda su código de verificación (CSV) o su error de validación.
    ''' </summary>
    Private Function procesarRespuestaAeat(ByVal respuestaAeat As String, ByVal enviados As Dictionary(Of String, Integer), ByVal bd As String) As String
        ' A malformed response or a SOAP Fault throws here, before any entry is updated.
        Dim xmlDoc As XmlDocument = CargarRespuesta(respuestaAeat)
        Dim nsmgr As XmlNamespaceManager = GetNamespaceManager(xmlDoc)

        Dim estadoEnvio As String = If(xmlDoc.SelectSingleNode("//siiR:EstadoEnvio", nsmgr)?.InnerText, "")
        Dim csv As String = ""
        ' There is a single CSV for the whole submission, and it is copied onto every accepted
        ' line.
        Dim nodoCsv As XmlNode = xmlDoc.SelectSingleNode("//siiR:CSV", nsmgr)
        If nodoCsv IsNot Nothing Then
            csv = nodoCsv.InnerText
        End If

        Dim correctos As Integer = 0
        Dim conErrores As Integer = 0
        Dim rechazados As Integer = 0

        ' Repasamos las respuestas de cada factura
        For Each nodoLinea As XmlNode In xmlDoc.SelectNodes("//siiR:RespuestaLinea", nsmgr)
            Dim numeroFactura As String = If(nodoLinea.SelectSingleNode("siiR:IDFactura/sii:NumSerieFacturaEmisor", nsmgr)?.InnerText, "")
            Dim fechaFactura As String = If(nodoLinea.SelectSingleNode("siiR:IDFactura/sii:FechaExpedicionFacturaEmisor", nsmgr)?.InnerText, "")
            Dim estadoRegistro As String = If(nodoLinea.SelectSingleNode("siiR:EstadoRegistro", nsmgr)?.InnerText, "")
            Dim nodoCodigoError As XmlNode = nodoLinea.SelectSingleNode("siiR:CodigoErrorRegistro", nsmgr)
            Dim nodoDescripcionError As XmlNode = nodoLinea.SelectSingleNode("siiR:DescripcionErrorRegistro", nsmgr)
            Dim errorRegistro As String = ""
            ' Error text is built only when both the code and the description are present.
            ' Otherwise an empty error is stored, which clears any earlier one.
            If nodoCodigoError IsNot Nothing AndAlso nodoDescripcionError IsNot Nothing Then
                errorRegistro = nodoCodigoError.InnerText & " - " & nodoDescripcionError.InnerText
            End If

            ' Rejected lines store an empty CSV, which overwrites any value saved earlier.
            Dim csvLinea As String = If(RegistroAceptado(estadoRegistro), csv, "")

            ' Any other state, including a missing one, is counted as rejected.
            Select Case estadoRegistro
                Case "Correcto"
                    correctos += 1
                Case "AceptadoConErrores"
                    conErrores += 1
                Case Else
                    rechazados += 1
            End Select

            ' Localizamos el registro en los asientos enviados
            Dim where As String
            Dim idAsiento As Integer
            ' If the number and date are not in the dictionary, the fallback matches by document,
            ' origin and date. That search may update several entries or none.
            If enviados.TryGetValue(numeroFactura & "|" & fechaFactura, idAsiento) Then
                where = "id=" & idAsiento
            Else
                where = "documento='" & TextoSql(numeroFactura) & "' AND origen='Fact. Expedida' AND fecha='" & formatoFechaDb(CDate(fechaFactura)) & "'"
            End If
            execSql("UPDATE cont_asientos SET cvs_sii='" & TextoSql(csvLinea) & "', error_sii='" & TextoSql(modSiiAutomatico.Recortar(errorRegistro)) & "' WHERE " & where, bd)
        Next

        ' The counts cover only the lines present in the response, not the invoices that were
        ' skipped before sending.
        Return "Envío al SII de facturas emitidas: " & If(estadoEnvio <> "", estadoEnvio, "sin estado") &
               vbCrLf & "Correctas: " & correctos & "   Aceptadas con errores: " & conErrores & "   Rechazadas: " & rechazados &
               If(csv <> "", vbCrLf & "CSV: " & csv, "")
    End Function

    ''' <summary>
    ''' Espacios de nombres usados en la respuesta de la AEAT.
    ''' </summary>
    Private Function GetNamespaceManager(ByVal xmlDoc As XmlDocument) As XmlNamespaceManager
        Dim nsmgr As New XmlNamespaceManager(xmlDoc.NameTable)
        ' These prefixes must match the XPath expressions used above. The URIs must match the
        ' response exactly, or no node is found.
        nsmgr.AddNamespace("siiR", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/ssii/fact/ws/RespuestaSuministro.xsd")
        nsmgr.AddNamespace("sii", "https://www2.agenciatributaria.gob.es/static_files/common/internet/dep/aplicaciones/es/aeat/ssii/fact/ws/SuministroInformacion.xsd")
        nsmgr.AddNamespace("env", "http://schemas.xmlsoap.org/soap/envelope/")

        Return nsmgr
    End Function
End Module
