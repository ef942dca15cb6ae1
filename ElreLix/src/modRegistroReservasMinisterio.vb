' Turns the checked reservations of a list view into an XML registration request string, and
' builds a second XML string that cancels a batch by its reference. For each checked row,
' GenerarSolicitudReserva reads the reservation fields from fixed sub-item positions and queries
' the holder and named guests. It then nests one persona element per person inside a comunicacion
' element and reports progress through the supplied BackgroundWorker. Below that sit an empty
' report class, a component hidden from the toolbox, and plain property classes for the request
' and response shapes of the reservation service.
Imports System.Xml.Serialization
Imports System.Xml.XPath

Module modRegistroReservasMinisterio
    ''' <summary>
    ''' The list view must put the reservation id in the item text and use sub-items 1, 2, 4, 5, 6
    ''' and 7 for the contract date, reference, entry, exit, persons and rooms. Unchecked items are
    ''' skipped, and with none checked the result is a peticion holding an empty solicitud.
    ''' </summary>
    Friend Function GenerarSolicitudReserva(codigoEstablecimiento As String, lvListado As ListView, bgwMinisterio As System.ComponentModel.BackgroundWorker) As String
        Dim ns As XNamespace = "http://www.neg.hospedajes.mir.es/altaReservaHospedaje"
        Dim comunicaciones As New List(Of XElement)
        ' Counts the checked items processed so far and starts at zero; it is passed to
        ' ReportProgress after each one.
        Dim i As Integer

        For Each itemLV As ListViewItem In lvListado.Items
            If itemLV.Checked Then
                Dim idreserva As Integer = CInt(itemLV.Text)
                Dim referenciaReserva As String = itemLV.SubItems(2).Text
                ' Dates are parsed with the current culture and then re-emitted in fixed ISO
                ' forms: date-only for the contract, and date plus time for entry and exit.
                Dim fechaContrato As String = Convert.ToDateTime(itemLV.SubItems(1).Text).ToString("yyyy-MM-dd")
                Dim fechaEntrada As String = Convert.ToDateTime(itemLV.SubItems(4).Text).ToString("yyyy-MM-ddTHH:mm:ss")
                Dim fechaSalida As String = Convert.ToDateTime(itemLV.SubItems(5).Text).ToString("yyyy-MM-ddTHH:mm:ss")
                Dim numPersonas As String = itemLV.SubItems(6).Text.Trim()
                Dim numHabitaciones As String = itemLV.SubItems(7).Text.Trim()
                Dim internet As String = "false"    'false: el hotel no dispone de conexión WiFi para ofrecer acceso a Internet a los usuarios del servicio / true: el usuario dispone de acceso a Internet a través de la conexión WiFi existente en su establecimiento.
                Dim tipoPago As String = "DESTI"
                ' The payment date reuses the entry date (sub-item 4), but only its date part.
                Dim fechaPago As String = Convert.ToDateTime(itemLV.SubItems(4).Text).ToString("yyyy-MM-dd")

                ' The first branch returns the reservation holder with titularContrato true. UNION
                ' ALL appends every guest of the reservation with titularContrato false, except
                ' those whose name starts with "Huesped". The LEFT JOIN keeps guests with no
                ' client record, so their client columns come back as DBNull.
                Dim dtDatosCliente As DataTable = consultar("
SELECT hpd_reservas.idcliente, hpd_reservas.nombreCliente nombreHuesped, hpd_reservas.apellido1Cliente apellido1Huesped, hpd_reservas.apellido2Cliente apellido2Huesped, hpd_reservas.telefono, hpd_reservas.email, ing_clientes.tipodocumento, ing_clientes.cif, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2, ing_clientes.fechanacimiento, ing_clientes.pais, ing_clientes.sexo, CONCAT(ing_clientes.via,' ', ing_clientes.direccion,' ',ing_clientes.numero,' ', ing_clientes.escalera,' ', ing_clientes.piso,' ', ing_clientes.puerta) direccion, ing_clientes.codigopostal, ing_clientes.codigoMunicipio, ing_clientes.poblacion, ing_clientes.provincia, True titularContrato
FROM hpd_reservas
JOIN ing_clientes ON hpd_reservas.idcliente=ing_clientes.id
WHERE hpd_reservas.id=" & idreserva &
"
UNION ALL
SELECT hpd_huespedes.idcliente, hpd_huespedes.nombre nombreHuesped, hpd_huespedes.apellido1 apellido1Huesped, hpd_huespedes.apellido2 apellido2Huesped, hpd_huespedes.telefono, hpd_huespedes.email, ing_clientes.tipodocumento, ing_clientes.cif, ing_clientes.nombre, ing_clientes.apellido1, ing_clientes.apellido2, ing_clientes.fechanacimiento, ing_clientes.pais, ing_clientes.sexo, CONCAT(ing_clientes.via,' ', ing_clientes.direccion,' ',ing_clientes.numero,' ', ing_clientes.escalera,' ', ing_clientes.piso,' ', ing_clientes.puerta) direccion, ing_clientes.codigopostal, ing_clientes.codigoMunicipio, ing_clientes.poblacion, ing_clientes.provincia, False titularContrato 
FROM hpd_huespedes LEFT JOIN ing_clientes ON hpd_huespedes.idcliente=ing_clientes.id 
WHERE hpd_huespedes.idreserva=" & idreserva & " AND hpd_huespedes.nombre NOT LIKE 'Huesped%'
", bdEmpresaServer)
                Dim listaPersonas As New List(Of XElement)
                For Each rowCliente As DataRow In dtDatosCliente.Rows
                    ' "0T" marks a person without a cif. When cif is present, this variable holds
                    ' the cif value itself, and every later branch compares it against "0T".
                    Dim tipoDocumento As String = "0T"
                    If Not IsDBNull(rowCliente("cif")) Then
                        tipoDocumento = CStr(rowCliente("cif"))
                    End If

                    ' With a cif, the names come from the client record; otherwise they come from
                    ' the reservation or guest columns, so unregistered guests still get a name.
                    Dim nombre As String = If(tipoDocumento <> "0T", rowCliente("nombre").ToString(), rowCliente("nombreHuesped").ToString())
                    Dim apellido1 As String = If(tipoDocumento <> "0T", rowCliente("apellido1").ToString(), rowCliente("apellido1Huesped").ToString())
                    Dim apellido2 As String = If(tipoDocumento <> "0T", rowCliente("apellido2").ToString(), rowCliente("apellido2Huesped").ToString())
                    ' The role code goes into the rol element: "TI" for the row from the
                    ' reservation holder branch and "VI" for every guest row.
                    Dim pais As String = "VI"
                    If CBool(rowCliente("titularContrato")) Then
                        pais = "TI"
                    End If
                    ' The element order here fixes the child order inside persona: rol, nombre,
                    ' apellido1, then the optional and document fields, and finally telefono and
                    ' correo.
                    Dim elementos As New List(Of Object) From {
                        New XElement("rol", pais),
                        New XElement("nombre", nombre),
                        New XElement("apellido1", apellido1)
                    }
                    If Not String.IsNullOrEmpty(apellido2) Then
                        elementos.Add(New XElement("apellido2", apellido2))
                    End If
                    ' Document, birth date, sex and address are written only for people with a
                    ' cif. For guests without one, persona carries just the role, names, phone and
                    ' optional email.
                    If tipoDocumento <> "0T" Then
                        ' Only the text "FEMENINO", after trimming and in any case, maps to "M";
                        ' any other value, including an empty one, maps to "H".
                        Dim sexo As String = If(rowCliente("sexo").ToString().Trim().ToUpper() = "FEMENINO", "M", "H")
                        elementos.Add(New XElement("tipoDocumento", rowCliente("tipodocumento").ToString()))
                        elementos.Add(New XElement("numeroDocumento", rowCliente("cif").ToString()))
                        If Not IsDBNull(rowCliente("fechanacimiento")) Then
                            elementos.Add(New XElement("fechaNacimiento", Convert.ToDateTime(rowCliente("fechanacimiento")).ToString("yyyy-MM-dd")))
                        End If
                        elementos.Add(New XElement("sexo", sexo))

                        ' Inside direccion, the street line is always written. Municipality code,
                        ' municipality name and postal code are each added only when non-empty
                        ' after trimming, and pais is always added last.
                        Dim lstDireccion As New List(Of XElement) From {
                            New XElement("direccion", rowCliente("direccion").ToString())
                        }
                        Dim codigoMunicipio As String = rowCliente("codigoMunicipio").ToString().Trim()
                        If Not String.IsNullOrEmpty(codigoMunicipio) Then
                            lstDireccion.Add(New XElement("codigoMunicipio", codigoMunicipio))
                        End If
                        Dim elemento As String = rowCliente("poblacion").ToString().Trim()
                        If Not String.IsNullOrEmpty(elemento) Then
                            lstDireccion.Add(New XElement("nombreMunicipio", elemento))
                        End If
                        elemento = rowCliente("codigoPostal").ToString().Trim()
                        If Not String.IsNullOrEmpty(elemento) Then
                            lstDireccion.Add(New XElement("codigoPostal", elemento))
                        End If
                        lstDireccion.Add(New XElement("pais", nacionalidadAlfa3(rowCliente("pais").ToString())))
                        elementos.Add(New XElement("direccion", lstDireccion))
                    End If
                    ' telefono is always written, even when empty, while correo is added only for
                    ' a non-empty email.
                    elementos.Add(New XElement("telefono", rowCliente("telefono").ToString()))
                    If rowCliente("email").ToString() <> "" Then
                        elementos.Add(New XElement("correo", rowCliente("email").ToString()))
                    End If
                    listaPersonas.Add(New XElement("persona", elementos))
                Next
                ' Each comunicacion holds the establishment code, the contrato block with its pago
                ' sub-block, and then all persona elements from this reservation, in query order.
                comunicaciones.Add(
                    New XElement("comunicacion",
                                 New XElement("establecimiento",
                                              New XElement("codigo", codigoEstablecimiento)),
                        New XElement("contrato",
                                     New XElement("referencia", referenciaReserva),
                                     New XElement("fechaContrato", fechaContrato),
                                     New XElement("fechaEntrada", fechaEntrada),
                                     New XElement("fechaSalida", fechaSalida),
                                     New XElement("numPersonas", numPersonas),
                                     New XElement("numHabitaciones", numHabitaciones),
                                     New XElement("internet", internet),
                                     New XElement("pago",
                                                  New XElement("tipoPago", tipoPago),
                                                  New XElement("fechaPago", fechaPago))),
                        listaPersonas))
                ' The value passed is the zero-based index of the item just built, so the first
                ' checked item reports 0 and the third reports 2.
                bgwMinisterio.ReportProgress(i)
                i += 1
            End If
        Next
        ' Only the root peticion is placed in the namespace. Every nested element was created with
        ' a plain name, so it stays outside that namespace.
        Return New XElement(ns + "peticion",
                            New XElement("solicitud", comunicaciones)).ToString()
    End Function
    ''' <summary>
    ''' Builds the cancellation request for one batch, where referenciaLote is the batch reference
    ''' placed in the referencia element.
    ''' </summary>
    Friend Function GenerarAnulacionReserva(referenciaLote As String, codigoEstablecimiento As String) As String
        Dim ns As XNamespace = "http://www.neg.hospedajes.mir.es/anulacionParteHospedaje"

        ' As with the registration request, only the root element is namespace-qualified.
        Return New XElement(ns + "anulacionLotePeticion", New XElement("codigoEstablecimiento", codigoEstablecimiento),
                            New XElement("referencia", referenciaLote)).ToString()
    End Function
End Module
''' <summary>
''' The report file name is handed to the base constructor, and the class adds nothing else.
''' </summary>
Public Class rptParteViajeros3
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptParteViajeros3.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) keeps this empty component out of the designer toolbox.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptParteViajeros3
    Inherits System.ComponentModel.Component
