' Sends guest registrations to a remote SOAP web service and turns its replies into status
' strings. comunicarAltas loads the active company's credentials into the module fields and has
' one of two generators build the request XML. It zips that XML and wraps it as Base64 in a SOAP
' envelope, saves the envelope to a file, and enviarMinisterio posts the file using HTTP Basic
' authentication and a client certificate. procesarRespuestaMinistario then reduces the reply to a
' message string. comunicarAnulacion cancels a batch on its own request path, and tipoParentesco
' maps relationship labels to two-letter codes.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Http
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Xml
Imports System.Xml.Linq
Imports System.Xml.XPath
Imports ElreLix.modComunes


Module modComunicacionesMinistario
    ''' <summary>
    ''' Shared state: comunicarAltas and comunicarAnulacion fill these three fields, and
    ''' enviarMinisterio reads them. They keep the values of the last call until the next load.
    ''' </summary>
    Dim cifEmpresa As String
    Dim usuarioServicio As String
    Dim contraseñaServicio As String

    ''' <summary>
    ''' Returns either an "Error: " string from enviarMinisterio or the string built by
    ''' procesarRespuestaMinistario. It has no declared type, so the result is an Object.
    ''' </summary>
    Friend Function comunicarAltas(lvListado As ListView, tipoComunicacion As String, codigoEstablecimiento As String, bgwMinisterio As System.ComponentModel.BackgroundWorker)
        Dim rutaXmlMinisterio As String = CarpetaDatos() & "\ministerio_hosped.xml"


        ' Rows(0) throws if the active company id has no row. The columns are converted to String
        ' implicitly.
        Dim rowEmpresa = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)
        cifEmpresa = rowEmpresa("cif")
        usuarioServicio = rowEmpresa("hpd_usuarioServicio")
        contraseñaServicio = rowEmpresa("hpd_contrasenaServicio")
        Dim codigoArrendador As String = rowEmpresa("hpd_codigoArrendador")

        Dim solicitudRegistro As String = Nothing

        ' PROCESO DE COMUNICACION
        Select Case tipoComunicacion
            ' Only "RH" and "PV" build a request body; any other value leaves solicitudRegistro as
            ' Nothing.
            Case "RH"
                solicitudRegistro = GenerarSolicitudReserva(codigoEstablecimiento, lvListado, bgwMinisterio)
            Case "PV"
                solicitudRegistro = generarSolicitudParteViajeros(codigoEstablecimiento, lvListado, bgwMinisterio)

        End Select

        ' Base64 turns every 3 zip bytes into 4 characters, so a 300-byte archive becomes 400
        ' characters.
        Dim solicitudXmlComprimidaBase64 As String = Convert.ToBase64String(ComprimirZIP(solicitudRegistro))


        ' Creamos el XML ya preparado con la solicitud en base 64
        Dim doc As New XmlDocument()

        ' Crear declaración XML
        Dim declaracion As XmlDeclaration = doc.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        doc.AppendChild(declaracion)

        ' Crear nodo raíz con namespace SOAP
        Dim envelope As XmlElement = doc.CreateElement("soapenv", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
        ' Declaring the com prefix on the envelope lets comunicacionRequest, created in the same
        ' namespace, reuse it.
        envelope.SetAttribute("xmlns:com", "http://www.soap.servicios.hospedajes.mir.es/comunicacion")
        doc.AppendChild(envelope)

        ' Nodo <soapenv:Header/>
        Dim header As XmlElement = doc.CreateElement("soapenv", "Header", "http://schemas.xmlsoap.org/soap/envelope/")
        envelope.AppendChild(header)

        ' Nodo <soapenv:Body>
        Dim body As XmlElement = doc.CreateElement("soapenv", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
        envelope.AppendChild(body)

        ' Nodo <com:comunicacionRequest>
        Dim comunicacionRequest As XmlElement = doc.CreateElement("com", "comunicacionRequest", "http://www.soap.servicios.hospedajes.mir.es/comunicacion")
        body.AppendChild(comunicacionRequest)

        ' Nodo <peticion>
        Dim peticion As XmlElement = doc.CreateElement("peticion")
        comunicacionRequest.AppendChild(peticion)

        ' Nodo <cabecera>
        Dim cabecera As XmlElement = doc.CreateElement("cabecera")
        peticion.AppendChild(cabecera)

        ' Crear y agregar los elementos al nodo cabecera
        cabecera.AppendChild(CrearElemento(doc, "codigoArrendador", codigoArrendador))
        cabecera.AppendChild(CrearElemento(doc, "aplicacion", "VALDENOR"))
        ' The operation type is always "A" here, whatever tipoComunicacion is.
        cabecera.AppendChild(CrearElemento(doc, "tipoOperacion", "A"))
        cabecera.AppendChild(CrearElemento(doc, "tipoComunicacion", tipoComunicacion))


        ' Nodo <solicitud> con manejo de XML
        Dim solicitud As XmlElement = doc.CreateElement("solicitud")
        ' InnerText escapes the content, but Base64 text contains only letters, digits, '+', '/'
        ' and '='.
        solicitud.InnerText = solicitudXmlComprimidaBase64


        peticion.AppendChild(solicitud)

        'Guardo el XML generado
        doc.Save(rutaXmlMinisterio)

        ' Llamada a la funcion para que envíe el archivo al ministerio
        Dim respuesta = enviarMinisterio(rutaXmlMinisterio, "https://hospedajes.ses.mir.es/hospedajes-web/ws/v1/comunicacion")

        ' enviarMinisterio signals failure only through this prefix, so the check must run before
        ' the reply is parsed as XML.
        If respuesta.StartsWith("Error: ") Then
            Return respuesta
        End If
        Return CStr(procesarRespuestaMinistario(respuesta, tipoComunicacion))

    End Function

    ''' <summary>
    ''' Result strings start with a symbol that marks success, service error or exception. None of
    ''' them use the "Error: " prefix that comunicarAltas checks.
    ''' </summary>
    Friend Function comunicarAnulacion(loteAnular As String) As String
        Try
            ' Carga credenciales del servicio y certificado
            Dim rowEmpresa = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)
            cifEmpresa = rowEmpresa("cif")
            usuarioServicio = rowEmpresa("hpd_usuarioServicio")
            contraseñaServicio = rowEmpresa("hpd_contrasenaServicio")

            ' XML SOAP mínimo
            Dim soap As String = $"
<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:com=""http://www.soap.servicios.hospedajes.mir.es/comunicacion"">
   <soapenv:Header/>
   <soapenv:Body>
      <com:anulacionLoteRequest>
         <lote>{loteAnular}</lote>
      </com:anulacionLoteRequest>
   </soapenv:Body>
</soapenv:Envelope>"

            ' Autenticación
            Dim credentials As String = Convert.ToBase64String(Encoding.ASCII.GetBytes($"{usuarioServicio}:{contraseñaServicio}"))

            ' Certificado
            Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            store.Open(OpenFlags.ReadOnly)
            ' FindBySubjectName matches substrings of the subject, and validOnly False also
            ' returns expired certificates. The first match is used.
            Dim certs As X509Certificate2Collection = store.Certificates.Find(X509FindType.FindBySubjectName, cifEmpresa, False)
            store.Close()
            If certs.Count = 0 Then Return "❌ Error: Certificado no encontrado."
            Dim cert As X509Certificate2 = certs(0)

            ' Solicitud
            Dim request As HttpWebRequest = CType(WebRequest.Create("https://hospedajes.ses.mir.es/hospedajes-web/ws/v1/comunicacion"), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "text/xml; charset=utf-8"
            request.Accept = "application/xml"
            request.Headers.Add("Authorization", "Basic " & credentials)
            request.ClientCertificates.Add(cert)

            Dim bytes As Byte() = Encoding.UTF8.GetBytes(soap)
            ' ContentLength must be set before GetRequestStream opens the body.
            request.ContentLength = bytes.Length
            Using stream As Stream = request.GetRequestStream()
                stream.Write(bytes, 0, bytes.Length)
            End Using

            ' Leer respuesta
            Dim responseText As String
            ' A non-success HTTP status makes GetResponse throw a WebException, which the first
            ' Catch handles.
            Using httpResponse As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                Using reader As New StreamReader(httpResponse.GetResponseStream())
                    responseText = reader.ReadToEnd()
                End Using
            End Using

            ' Procesar resultado
            Dim doc As New XmlDocument()
            doc.LoadXml(responseText)

            ' The lookup matches elements by name anywhere in the reply. Indexing an empty list
            ' gives Nothing, which the checks below handle.
            Dim codigo = doc.GetElementsByTagName("codigo")(0)
            Dim descripcion = doc.GetElementsByTagName("descripcion")(0)

            ' Only a codigo of exactly "0" counts as success.
            If codigo IsNot Nothing AndAlso codigo.InnerText = "0" Then
                Return "✅ Lote anulado correctamente."
            Else
                Return $"❌ Error {If(codigo IsNot Nothing, codigo.InnerText, "")}: {If(descripcion IsNot Nothing, descripcion.InnerText, "")}"
            End If
        Catch ex As WebException
            ' No response object means the request never got an HTTP reply, for example on a
            ' connection failure.
            If ex.Response Is Nothing Then Return $"⚠️ Excepción: {ex.Message}"
            ' The error body is returned raw, without XML parsing.
            Using response As HttpWebResponse = CType(ex.Response, HttpWebResponse)
                Using reader As New StreamReader(response.GetResponseStream())
                    Dim errorText As String = reader.ReadToEnd()
                    Return "❌ Error HTTP: " & errorText
                End Using
            End Using
        Catch ex As Exception
            Return $"⚠️ Excepción: {ex.Message}"
        End Try
    End Function


    ' Función auxiliar para crear elementos XML
    Private Function CrearElemento(doc As XmlDocument, nombre As String, valor As String) As XmlElement
        ' Created without a namespace. InnerText escapes characters such as '<' and '&' in valor.
        Dim elemento As XmlElement = doc.CreateElement(nombre)
        elemento.InnerText = valor
        Return elemento
    End Function

    ''' <summary>
    ''' Needs the module fields already loaded by the caller. Exceptions from certificate lookup or
    ''' from writing the body are not caught here and reach comunicarAltas.
    ''' </summary>
    Private Function enviarMinisterio(rutaFichero As String, url As String) As String
        '--- Autenticación Básica (usuario:contraseña en Base64) ---
        Dim credentials As String = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes($"{usuarioServicio}:{contraseñaServicio}"))

        '--- Cargar el certificado desde el almacén ---
        Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadOnly)

        Dim certificados As X509Certificate2Collection = store.Certificates.Find(X509FindType.FindBySubjectName, cifEmpresa, False)
        store.Close()

        If certificados.Count = 0 Then
            Console.WriteLine("Certificado no encontrado.")
            Return "Error: Certificado no encontrado."
        End If

        Dim certificado As X509Certificate2 = certificados(0)

        '--- Configurar la solicitud HTTP POST ---
        Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "text/xml; charset=utf-8"
        request.Accept = "application/xml"
        ' Same Basic scheme as in comunicarAnulacion, set through the typed header enum.
        request.Headers.Add(HttpRequestHeader.Authorization, "Basic " & credentials)
        request.ClientCertificates.Add(certificado)

        ' Agregar cabeceras para evitar caché
        request.Headers.Add("Cache-Control", "no-cache")
        request.Headers.Add("Pragma", "no-cache")


        ' --- Leer el XML desde el archivo ---
        Dim xmlContent As String = System.IO.File.ReadAllText(rutaFichero)


        ' --- Escribir el XML en la solicitud ---
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(xmlContent)
        request.ContentLength = bytes.Length
        Using stream As Stream = request.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
        End Using

        '--- Leer la respuesta ---
        Dim response As String
        ' Only failures while getting or reading the response are turned into strings.
        Try
            Using httpResponse As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                Using reader As New StreamReader(httpResponse.GetResponseStream())
                    response = reader.ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
            ' Every occurrence of "Error" is removed from the message, so "Error en servidor"
            ' becomes "Error:  en servidor" and the prefix still appears only once.
            response = "Error: " & ex.Message.Replace("Error", "")
        End Try

        Return response
    End Function

    ''' <summary>
    ''' Results that carry a batch number use '#' to separate the message from the number.
    ''' </summary>
    Private Function procesarRespuestaMinistario(respuestaXml As String, tipoComunicacion As String)
        Try
            Dim doc As XDocument = XDocument.Parse(respuestaXml)
            Dim ns As XNamespace = "http://www.soap.servicios.hospedajes.mir.es/comunicacion"

            ' Buscar el nodo <comunicacionResponse> en cualquier lugar del XML
            Dim comunicacionResponse As XElement = doc.Descendants(ns + "comunicacionResponse").FirstOrDefault()
            If comunicacionResponse Is Nothing Then
                Return "No se encontró 'comunicacionResponse' en la respuesta."
            End If

            ' Buscar el nodo <respuesta> dentro de comunicacionResponse
            Dim respuestaNode As XElement = comunicacionResponse.Element("respuesta")
            If respuestaNode Is Nothing Then
                Return "No se encontró el nodo 'respuesta'."
            End If

            ' Obtener valores de código y descripción
            Dim codigo As String = respuestaNode.Element("codigo")?.Value

            Dim descripcion As String = respuestaNode.Element("descripcion")?.Value
            Dim numLote As String
            ' For 10121 the description carries the batch. For example, "Ya existe. Lote
            ' duplicado: 123" gives numLote "123" and the result "Ya existe.#123".
            If codigo = "10121" Then
                ' Buscar y extraer el código del lote duplicado
                Dim indice As Integer = descripcion.IndexOf("Lote duplicado: ")
                If indice >= 0 Then
                    numLote = descripcion.Substring(indice + "Lote duplicado: ".Length).Trim()
                End If

                ' Quitar el texto "Lote duplicado: XXXXX" de la descripción
                descripcion = descripcion.Replace("Lote duplicado: " & numLote, "").Trim()

                Return descripcion & "#" & numLote
            ElseIf codigo = "0" Then
                ' Buscar el nodo <lote> en el documento
                Dim nLote As String = respuestaNode.Element("lote")?.Value
                ' If lote is missing, nLote is Nothing and concatenates as empty, leaving a
                ' trailing '#'.
                Return "La informacion de ha transmitido correctamente#" & nLote
            Else
                ' Si el código no es 0, se emiten el código y la descripción del error
                Return $"{codigo} - {descripcion}"
            End If

        Catch ex As Exception
            ' A reply that fails to parse gets this prefix, but comunicarAltas returns it as-is
            ' without checking it again.
            Return "Error: " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Produces an archive with a single entry named solicitud.xml that holds xmlString.
    ''' </summary>
    Private Function ComprimirZIP(xmlString As String) As Byte()
        Using ms As New MemoryStream()
            ' leaveOpen True keeps ms usable after the archive is disposed. Disposing the archive
            ' writes its central directory, so ToArray must come after it.
            Using zip As New ZipArchive(ms, ZipArchiveMode.Create, True)
                Dim entry = zip.CreateEntry("solicitud.xml", CompressionLevel.Optimal)
                Using entryStream = entry.Open()
                    ' UTF8Encoding(False) writes no byte-order mark at the start of the entry.
                    Using writer As New StreamWriter(entryStream, New UTF8Encoding(False))
                        writer.Write(xmlString)
                    End Using
                End Using
            End Using
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Matching is exact and case-sensitive. "Otro" and any unknown label both give "OT".
    ''' </summary>
    Friend Function tipoParentesco(parentesco As String) As String
        Select Case parentesco
            Case "Abuelo/a"
                Return "AB"
            Case "Bisabuelo/a"
                Return "BA"
            Case "Bisnieto/a"
                Return "BN"
            Case "Cuñado/a"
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
            Case "Suegro/a"
                Return "SG"
            Case "Tío/a"
                Return "TI"
            Case "Yerno o nuera"
                Return "YN"
            Case "Tutor/a"
                Return "TU"
            Case "Otro"
                Return "OT"
            Case Else
                Return "OT"
        End Select
    End Function
End Module
