' Sustituto pequeño del servicio web del programa (la dirección `webservice` de la fila control de
' base_app, que pone frmEditarConexion), que aquí no se puede tener: HttpListener en 127.0.0.1 y un
' puerto libre, sobre una carpeta que hace de raíz `archivo` del servicio. Solo lo que el programa
' pide:
' - GET y HEAD de /archivo/...: el fichero (o la carpeta, sin cuerpo) de esa ruta, o 404;
' - gob_operaciones.php: listar_buzon, comprobar_buzon, cambio_directorio y eliminar;
' - gob_documentos.php: las subidas de publicarDocumentacion, anexarDocumento y modEmpresas;
' - existe_, subir_ y eliminar_certificado_electronico.php, sobre emp_N/certificado_electronico.p12;
' - chatGpt.php, whatsapp_administrador.php, enviar_whatsapp_checkin.php, notificacionesPush.php y
'   precheking/reserva.php, que solo el servicio real puede hacer: se apuntan en registro/{nombre}.txt
'   de la carpeta y se contesta en la forma que el programa lee.
' A mano: mono ServicioWeb.exe {carpeta} [{puerto}]; escribe su dirección y sigue hasta Ctrl+C.
Imports System.Text.RegularExpressions
Imports System.Threading

Public Module Programa
    Public Sub Main(args As String())
        Dim servicio As New Servicio(args(0), If(args.Length > 1, CInt(args(1)), 0))
        Console.WriteLine(servicio.Direccion)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module

