''' <summary>
''' Copies documents into a company's archive folder and runs other file operations in one of two
''' ways, picked by whichever of PERMISO_CONEXION_LOCAL or PERMISO_CONEXION_REMOTA is True first. In
''' local mode files live on disk under an "archivo" folder, placed in the almacenamiento_archivos
''' folder from RWCONTROL or, when that is empty, the application folder. In remote mode the same
''' work goes as authenticated POST requests to PHP scripts under the RWCONTROL webservice URL,
''' using the usuarioservidor and contrasenaservidor values. Mailbox paths use the
''' "emp_&lt;id&gt;/buzon" layout for the active company. publicarDocumentacion records why it
''' failed in UltimoErrorPublicacion, which callers read after it returns False.
''' </summary>
Module modComunicaciones
    ''' <summary>
    ''' Holds the reason for the last False result of publicarDocumentacion. It is cleared at the
    ''' start of each call, so it only describes the most recent attempt. When neither connection
    ''' flag is set it stays empty.
    ''' </summary>
    Friend UltimoErrorPublicacion As String = ""

    Friend Function publicarDocumentacion(ByVal rutaOrigen As String, ByVal idempresa As Integer, ByVal destino As String, ByVal nombreDestino As String) As Boolean
        UltimoErrorPublicacion = ""

        ' The source is checked up front in both modes, so a missing file gives a clear message
        ' instead of an IO exception later.
        If String.IsNullOrWhiteSpace(rutaOrigen) OrElse Not IO.File.Exists(rutaOrigen) Then
            UltimoErrorPublicacion = "No existe el fichero de origen: " & rutaOrigen
            Return False
        End If

        ' Turns the destination into a slash-separated path with no slash at either end, for
        ' example "\emp\docs\" becomes "emp/docs". Nothing becomes an empty string.
        destino = If(destino, String.Empty).Replace("\", "/").Trim("/"c)
        ' Only Nothing falls back to the source file name. An empty string is kept as it is.
        nombreDestino = If(nombreDestino, IO.Path.GetFileName(rutaOrigen))

        Select Case True
            Case PERMISO_CONEXION_LOCAL

                Try
                    Dim dir As String = My.Application.Info.DirectoryPath
                    ' A DBNull or blank storage setting keeps the application folder as the root.
                    If Not IsDBNull(RWCONTROL!almacenamiento_archivos) Then
                        Dim almacenamientoArchivos = Convert.ToString(RWCONTROL!almacenamiento_archivos)
                        If Not String.IsNullOrWhiteSpace(almacenamientoArchivos) Then
                            dir = almacenamientoArchivos
                        End If
                    End If

                    Dim dirEntidadDestino As String = IO.Path.Combine(dir, "archivo")
                    ' An idempresa of 0 writes straight into "archivo". For example, 12 writes
                    ' into "archivo\emp_12".
                    If idempresa <> 0 Then
                        dirEntidadDestino = IO.Path.Combine(dirEntidadDestino, $"emp_{idempresa}")
                    End If

                    If destino <> "" Then
                        dirEntidadDestino = IO.Path.Combine(dirEntidadDestino, destino.Replace("/", IO.Path.DirectorySeparatorChar))
                    End If

                    ' CreateDirectory makes every missing level and does nothing if the folder
                    ' already exists, so the copy below always has a target folder.
                    IO.Directory.CreateDirectory(dirEntidadDestino)

                    Dim rutaFichero As String = IO.Path.Combine(dirEntidadDestino, nombreDestino)
                    ' The True argument overwrites a file of the same name, so publishing twice
                    ' replaces the earlier copy.
                    IO.File.Copy(rutaOrigen, rutaFichero, True)
                    Return True

                Catch ex As Exception
                    UltimoErrorPublicacion = ex.Message
                    Return False
                End Try

            Case PERMISO_CONEXION_REMOTA

                Try
                    Dim usuarioServidor As String = Convert.ToString(RWCONTROL!usuarioservidor)
                    ' The remote account name "asesoria" is sent as "asesoria_org". Every other
                    ' name is sent unchanged.
                    If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria_org"
                    Dim clave As String = Convert.ToString(RWCONTROL!contrasenaservidor)
                    Dim baseUrl As String = Convert.ToString(RWCONTROL!webservice).TrimEnd("/"c)

                    Dim endpoint As String = $"{baseUrl}/archivo/gob_documentos.php" _
                       & $"?empresa={idempresa}" _
                       & $"&destino={Uri.EscapeDataString(destino)}" _
                       & $"&nombreFichero={Uri.EscapeDataString(nombreDestino)}"

                    Dim buffer As Byte() = IO.File.ReadAllBytes(rutaOrigen)

                    Using wc As New System.Net.WebClient()
                        wc.Credentials = New System.Net.NetworkCredential(usuarioServidor, clave)
                        wc.Headers(Net.HttpRequestHeader.ContentType) = "application/octet-stream"

                        Dim responseBytes As Byte() = wc.UploadData(endpoint, "POST", buffer)
                        Dim respuesta As String = Text.Encoding.UTF8.GetString(responseBytes)

                        If wc.ResponseHeaders IsNot Nothing AndAlso wc.ResponseHeaders(Net.HttpResponseHeader.ContentType)?.StartsWith("text/plain") = True Then
                        End If

                        ' Success is decided only by the body: it must be "OK" after trimming, in
                        ' any letter case. Any other text, including an empty body, is stored as
                        ' the error.
                        If respuesta.Trim().Equals("OK", StringComparison.OrdinalIgnoreCase) Then
                            Return True
                        Else
                            UltimoErrorPublicacion = "Respuesta del servidor: " & If(respuesta.Trim() = "", "(vacía)",
                                                                              respuesta.Trim())
                            Return False
                        End If
                    End Using

                Catch wEx As System.Net.WebException
                    UltimoErrorPublicacion = wEx.Message
                    Try
                        ' The server's error body is appended to the exception message when there
                        ' is one. If there is no response, as when the connection fails, the inner
                        ' Catch swallows the error and only the message is kept.
                        Using r = New IO.StreamReader(wEx.Response.GetResponseStream())
                            Dim body = r.ReadToEnd()
                            If Not String.IsNullOrWhiteSpace(body) Then
                                UltimoErrorPublicacion &= " - " & body.Trim()
                            End If
                        End Using
                    Catch
                        'vacio
                    End Try
                    Return False

                Catch ex As Exception
                    UltimoErrorPublicacion = ex.Message
                    Return False

                End Try

            ' With neither flag set nothing is published and UltimoErrorPublicacion stays empty.
            Case Else
                Return False

        End Select
    End Function

    Friend Function publicarFichero(ByVal rutaOrigen As String, ByVal destino As String, ByVal nombreDestino As String) As Boolean

    End Function


    ''' <summary>
    ''' Moves a file inside the archive, or asks the server to do it. This method has no Try, so
    ''' errors from disk or network reach the caller.
    ''' </summary>
    Friend Sub renombraArchivosServidor(ByVal archivoOrigen As String, ByVal rutaDestino As String, ByVal nombre As String)

        Select Case True
            Case PERMISO_CONEXION_LOCAL

                Dim dir As String = My.Application.Info.DirectoryPath
                If Not IsDBNull(RWCONTROL!almacenamiento_archivos) Then
                    If RWCONTROL!almacenamiento_archivos <> "" Then
                        dir = RWCONTROL!almacenamiento_archivos
                    End If
                End If

                ' Both paths are built by concatenation. archivoOrigen is relative to "archivo",
                ' while rutaDestino is appended right after "\archivo" and so must begin with a
                ' separator. For example, "/emp_3/buzon" gives "<dir>\archivo\emp_3\buzon".
                ' Forward slashes are then turned into backslashes.
                Dim rutaOrigen As String = (dir & "\archivo\" & archivoOrigen).Replace("/", "\")
                Dim rutaDestinoCarga As String = (dir & "\archivo" & rutaDestino).Replace("/", "\")
                IO.Directory.CreateDirectory(rutaDestinoCarga)
                ' File.Move throws if a file named nombre already exists in the destination
                ' folder.
                IO.File.Move(rutaOrigen, rutaDestinoCarga & "\" & nombre)

            Case PERMISO_CONEXION_REMOTA

                Dim fichero As String = RWCONTROL!webservice & "/archivo/gob_operaciones.php"
                Dim wc As New Net.WebClient()
                Dim datos As New Collections.Specialized.NameValueCollection()
                wc.UseDefaultCredentials = True
                Dim usuarioServidor As String = RWCONTROL!usuarioservidor.ToString
                ' Here "asesoria" maps to "asesoria1", not the "asesoria_org" used by the document
                ' upload.
                If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria1"
                wc.Credentials = New System.Net.NetworkCredential(usuarioServidor, RWCONTROL!contrasenaservidor.ToString)
                ' The server script chooses the action from "operacion". Here it receives the same
                ' origin, destination and name as the local move.
                datos.Add("operacion", "cambio_directorio")
                datos.Add("origen", archivoOrigen)
                datos.Add("destino", rutaDestino)
                datos.Add("nombre", nombre)

                Dim respuesta As Byte() = wc.UploadValues(fichero, "POST", datos)

        End Select

    End Sub

    ''' <summary>
    ''' Posts the user's text with a fixed temperature of "0.5" to a server script and returns the
    ''' reply decoded as UTF-8 and trimmed. The account name is sent without any remapping.
    ''' </summary>
    Friend Function chatGpt(ByVal texto_usuario As String) As String

        Dim fichero As String = RWCONTROL!webservice & "/archivo/chatGpt.php"
        Dim wc As New Net.WebClient()
        Dim datos As New Collections.Specialized.NameValueCollection()
        wc.UseDefaultCredentials = True
        wc.Credentials = New System.Net.NetworkCredential(RWCONTROL!usuarioservidor.ToString, RWCONTROL!contrasenaservidor.ToString)
        datos.Add("texto_usuario", texto_usuario)
        datos.Add("temperature", "0.5")

        Dim respuesta As Byte() = wc.UploadValues(fichero, "POST", datos)

        Return System.Text.Encoding.UTF8.GetString(respuesta).Trim
    End Function


    ''' <summary>
    ''' Sends the active company's commercial name from RWEMPRESA, together with the given documents
    ''' text, to a notification script. The reply is not read.
    ''' </summary>
    Friend Sub notificarAdministrador(ByVal documentos As String)

        Dim fichero As String = RWCONTROL!webservice & "/archivo/whatsapp_administrador.php"
        Dim wc As New Net.WebClient()
        Dim datos As New Collections.Specialized.NameValueCollection()
        wc.UseDefaultCredentials = True
        Dim usuarioServidor As String = RWCONTROL!usuarioservidor.ToString
        If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria1"
        wc.Credentials = New System.Net.NetworkCredential(usuarioServidor, RWCONTROL!contrasenaservidor.ToString)

        datos.Add("cliente", RWEMPRESA.Item("nombrecomercial"))
        datos.Add("documentos", documentos)

        Dim respuesta As Byte() = wc.UploadValues(fichero, "POST", datos)

    End Sub

    ''' <summary>
    ''' Deletes an archive file given by its path relative to "archivo". In local mode File.Delete
    ''' does not treat a missing file as an error, but it does throw if the folder is missing.
    ''' </summary>
    Friend Sub eliminarArchivosServidor(ByVal archivo As String)

        Select Case True
            Case PERMISO_CONEXION_LOCAL

                Dim dir As String = My.Application.Info.DirectoryPath
                If Not IsDBNull(RWCONTROL!almacenamiento_archivos) Then
                    If RWCONTROL!almacenamiento_archivos <> "" Then
                        dir = RWCONTROL!almacenamiento_archivos
                    End If
                End If

                IO.File.Delete(dir & "\archivo\" & archivo)

            Case PERMISO_CONEXION_REMOTA

                Dim fichero As String = RWCONTROL!webservice & "/archivo/gob_operaciones.php"
                Dim wc As New Net.WebClient()
                Dim datos As New Collections.Specialized.NameValueCollection()
                wc.UseDefaultCredentials = True
                Dim usuarioServidor As String = RWCONTROL!usuarioservidor.ToString
                If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria1"
                wc.Credentials = New System.Net.NetworkCredential(usuarioServidor, RWCONTROL!contrasenaservidor.ToString)

                datos.Add("operacion", "eliminar")
                datos.Add("archivo", archivo)

                Dim respuesta As Byte() = wc.UploadValues(fichero, "POST", datos)

        End Select

    End Sub

    ''' <summary>
    ''' Reports how many files wait in the active company's mailbox. An empty string means none, or
    ''' that nothing could be checked.
    ''' </summary>
    Friend Function contenidoBuzon() As String

        Dim respuesta As String = ""

        Select Case True
            Case PERMISO_CONEXION_LOCAL

                Dim dir As String = My.Application.Info.DirectoryPath
                If Not IsDBNull(RWCONTROL!almacenamiento_archivos) Then
                    If RWCONTROL!almacenamiento_archivos <> "" Then
                        dir = RWCONTROL!almacenamiento_archivos
                    End If
                End If

                Dim dirEntidadDestino As String = dir & "\archivo" & "\emp_" & IDEMPRESAACTIVA & "\buzon"

                If IO.Directory.Exists(dirEntidadDestino) Then
                    ' Files are counted by name prefix. With 2 "Gastos*" files and 1 "Ingresos*"
                    ' file the result is "gastos_2/ingresos_1", and with only ingresos it is
                    ' "ingresos_1" with no slash.
                    Dim archivosGastos As String() = IO.Directory.GetFiles(dirEntidadDestino, "Gastos*")
                    If archivosGastos.Length > 0 Then
                        respuesta = "gastos_" & archivosGastos.Length
                    End If
                    Dim archivosingresos As String() = IO.Directory.GetFiles(dirEntidadDestino, "Ingresos*")
                    If archivosingresos.Length > 0 Then
                        If respuesta <> "" Then respuesta &= "/"
                        respuesta &= "ingresos_" & archivosingresos.Length
                    End If
                End If

            Case PERMISO_CONEXION_REMOTA
                Dim fichero As String = RWCONTROL!webservice & "/archivo/gob_operaciones.php"
                Dim wc As New Net.WebClient()
                wc.UseDefaultCredentials = True

                Dim usuarioServidor As String = RWCONTROL!usuarioservidor.ToString
                ' This is the only place that also maps "asesoria1" to "asesoria_org".
                If usuarioServidor = "asesoria" Or usuarioServidor = "asesoria1" Then usuarioServidor = "asesoria_org"
                wc.Credentials = New System.Net.NetworkCredential(usuarioServidor, RWCONTROL!contrasenaservidor.ToString)

                Dim datos As New Collections.Specialized.NameValueCollection()
                datos.Add("operacion", "comprobar_buzon")
                datos.Add("directorio", "emp_" & IDEMPRESAACTIVA & "/buzon")

                Try

                    Dim bytes As Byte() = wc.UploadValues(fichero, "POST", datos)
                    ' The server's reply is returned as it is, so its format is set by the script.
                    ' Any failure is written to the console and "" is returned.
                    respuesta = System.Text.Encoding.ASCII.GetString(bytes)

                Catch ex As Exception
                    Console.WriteLine(ex.StackTrace)
                End Try

        End Select


        Return respuesta

    End Function

    ''' <summary>
    ''' Always asks the server, whatever the connection flags say. The reply must be a JSON array,
    ''' because the deserialized object is returned as a JArray.
    ''' </summary>
    Friend Function listaBuzon() As Newtonsoft.Json.Linq.JArray

        Dim fichero As String = RWCONTROL!webservice & "/archivo/gob_operaciones.php"
        Dim wc As New Net.WebClient()
        Dim datos As New Collections.Specialized.NameValueCollection()
        wc.UseDefaultCredentials = True
        Dim usuarioServidor As String = RWCONTROL!usuarioservidor.ToString
        If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria1"
        wc.Credentials = New System.Net.NetworkCredential(usuarioServidor, RWCONTROL!contrasenaservidor.ToString)
        datos.Add("operacion", "listar_buzon")
        datos.Add("directorio", "emp_" & IDEMPRESAACTIVA & "/buzon")

        Dim bytes As Byte() = wc.UploadValues(fichero, "POST", datos)

        Return Newtonsoft.Json.JsonConvert.DeserializeObject(System.Text.Encoding.ASCII.GetString(bytes))

    End Function


    ''' <summary>
    ''' Encodes text as UTF-8 and then as Base64. For example, "ñ" gives bytes C3 B1 and so "w7E=".
    ''' </summary>
    Function String_Base64(ByVal texto As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(texto))
    End Function


    ''' <summary>
    ''' Uploads a document like the remote branch of publicarDocumentacion, but shows problems in a
    ''' message box instead of returning a result. destino and nombreDestino go into the URL as
    ''' given, without the slash trimming or default name used there.
    ''' </summary>
    Friend Sub anexarDocumento(ByVal rutaOrigen As String, ByVal idempresa As Integer, ByVal destino As String, ByVal nombreDestino As String)

        Select Case True
            Case PERMISO_CONEXION_LOCAL

                Dim dir As String = My.Application.Info.DirectoryPath

            Case PERMISO_CONEXION_REMOTA

                Try
                    ' Leer credenciales desde la configuración
                    Dim usuarioServidor As String = Convert.ToString(RWCONTROL!usuarioservidor)
                    If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria_org"
                    Dim clave As String = Convert.ToString(RWCONTROL!contrasenaservidor)
                    Dim baseUrl As String = Convert.ToString(RWCONTROL!webservice).TrimEnd("/"c)

                    ' Construir URL con querystring
                    Dim endpoint As String = $"{baseUrl}/archivo/gob_documentos.php" _
                           & $"?empresa={idempresa}" _
                           & $"&destino={Uri.EscapeDataString(destino)}" _
                           & $"&nombreFichero={Uri.EscapeDataString(nombreDestino)}"

                    ' Leer todo el fichero en memoria y subirlo como stream HTTP
                    Dim buffer As Byte() = IO.File.ReadAllBytes(rutaOrigen)

                    Using wc As New System.Net.WebClient()
                        wc.Credentials = New System.Net.NetworkCredential(usuarioServidor, clave)
                        wc.Headers(Net.HttpRequestHeader.ContentType) = "application/octet-stream"

                        Dim responseBytes As Byte() = wc.UploadData(endpoint, "POST", buffer)
                        Dim respuesta As String = Text.Encoding.UTF8.GetString(responseBytes)

                        If wc.ResponseHeaders IsNot Nothing AndAlso wc.ResponseHeaders(Net.HttpResponseHeader.ContentType)?.StartsWith("text/plain") = True Then
                            ' Respuesta simple OK
                        End If

                        ' Any body other than "OK" (ignoring case and surrounding spaces) is shown
                        ' to the user. The upload is not retried.
                        If Not respuesta.Trim().Equals("OK", StringComparison.OrdinalIgnoreCase) Then
                            MsgBox("Respuesta del servidor: " & If(respuesta.Trim() = "", "(vacía)", respuesta.Trim()))
                        End If
                    End Using

                Catch wEx As System.Net.WebException
                    Dim mensaje As String = wEx.Message
                    Try
                        ' The server's error body is added to the message when the response can be
                        ' read. Otherwise only the exception text is shown.
                        Using r = New IO.StreamReader(wEx.Response.GetResponseStream())
                            Dim body = r.ReadToEnd()
                            If Not String.IsNullOrWhiteSpace(body) Then mensaje &= " - " & body.Trim()
                        End Using
                    Catch
                    End Try
                    MsgBox(mensaje)

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

        End Select

    End Sub

End Module
