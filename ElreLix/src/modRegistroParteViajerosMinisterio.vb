''' <summary>
''' Builds the traveller-report request for the checked reservation rows in memory with LINQ to XML
''' and returns it as a string instead of writing a file. For each checked row it turns the row's
''' sub-items into a contract block and queries the reservation's guests, left-joined to their
''' client records, to build one persona per guest. Country codes and relationship codes come from
''' helpers in other modules. Each comunicacion is collected into a list, and the list is wrapped in
''' solicitud and then in the namespaced peticion root.
''' </summary>
Module modRegistroParteViajerosMinisterio



    Friend Function generarSolicitudParteViajeros(ByVal codigoEstablecimiento As String, lvListado As ListView, bgwMinisterio As System.ComponentModel.BackgroundWorker) As String
        ' Only the root element is created in this namespace; every child is built with a plain
        ' name and so has no namespace.
        Dim ns As XNamespace = "http://www.neg.hospedajes.mir.es/altaParteHospedaje"

        Dim listaHabitaciones As New List(Of XElement)
        Dim solicitudPrincipal As XElement

        For Each itemReserva As ListViewItem In lvListado.Items
            If itemReserva.Checked Then
                Dim idreserva As Integer = itemReserva.Text
                Dim referencia As String = itemReserva.SubItems(2).Text
                ' The contract date keeps only the date, while entry and exit also keep the time
                ' in ISO form; each is parsed with the current culture.
                Dim fechaContrato As String = Convert.ToDateTime(itemReserva.SubItems(1).Text).ToString("yyyy-MM-dd")
                Dim fechaEntrada As String = Convert.ToDateTime(itemReserva.SubItems(4).Text).ToString("yyyy-MM-ddTHH:mm:ss")
                Dim fechaSalida As String = Convert.ToDateTime(itemReserva.SubItems(5).Text).ToString("yyyy-MM-ddTHH:mm:ss")
                Dim numPersonas As String = itemReserva.SubItems(6).Text.Trim
                Dim numHabitaciones As String = itemReserva.SubItems(7).Text.Trim
                Dim internet As String = "false" ' Valor booleano, simplemente false
                Dim tipoPago As String = "DESTI" ' Valor constante
                ' The payment date is taken from the entry-date column (sub-item 4).
                Dim fechaPago As String = Convert.ToDateTime(itemReserva.SubItems(4).Text).ToString("yyyy-MM-dd") ' Convertir a yyyy-MM-dd

                ' The LEFT JOIN keeps guests without a client record, whose client columns then
                ' come back as DBNull; the IsDBNull checks below turn these into empty values or
                ' left-out elements.
                Dim tbHuespedes As DataTable = consultar("
SELECT hpd_huespedes.idcliente, hpd_huespedes.nombre AS nombreHuesped, hpd_huespedes.apellido1 AS apellido1Huesped, hpd_huespedes.apellido2 AS apellido2Huesped, 
       hpd_huespedes.telefono, hpd_huespedes.email, hpd_huespedes.parentesco, ing_clientes.tipodocumento, ing_clientes.cif, ing_clientes.soporteDocumento, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2, 
       ing_clientes.fechanacimiento, ing_clientes.pais, ing_clientes.sexo, CONCAT(ing_clientes.via,' ', ing_clientes.direccion,' ',ing_clientes.numero,' ', ing_clientes.escalera,' ', ing_clientes.piso,' ', ing_clientes.puerta) direccion, ing_clientes.codigopostal, ing_clientes.codigoMunicipio, ing_clientes.poblacion, 
       ing_clientes.provincia, False AS titularContrato
FROM hpd_huespedes 
LEFT JOIN ing_clientes ON hpd_huespedes.idcliente=ing_clientes.id 
WHERE hpd_huespedes.idreserva=" & idreserva & "
", bdEmpresaServer)

                Dim listaHuespedes As New List(Of XElement)

                For Each huesped As DataRow In tbHuespedes.Rows
                    ' Every guest is sent with the traveller role; the query's constant
                    ' titularContrato is not read.
                    Dim rol As String = "VI"

                    Dim pais As String = huesped("pais").ToString()

                    ' XElement skips Nothing content, so codigoMunicipio is present only for
                    ' "ESPAÑA", while nombreMunicipio is always written.
                    Dim xmlDireccionPersona As New XElement("direccion",
                                                   New XElement("direccion", huesped("direccion").ToString.Trim),
                                                   If(pais = "ESPAÑA", New XElement("codigoMunicipio", huesped("codigoMunicipio").ToString.Trim), Nothing),
                                                   New XElement("nombreMunicipio", huesped("poblacion").ToString.Trim),
                                                   New XElement("codigoPostal", huesped("codigoPostal").ToString.Trim),
                                                   New XElement("pais", modFunciones_comunes.nacionalidadAlfa3(pais))
                                                   )

                    Dim xmlSoporte As XElement = Nothing
                    ' soporteDocumento is included only when it is not blank.
                    If huesped("soporteDocumento").ToString.Trim <> "" Then xmlSoporte = New XElement("soporteDocumento", huesped("soporteDocumento").ToString)


                    ' Crear el elemento persona
                    Dim persona As New XElement("persona",
                                                    New XElement("rol", rol),
                                                    New XElement("nombre", If(IsDBNull(huesped("nombre")), "", huesped("nombre").ToString.ToUpper())),
                                                    New XElement("apellido1", If(IsDBNull(huesped("apellido1")), "", huesped("apellido1").ToString.ToUpper())),
                                                    If(Not IsDBNull(huesped("apellido2")) AndAlso huesped("apellido2").ToString <> "", New XElement("apellido2", huesped("apellido2").ToString.ToUpper()), Nothing),
                                                    New XElement("tipoDocumento", If(IsDBNull(huesped("tipodocumento")), "", huesped("tipodocumento").ToString())),
                                                    New XElement("numeroDocumento", If(IsDBNull(huesped("cif")), "", huesped("cif").ToString.Trim)),
                                                    xmlSoporte,
                                                    If(IsDBNull(huesped("fechanacimiento")) OrElse String.IsNullOrWhiteSpace(huesped("fechanacimiento").ToString()), Nothing, New XElement("fechaNacimiento", Convert.ToDateTime(huesped("fechanacimiento")).ToString("yyyy-MM-dd"))),
                                                    New XElement("sexo", If(IsDBNull(huesped("sexo")), "H", If(huesped("sexo").ToString.Trim.ToUpper = "FEMENINO", "M", "H"))),
                                                    xmlDireccionPersona
)

                    ' Agregar teléfono, email y parentesco si existen
                    If huesped("telefono").ToString <> "" Then persona.Add(New XElement("telefono", huesped("telefono").ToString))
                    ' ToString on DBNull gives an empty string, so null and empty columns both
                    ' leave out these optional elements, which are appended after direccion.
                    If huesped("email").ToString <> "" Then persona.Add(New XElement("correo", huesped("email").ToString))
                    If huesped("parentesco").ToString <> "" Then persona.Add(New XElement("parentesco", modComunicacionesMinistario.tipoParentesco(huesped("parentesco").ToString)))

                    listaHuespedes.Add(persona)
                Next

                ' Crear el elemento comunicación
                Dim comunicacion As New XElement("comunicacion",
New XElement("contrato",
    New XElement("referencia", referencia),
    New XElement("fechaContrato", fechaContrato),
    New XElement("fechaEntrada", fechaEntrada),
    New XElement("fechaSalida", fechaSalida),
    New XElement("numPersonas", numPersonas),
    New XElement("numHabitaciones", numHabitaciones),
    New XElement("internet", internet),
    New XElement("pago",
        New XElement("tipoPago", tipoPago),
        New XElement("fechaPago", fechaPago)
    )
),
listaHuespedes)

                ' One comunicacion per checked reservation, holding the contract followed by all
                ' its guests in query order.
                listaHabitaciones.Add(comunicacion)
            End If
        Next

        ' Crear el elemento solicitud
        solicitudPrincipal = New XElement("solicitud",
                 New XElement("codigoEstablecimiento", codigoEstablecimiento),
                 listaHabitaciones
                 )

        ' XElement.ToString returns indented XML with no declaration.
        Return New XElement(ns + "peticion", solicitudPrincipal).ToString
    End Function

End Module