Public Class Servicio
    Implements IDisposable
    Public ReadOnly Raiz As String
    Public ReadOnly Direccion As String
    Private ReadOnly oyente As New HttpListener()
    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    ' Empieza a atender en cuanto se crea; con puerto 0 toma uno libre.
    Public Sub New(carpeta As String, Optional puerto As Integer = 0)
        Raiz = Path.GetFullPath(carpeta).TrimEnd(Path.DirectorySeparatorChar)
        Directory.CreateDirectory(Raiz)
        If puerto = 0 Then
            Dim libre As New Sockets.TcpListener(IPAddress.Loopback, 0)
            libre.Start()
            puerto = CType(libre.LocalEndpoint, IPEndPoint).Port
            libre.Stop()
        End If
        Direccion = "http://127.0.0.1:" & puerto
        oyente.Prefixes.Add(Direccion & "/")
        oyente.Start()
        Dim hilo As New Thread(Sub()
                                   While oyente.IsListening
                                       Try
                                           Dim c = oyente.GetContext()
                                           ThreadPool.QueueUserWorkItem(Sub() Atender(c))
                                       Catch
                                       End Try
                                   End While
                               End Sub) With {.IsBackground = True}
        hilo.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oyente.Close()
    End Sub

    Private Sub Atender(c As HttpListenerContext)
        Dim estado = 200, tipo = "text/plain; charset=utf-8"
        Dim respuesta As Byte() = {}
        Try
            Dim ruta = Uri.UnescapeDataString(c.Request.Url.AbsolutePath)
            Dim cuerpo As Byte()
            Using ms As New MemoryStream()
                c.Request.InputStream.CopyTo(ms)
                cuerpo = ms.ToArray()
            End Using
            Dim campos = LeerCampos(c.Request.Url.Query.TrimStart("?"c))
            Dim partes As New Dictionary(Of String, String)
            Dim tipoCuerpo = If(c.Request.ContentType, "")
            If tipoCuerpo.StartsWith("application/x-www-form-urlencoded") Then
                For Each p In LeerCampos(Encoding.UTF8.GetString(cuerpo))
                    campos(p.Key) = p.Value
                Next
            ElseIf tipoCuerpo.StartsWith("multipart/form-data") Then
                partes = LeerPartes(cuerpo, tipoCuerpo)
                For Each p In partes.Where(Function(x) Not x.Key.StartsWith("@"))
                    campos(p.Key) = Encoding.UTF8.GetString(Latin1.GetBytes(p.Value))
                Next
            End If
            Dim nombre = ruta.Substring(ruta.LastIndexOf("/"c) + 1)
            Dim texto As String = Nothing

            Select Case nombre
                Case "gob_operaciones.php"
                    Select Case campos("operacion")
                        Case "listar_buzon"
                            Dim carpeta = Local(campos("directorio"))
                            tipo = "application/json"
                            texto = "[" & String.Join(",", If(Directory.Exists(carpeta), Directory.GetFiles(carpeta), {}).OrderBy(Function(f) f).Select(
                                Function(f) "{""nombre"":" & Json(Path.GetFileName(f)) & ",""fecha"":""" & File.GetLastWriteTime(f).ToString("yyyy-MM-ddTHH:mm:ss") & """}")) & "]"
                        Case "comprobar_buzon"
                            ' Los tipos que cuenta la ventana principal, por el prefijo que ponen
                            ' al nombre frmSubirDocumento y frmEditarCompraProductos.
                            Dim carpeta = Local(campos("directorio"))
                            Dim prefijos = If(Directory.Exists(carpeta), Directory.GetFiles(carpeta).Select(Function(f) Path.GetFileName(f).Split("_"c)(0).ToLower()).ToList(), New List(Of String))
                            texto = String.Join("/", {"gastos", "ingresos", "compras", "nominas", "extratobanco"}.Where(Function(t) prefijos.Contains(t)).Select(
                                Function(t) If(t = "extratobanco", "extratobancos", t) & "_" & prefijos.Where(Function(f) f = t).Count()))
                        Case "cambio_directorio"
                            Dim destino = Local(campos("destino"))
                            Directory.CreateDirectory(destino)
                            File.Move(Local(campos("origen")), Path.Combine(destino, campos("nombre")))
                            texto = "OK"
                        Case "eliminar"
                            File.Delete(Local(campos("archivo")))
                            texto = "OK"
                    End Select
                Case "gob_documentos.php"
                    Dim datos = cuerpo
                    If partes.Count > 0 Then
                        datos = Latin1.GetBytes(partes.First(Function(x) x.Key.StartsWith("@")).Value)
                    ElseIf campos.ContainsKey("fichero") Then
                        datos = Convert.FromBase64String(campos("fichero").Substring(campos("fichero").IndexOf(","c) + 1))
                    End If
                    Dim carpeta = Local(If(campos("empresa") = "0", "", "emp_" & campos("empresa")) & "/" & If(campos.ContainsKey("destino"), campos("destino"), ""))
                    Directory.CreateDirectory(carpeta)
                    File.WriteAllBytes(Path.Combine(carpeta, campos("nombreFichero")), datos)
                    texto = "OK"
                Case "existe_certificado_electronico.php"
                    tipo = "application/json"
                    texto = "{""existe"":" & File.Exists(Certificado(campos("idEmpresa"))).ToString().ToLower() & "}"
                Case "subir_certificado_electronico.php"
                    Directory.CreateDirectory(Path.GetDirectoryName(Certificado(campos("idEmpresa"))))
                    File.WriteAllBytes(Certificado(campos("idEmpresa")), Latin1.GetBytes(partes("@certificado")))
                    tipo = "application/json"
                    texto = "{""ok"":true,""message"":""Certificado subido correctamente.""}"
                Case "eliminar_certificado_electronico.php"
                    Dim existia = File.Exists(Certificado(campos("idEmpresa")))
                    File.Delete(Certificado(campos("idEmpresa")))
                    tipo = "application/json"
                    texto = "{""ok"":true,""eliminado"":" & existia.ToString().ToLower() & ",""message"":""""}"
                Case "chatGpt.php", "whatsapp_administrador.php", "enviar_whatsapp_checkin.php", "notificacionesPush.php", "reserva.php"
                    Dim registro = Local("registro/" & nombre & ".txt")
                    Directory.CreateDirectory(Path.GetDirectoryName(registro))
                    File.AppendAllText(registro, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & c.Request.HttpMethod & " " & ruta & vbLf &
                                       String.Concat(campos.Select(Function(p) p.Key & "=" & p.Value & vbLf)) & vbLf)
                    Select Case nombre
                        Case "chatGpt.php"
                            texto = "Este servicio no enlaza con ChatGPT: la consulta «" & campos("texto_usuario") & "» queda apuntada en registro/chatGpt.php.txt."
                        Case "whatsapp_administrador.php"
                            texto = "OK"
                        Case "reserva.php"
                            tipo = "text/html; charset=utf-8"
                            texto = "<html><body><p>Pre-check-in de la reserva: la visita queda apuntada en registro/reserva.php.txt.</p></body></html>"
                        Case Else
                            tipo = "application/json"
                            texto = "{""ok"":true,""message"":""Apuntado en registro/" & nombre & ".txt""}"
                    End Select
                Case Else
                    Dim fichero = If(ruta.StartsWith("/archivo/"), Local(ruta.Substring("/archivo".Length)), "")
                    If Not (File.Exists(fichero) OrElse Directory.Exists(fichero)) Then
                        estado = 404
                        texto = "No existe: " & ruta
                    ElseIf File.Exists(fichero) Then
                        tipo = If(fichero.ToLower().EndsWith(".pdf"), "application/pdf", If(fichero.ToLower().EndsWith(".json"), "application/json", "application/octet-stream"))
                        respuesta = File.ReadAllBytes(fichero)
                    End If
            End Select
            If texto Is Nothing AndAlso estado = 200 AndAlso respuesta.Length = 0 AndAlso nombre.EndsWith(".php") Then
                estado = 400
                texto = "Operación desconocida"
            End If
            If texto IsNot Nothing Then respuesta = Encoding.UTF8.GetBytes(texto)
        Catch ex As Exception
            estado = 500
            respuesta = Encoding.UTF8.GetBytes(ex.Message)
        End Try
        Try
            c.Response.StatusCode = estado
            c.Response.ContentType = tipo
            c.Response.ContentLength64 = respuesta.Length
            If c.Request.HttpMethod <> "HEAD" Then c.Response.OutputStream.Write(respuesta, 0, respuesta.Length)
            c.Response.Close()
        Catch
        End Try
    End Sub

    ' Una ruta relativa a la raíz `archivo` (con o sin / al principio), sin salir de ella.
    Private Function Local(relativa As String) As String
        Dim ruta = Path.GetFullPath(Path.Combine(Raiz, relativa.Replace("\", "/").Trim("/"c)))
        If Not (ruta & Path.DirectorySeparatorChar).StartsWith(Raiz & Path.DirectorySeparatorChar) Then Throw New UnauthorizedAccessException("Fuera del archivo: " & relativa)
        Return ruta
    End Function

    Private Function Certificado(idEmpresa As String) As String
        Return Local("emp_" & CInt(idEmpresa) & "/certificado_electronico.p12")
    End Function

    Private Shared Function LeerCampos(texto As String) As Dictionary(Of String, String)
        Dim r As New Dictionary(Of String, String)
        For Each par In texto.Split("&"c).Where(Function(p) p <> "")
            Dim kv = par.Split({"="c}, 2)
            r(Uri.UnescapeDataString(kv(0).Replace("+", " "))) = If(kv.Length > 1, Uri.UnescapeDataString(kv(1).Replace("+", " ")), "")
        Next
        Return r
    End Function

    ' Las partes de un multipart/form-data, en Latin1 para que los bytes pasen tal cual; las de
    ' fichero llevan una @ delante del nombre.
    Private Shared Function LeerPartes(cuerpo As Byte(), tipo As String) As Dictionary(Of String, String)
        Dim r As New Dictionary(Of String, String)
        Dim limite = "--" & Regex.Match(tipo, "boundary=""?([^"";]+)").Groups(1).Value
        For Each parte In Latin1.GetString(cuerpo).Split({limite}, StringSplitOptions.None)
            Dim fin = parte.IndexOf(vbCrLf & vbCrLf)
            If fin < 0 Then Continue For
            Dim cabeceras = parte.Substring(0, fin)
            Dim nombre = Regex.Match(cabeceras, "\bname=""?([^"";\r\n]+)").Groups(1).Value
            If Regex.IsMatch(cabeceras, "filename=") Then nombre = "@" & nombre
            Dim contenido = parte.Substring(fin + 4)
            If contenido.EndsWith(vbCrLf) Then contenido = contenido.Substring(0, contenido.Length - 2)
            r(nombre) = contenido
        Next
        Return r
    End Function

    Private Shared Function Json(texto As String) As String
        Return """" & String.Concat(texto.Select(Function(ch) If(ch = """"c OrElse ch = "\"c, "\" & ch, If(AscW(ch) < 32 OrElse AscW(ch) > 126, "\u" & AscW(ch).ToString("x4"), CStr(ch))))) & """"
    End Function
End Class