End Class
Namespace MinisterioHospedaje
    ''' <summary>
    ''' Queries communications by a list of codes, and the response pairs a result code with the
    ''' matching comunicacionType entries.
    ''' </summary>
    Public Class consultaComunicacionRequest
        Public Property codigos As String()
    End Class
    Public Class consultaComunicacionResponse
        Public Property resultado As ResultadoRespuesta
        Public Property comunicacion As comunicacionType()
    End Class
    ''' <summary>
    ''' Queries batches by their codes, returning a status plus one wscomunicacionType per batch.
    ''' </summary>
    Public Class consultaLoteRequest
        Public Property codigosLote As String()
    End Class
    Public Class consultaLoteResponse
        Public Property respuesta As ResultadoRespuesta
        Public Property resultadoLote As wscomunicacionType()
    End Class

    ''' <summary>
    ''' Cancels one batch by its reference, and the response is a numeric code with a description.
    ''' </summary>
    Public Class anulacionLoteRequest
        Public Property lote As String
    End Class
    Public Class anulacionLoteResponse
        Public Property codigo As Integer
        Public Property descripcion As String
    End Class
    ''' <summary>
    ''' Wraps a PeticionType, whose solicitud is held as a string. The response carries an
    ''' EstadoRespuestaType, which includes the assigned batch, plus per-communication results.
    ''' </summary>
    Public Class comunicacionRequest
        Public Property peticion As PeticionType
    End Class
    Public Class comunicacionResponse
        Public Property respuesta As EstadoRespuestaType
        Public Property resultado As wscomunicacionType()
    End Class
    Public Class PeticionType
        Public Property cabecera As CabeceraLoteType
        Public Property solicitud As String

    End Class
    ''' <summary>
    ''' Header fields for a batch request, all held as free strings with no checks on their values.
    ''' </summary>
    Public Class CabeceraLoteType
        Public Property codigoArrendador As String
        Public Property aplicacion As String
        Public Property tipoOperacion As String
        Public Property tipoComunicacion As String
    End Class
    Public Class EstadoRespuestaType
        Public Property codigo As Integer
        Public Property descripcion As String
        Public Property lote As String
    End Class
    Public Class ResultadoRespuesta
        Public Property codigo As Integer
        Public Property descripcion As String
    End Class
    ''' <summary>
    ''' Status of one batch: its operation and communication types, request and processing
    ''' timestamps, and a numeric state with its description.
    ''' </summary>
    Public Class wscomunicacionType
        Public Property lote As String
        Public Property tipoComunicacion As String
        Public Property tipoOperacion As String
        Public Property fechaPeticion As Date
        Public Property fechaProcesamiento As Date
        Public Property codigoEstado As Integer
        Public Property descEstado As String
    End Class
    ''' <summary>
    ''' One stored communication, whose dates are kept as strings rather than Date, unlike
    ''' wscomunicacionType.
    ''' </summary>
    Public Class comunicacionType
        Public Property tipo As String
        Public Property codigo As String
        Public Property anulada As Boolean
        Public Property referencia As String
        Public Property fechaContrato As String
        Public Property fechaInicio As String
        Public Property fechaFin As String
        Public Property fechaAlta As String
    End Class
End Namespace
