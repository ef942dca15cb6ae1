' Builds the XML files of guest communications from the checked rows of a reservations list view:
' one for reservations and one for traveller reports, each saved under the data folder and its
' path returned. Each generator reads the establishment code from the active company's row, opens
' an XmlTextWriter, and writes one comunicacion per checked row. Inside it,
' contratoEstablecimiento writes the contract block from the row's sub-items, then one persona per
' guest row of that reservation is written. The small mapping functions turn stored texts
' (relationship, sex, document type, country) into short codes, and direccionCompleta joins the
' address parts.
Imports System.Xml

Module modFicheroMinisterio

    Friend Function generarFicheroReserva(ByVal lvListado As ListView) As String

        Dim archivoXML As String = CarpetaDatos() & "\fichero_hosped_reserva.xml"
        ' Rows(0) throws if the active company has no row, so no file is created in that case.
        Dim codigoEstablecimiento As String = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)("hpd_codigoestablecimiento")
        ' The writer creates or overwrites the file as soon as it is built, so it is opened before
        ' the Try; the Finally closes it even if writing fails partway, which leaves a partial
        ' file on disk.
        Dim xmlDoc As XmlTextWriter = New XmlTextWriter(archivoXML, System.Text.Encoding.UTF8)
        Try

        xmlDoc.Formatting = Formatting.Indented
        With (xmlDoc)
            ' Passing True writes standalone="yes" in the XML declaration.
            .WriteStartDocument(True)
            ' The root carries the ns2 prefix, which the attribute on the next line declares;
            ' every element below it is written without a prefix.
            .WriteStartElement("ns2:peticion")
            .WriteAttributeString("xmlns:ns2", "http://www.neg.hospedajes.mir.es/altaReservaHospedaje")
            .WriteStartElement("solicitud")

            ' Only checked rows produce a comunicacion; if none is checked the file holds an empty
            ' solicitud.
            For index As Integer = 0 To lvListado.Items.Count - 1
                If lvListado.Items(index).Checked Then
                    .WriteStartElement("comunicacion")

                    ' Within each comunicacion the order is establecimiento, then contrato, then
                    ' the persona elements.
                    comunicacionEstablecimiento(xmlDoc, codigoEstablecimiento)

                    contratoEstablecimiento(xmlDoc, lvListado.Items(index))

                    ' The item text is converted implicitly to Integer, so a non-numeric
                    ' reservation id throws here.
                    Dim idreserva As Integer = lvListado.Items(index).Text

                    Dim tbHuespedes As DataTable = consultar("SELECT * FROM hpd_huespedes WHERE idreserva =" & idreserva & "", bdEmpresaServer)
                    For i As Integer = 0 To tbHuespedes.Rows.Count - 1
                        Dim indicadorRol As String = "VI" 'VIAJERO
                        ' A truthy titularContrato marks the contract holder as "TI"; every other
                        ' guest keeps "VI".
                        If tbHuespedes.Rows(i)("titularContrato") Then indicadorRol = "TI"
                        With xmlDoc
                            .WriteStartElement("persona")

                            .WriteElementString("rol", indicadorRol)
                            .WriteElementString("nombre", tbHuespedes.Rows(i)("nombre"))
                            .WriteElementString("apellido1", tbHuespedes.Rows(i)("apellido1"))
                            ' Optional elements such as the second surname, phones and email are
                            ' left out when the column holds an empty string.
                            If tbHuespedes.Rows(i)("apellido2") <> "" Then
                                .WriteElementString("apellido2", tbHuespedes.Rows(i)("apellido2"))
                            End If
                            If tbHuespedes.Rows(i)("telefono") <> "" Then
                                .WriteElementString("teléfono", tbHuespedes.Rows(i)("telefono"))
                            End If
                            If tbHuespedes.Rows(i)("telefono2") <> "" Then
                                .WriteElementString("teléfono2", tbHuespedes.Rows(i)("telefono2"))
                            End If
                            If tbHuespedes.Rows(i)("email") <> "" Then
                                .WriteElementString("correo", tbHuespedes.Rows(i)("email"))
                            End If
                            .WriteEndElement()
                        End With
                    Next

                    ' Closes the comunicacion opened for this row.
                    xmlDoc.WriteEndElement()
                End If
            Next

            ' Closes solicitud; WriteEndDocument then closes the still-open root element.
            xmlDoc.WriteEndElement()
            xmlDoc.WriteEndDocument()
        End With

            xmlDoc.Flush()
        Finally
            xmlDoc.Close()
        End Try

        Return archivoXML
    End Function

    Friend Function generarFicheroParteViajeros(ByVal lvListado As ListView) As String
        Dim archivoXML As String = CarpetaDatos() & "\fichero_hosped_parte.xml"
        ' Same company lookup as the reservation file; here the code goes once at the top of
        ' solicitud rather than inside each comunicacion.
        Dim codigoEstablecimiento As String = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)("hpd_codigoestablecimiento")
        Dim xmlDoc As XmlTextWriter = New XmlTextWriter(archivoXML, System.Text.Encoding.UTF8)
        Try
        xmlDoc.Formatting = Formatting.Indented
        With (xmlDoc)
            .WriteStartDocument(True)
            .WriteStartElement("ns2:peticion")
            .WriteAttributeString("xmlns:ns2", "http://www.neg.hospedajes.mir.es/altaParteHospedaje")
            .WriteStartElement("solicitud")
            .WriteElementString("codigoEstablecimiento", codigoEstablecimiento)
            For index As Integer = 0 To lvListado.Items.Count - 1
                If lvListado.Items(index).Checked Then
                    .WriteStartElement("comunicacion")
                    contratoEstablecimiento(xmlDoc, lvListado.Items(index))
                    Dim idreserva As Integer = lvListado.Items(index).Text
                    ' The join adds the client's identity, birth, address and contact columns to
                    ' each guest, together with titularContrato and parentesco from hpd_huespedes.
                    Dim tbHuespedes As DataTable = consultar("SELECT ing_clientes.*, hpd_huespedes.titularContrato, hpd_huespedes.parentesco FROM hpd_huespedes JOIN ing_clientes ON hpd_huespedes.idcliente=ing_clientes.id WHERE idreserva =" & idreserva & "", bdEmpresaServer)
                    For i As Integer = 0 To tbHuespedes.Rows.Count - 1
                        Dim indicadorRol As String = "VI"
                        If tbHuespedes.Rows(i)("titularContrato") Then indicadorRol = "TI"
                        With xmlDoc
                            .WriteStartElement("persona")
                            .WriteElementString("rol", indicadorRol)
                            .WriteElementString("nombre", tbHuespedes.Rows(i)("nombre"))
                            .WriteElementString("apellido1", tbHuespedes.Rows(i)("apellido1"))
                            ' Unlike in the reservation file, apellido2 is always written, even
                            ' when empty.
                            .WriteElementString("apellido2", tbHuespedes.Rows(i)("apellido2"))

                            .WriteElementString("tipoDocumento", tipoDocumento(tbHuespedes.Rows(i)("tipodocumento")))
                            .WriteElementString("numeroDocumento", tbHuespedes.Rows(i)("cif"))
                            .WriteElementString("soporteDocumento", "")
                            ' The column value is written in the database date format.
                            .WriteElementString("fechaNacimiento", formatoFechaDb(CDate(tbHuespedes.Rows(i)("fechanacimiento"))))

                            ' The alpha-3 code serves as both nacionalidad and the address pais,
                            ' and it decides below whether municipality fields are written.
                            Dim nacionalidad As String = nacionalidadAlfa3(tbHuespedes.Rows(i)("pais"))
                            .WriteElementString("nacionalidad", nacionalidad)
                            .WriteElementString("sexo", tipoSexo(tbHuespedes.Rows(i)("sexo")))
                            .WriteStartElement("direccion")
                            .WriteElementString("direccion", direccionCompleta(tbHuespedes.Rows(i)("via"), tbHuespedes.Rows(i)("direccion"), tbHuespedes.Rows(i)("numero"), tbHuespedes.Rows(i)("escalera"), tbHuespedes.Rows(i)("piso"), tbHuespedes.Rows(i)("puerta")))
                            ' Only Spanish residents get codigoMunicipio (left empty) and
                            ' nombreMunicipio; for other countries the address has only direccion,
                            ' codigoPostal and pais.
                            If nacionalidad = "ESP" Then
                                .WriteElementString("codigoMunicipio", "")
                                .WriteElementString("nombreMunicipio", tbHuespedes.Rows(i)("poblacion"))
                            End If
                            .WriteElementString("codigoPostal", tbHuespedes.Rows(i)("codigopostal"))
                            .WriteElementString("pais", nacionalidad)
                            .WriteEndElement()
                            If tbHuespedes.Rows(i)("telefono") <> "" Then
                                .WriteElementString("teléfono", tbHuespedes.Rows(i)("telefono"))
                            End If
                            If tbHuespedes.Rows(i)("telefono2") <> "" Then
                                .WriteElementString("teléfono2", tbHuespedes.Rows(i)("telefono2"))
                            End If
                            If tbHuespedes.Rows(i)("email") <> "" Then
                                .WriteElementString("correo", tbHuespedes.Rows(i)("email"))
                            End If
                            ' parentesco is always written; tipoParentesco returns "OT" for an
                            ' empty or unmatched value.
                            .WriteElementString("parentesco", tipoParentesco(tbHuespedes.Rows(i)("parentesco")))

                            .WriteEndElement()
                        End With
                    Next
                    xmlDoc.WriteEndElement()
                End If
            Next
            xmlDoc.WriteEndElement()
            xmlDoc.WriteEndDocument()
        End With

            xmlDoc.Flush()
        Finally
            xmlDoc.Close()
        End Try

        Return archivoXML
    End Function


    ''' <summary>
    ''' Maps a stored relationship text to its two-letter code by exact string match. For example
    ''' "Hijo/a" gives "HJ", and any text not listed, including an empty one, gives "OT".
    ''' </summary>
    Private Function tipoParentesco(ByVal parentesco As String) As String
        Select Case parentesco
            Case "Abuelo/a"
                Return "AB"
            Case "Bisabuelo/a"
                Return "BA"
            Case "Bisnieto/a"
                Return "BN"
            Case " Cuñado/a"
                Return "CD"
            Case "Cónyuge"
                Return "CY"
            Case "Hijo/a"
                Return "HJ"
            Case "Hermano/a"
                Return "HR"
            Case "Nieto/a"
                Return "NI"
            Case "Padre o madre"
                Return "PM"
            Case "Sobrino/a"
                Return "SB"
            Case " Suegro/a"
                Return "SG"
            Case "Tío/a"
                Return "TI"
            Case "Yerno o nuera"
                Return "YN"
            Case "Tutor/a"
                Return "TU"
            Case Else
                Return "OT" 'OTRO
        End Select
    End Function

    ''' <summary>
    ''' "Masculino" maps to "H" and "Femenino" to "M"; anything else, including empty, maps to "O".
    ''' </summary>
    Private Function tipoSexo(ByVal sexo As String) As String
        Select Case sexo
            Case "Masculino"
                Return "H"
            Case "Femenino"
                Return "M"
            Case Else
                Return "O" 'otro
        End Select
    End Function

    Private Function nacionalidadAlfa3(ByVal pais As String) As String
        ' "ESPAÑA" is answered without a query.
        If pais = "ESPAÑA" Then Return "ESP"

        ' A Nothing country becomes empty, and backslashes and single quotes are doubled so the
        ' name can sit inside the quoted SQL literal; for example FRANCIA gives WHERE
        ' pais='FRANCIA'.
        Dim paisSql As String = If(pais, "").Replace("\", "\\").Replace("'", "''")
        Dim paises As DataTable = consultar("SELECT * FROM codigopaises WHERE pais='" & paisSql & "'", bdEmpresaServer)
        If paises.Rows.Count > 0 Then
            ' With several matching rows, the first one's iso3166_3 column is used.
            Return paises.Rows(0)("iso3166_3")
        End If
    End Function

    ''' <summary>
    ''' Maps the stored document type to the code that is written: DNI to NIF, Pasaporte to PAS, CIF
    ''' stays CIF, and anything else becomes OTRO.
    ''' </summary>
    Private Function tipoDocumento(ByVal tipo As String) As String
        Select Case tipo
            Case "DNI"
                Return "NIF"
            Case "Pasaporte"
                Return "PAS"
            Case "CIF"
                Return "CIF"
            Case Else
                Return "OTRO"
        End Select
    End Function

    ''' <summary>
    ''' Reads the contract data from the list item's sub-items by column position: 1 is the contract
    ''' date, 2 the reference, 4 entry, 5 exit, 6 people and 7 rooms. The dates are parsed with
    ''' CDate under the current culture and then written in the database date format. The payment
    ''' type is fixed to card.
    ''' </summary>
    Private Sub contratoEstablecimiento(ByVal documentoXml As System.Xml.XmlTextWriter, ByVal itemReserva As ListViewItem)
        Dim indicadorPago As String = "TARJT"

        With (documentoXml)
            .WriteStartElement("contrato")
            .WriteElementString("referencia", itemReserva.SubItems(2).Text)
            .WriteElementString("fechaContrato", formatoFechaDb(CDate(itemReserva.SubItems(1).Text)))
            .WriteElementString("fechaEntrada", formatoFechaDb(CDate(itemReserva.SubItems(4).Text)))
            .WriteElementString("fechaSalida", formatoFechaDb(CDate(itemReserva.SubItems(5).Text)))
            .WriteElementString("numPersonas", itemReserva.SubItems(6).Text)
            .WriteElementString("numHabitaciones", itemReserva.SubItems(7).Text)
            .WriteElementString("internet", "false")
            .WriteStartElement("pago")
            .WriteElementString("tipoPago", indicadorPago)
            ' The first close ends pago and the second ends contrato, so the writer is back inside
            ' comunicacion for the persona elements.
            documentoXml.WriteEndElement()
            documentoXml.WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Writes the establecimiento block holding only the establishment code; the reservation file
    ''' places it before contrato.
    ''' </summary>
    Private Sub comunicacionEstablecimiento(ByVal documentoXml As System.Xml.XmlTextWriter, ByVal codigoEstablecimiento As String)
        With (documentoXml)
            .WriteStartElement("establecimiento")
            .WriteElementString("codigo", codigoEstablecimiento)
            documentoXml.WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Each non-empty part is appended followed by one space, so via "Calle", direccion "Mayor" and
    ''' numero "5" with the rest empty give "Calle Mayor 5 " with a trailing space. If every part is
    ''' empty, dc is never assigned and Nothing is returned.
    ''' </summary>
    Private Function direccionCompleta(ByVal via As String, ByVal direccion As String, ByVal numero As String, ByVal escalera As String, ByVal piso As String, ByVal puerta As String) As String
        Dim dc As String

        If via <> "" Then dc += via & " "
        If direccion <> "" Then dc += direccion & " "
        If numero <> "" Then dc += numero & " "
        If escalera <> "" Then dc += escalera & " "
        If piso <> "" Then dc += piso & " "
        If puerta <> "" Then dc += puerta & " "

        Return dc
    End Function


End Module
