Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml

''' <summary>
''' Funciones generales para hablar con la AEAT (Agencia Tributaria) usando
''' el certificado digital de la empresa.
''' </summary>
Module modClienteAeat

    ''' <summary>
    ''' Envía un fichero XML a un servicio web de la AEAT identificándose con el certificado digital de la empresa.
    ''' </summary>
    ''' <param name="rutaFichero">Ruta del fichero XML que va a ser enviado.</param>
    ''' <param name="url">Url donde está el servicio.</param>
    ''' <param name="cifEmpresa">NIF de la empresa, usado para buscar el certificado.</param>
    ''' <returns>El XML de respuesta de la AEAT.</returns>
    Friend Function EnviarSolicitudConCertificado(ByVal rutaFichero As String, ByVal url As String, ByVal cifEmpresa As String) As String
        ' The certificate is looked up before the request is built, so a missing one fails without
        ' any network traffic.
        Dim certificado As X509Certificate2 = BuscarCertificado(cifEmpresa)
        If certificado Is Nothing Then
            Throw New ApplicationException("No se ha encontrado en este equipo un certificado digital válido (con clave privada y sin caducar) para el NIF " & cifEmpresa & "." & vbCrLf &
                                           "Instálelo en el almacén personal del usuario de Windows.")
        End If

        Dim requestAeat As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        requestAeat.Method = "POST"
        requestAeat.ContentType = "text/xml; charset=utf-8"
        requestAeat.Accept = "application/xml"
        requestAeat.Timeout = 300000 ' 5 minutos
        requestAeat.ClientCertificates.Add(certificado)

        ' ContentLength must be set before GetRequestStream. The file is sent byte for byte, so
        ' its encoding has to match the utf-8 declared in ContentType.
        Dim docXML As Byte() = IO.File.ReadAllBytes(rutaFichero)
        requestAeat.ContentLength = docXML.Length

        Try
            Using streamRequest As IO.Stream = requestAeat.GetRequestStream()
                streamRequest.Write(docXML, 0, docXML.Length)
            End Using

            ' Leemos la respuesta
            Using response As HttpWebResponse = CType(requestAeat.GetResponse(), HttpWebResponse),
                  streamResponse As IO.StreamReader = New IO.StreamReader(response.GetResponseStream)
                Return streamResponse.ReadToEnd()
            End Using
        Catch ex As WebException
            ' La AEAT devuelve algunos errores como un SOAP Fault con estado HTTP 500:
            ' en ese caso el cuerpo sí es XML y hay que pasarlo. Si no, se informa del fallo.
            If ex.Response IsNot Nothing Then
                Using reader As IO.StreamReader = New IO.StreamReader(ex.Response.GetResponseStream)
                    Dim cuerpo As String = reader.ReadToEnd()
                    ' A body starting with "<" is returned as is, and CargarRespuesta turns a SOAP
                    ' Fault inside it into an exception.
                    If cuerpo.TrimStart().StartsWith("<") Then
                        Return cuerpo
                    End If
                    ' Only the first 500 characters of a non-XML body go into the message.
                    Throw New ApplicationException("La AEAT ha devuelto un error: " & ex.Message & vbCrLf & Left(cuerpo, 500), ex)
                End Using
            End If
            ' Reached when no response arrived at all, such as a timeout or a connection or TLS
            ' failure.
            Throw New ApplicationException("No se ha podido conectar con la AEAT: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Busca en el almacén personal de certificados del usuario de Windows uno
    ''' con la clave privada, válido hoy y cuyo sujeto mencione el NIF de la empresa.
    ''' Si hay varios, se queda con el que caduque más tarde.
    ''' </summary>
    Private Function BuscarCertificado(ByVal cifEmpresa As String) As X509Certificate2
        Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadOnly)
        Try
            Dim mejor As X509Certificate2 = Nothing
            ' FindBySubjectName matches any subject that contains the NIF text. With validOnly
            ' False, expired certificates are also returned and are filtered out below.
            For Each cert As X509Certificate2 In store.Certificates.Find(X509FindType.FindBySubjectName, cifEmpresa, False)
                If cert.HasPrivateKey AndAlso cert.NotBefore <= Date.Now AndAlso cert.NotAfter >= Date.Now Then
                    ' Among the valid matches, the latest NotAfter wins; on a tie, the first one
                    ' found is kept.
                    If mejor Is Nothing OrElse cert.NotAfter > mejor.NotAfter Then
                        mejor = cert
                    End If
                End If
            Next
            Return mejor
        Finally
            store.Close()
        End Try
    End Function

    ''' <summary>
    ''' Comprueba que la respuesta de la AEAT sea un XML bien formado y
    ''' que no sea un SOAP Fault.
    ''' </summary>
    Friend Function CargarRespuesta(ByVal respuestaAeat As String) As XmlDocument
        Dim xmlDoc As New XmlDocument
        Try
            xmlDoc.LoadXml(respuestaAeat)
        Catch ex As XmlException
            Throw New ApplicationException("Respuesta no válida de la AEAT:" & vbCrLf & Left(respuestaAeat, 500), ex)
        End Try
        ' SOAP Fault?
        Dim nsmgr As New XmlNamespaceManager(xmlDoc.NameTable)
        nsmgr.AddNamespace("env", "http://schemas.xmlsoap.org/soap/envelope/")
        Dim fault As XmlNode = xmlDoc.SelectSingleNode("//env:Fault", nsmgr)
        If fault IsNot Nothing Then
            ' faultstring is read without a prefix because SOAP 1.1 leaves it unqualified. If it
            ' is missing, the whole Fault text is shown.
            Dim faultString As XmlNode = fault.SelectSingleNode("faultstring")
            Throw New ApplicationException("La AEAT ha rechazado el envío:" & vbCrLf & If(faultString IsNot Nothing, faultString.InnerText, fault.InnerText))
        End If
        Return xmlDoc
    End Function

    ''' <summary>
    ''' Indica si el estado de un registro (factura) del SII supone que ha sido aceptado.
    ''' </summary>
    Friend Function RegistroAceptado(ByVal estadoRegistro As String) As Boolean
        ' The comparison is exact and case-sensitive, so an empty or unknown state counts as not
        ' accepted.
        Return estadoRegistro = "Correcto" OrElse estadoRegistro = "AceptadoConErrores"
    End Function

    ''' <summary>
    ''' Escapa un valor para meterlo entre comillas simples en una sentencia SQL.
    ''' </summary>
    Friend Function TextoSql(ByVal texto As String) As String
        If texto Is Nothing Then texto = ""
        ' Backslashes are doubled as well as quotes, for databases that treat a backslash in a
        ' literal as an escape. Nothing becomes an empty literal.
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function

End Module
