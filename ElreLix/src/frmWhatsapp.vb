Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text

Public Class frmWhatsapp
    Inherits System.Windows.Forms.Form

    ' Constants
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_LARGEICON As Integer = &H0
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_USEFILEATTRIBUTES As Integer = &H10 ' Usa solo el nombre/extensión, sin archivo real
    Private Const FILE_ATTRIBUTE_NORMAL As Integer = &H80
    ' Logos de las burbujas para la empresa y el cliente
    Dim logoEmpresa As Image
    Dim logoCliente As Image


    ' Estructura requerida por shell32
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)>
        Public szTypeName As String
    End Structure

    ''' <summary>
    ''' API nativa de Windows que devuelve toda la info de un elemento del Shell: icono, tipo, atributos y nombre.
    ''' </summary>
    ''' <param name="pszPath">Archivo real o nombre/extensión si usás SHGFI_USEFILEATTRIBUTES.</param>
    ''' <param name="dwFileAttributes">Atributos (0 si archivo real; FILE_ATTRIBUTE_NORMAL cuando usás USEFILEATTRIBUTES).</param>
    ''' <param name="psfi">Estructura de salida que recibe iconos y metadatos.</param>
    ''' <param name="cbFileInfo">Tamaño de la estructura.</param>
    ''' <param name="uFlags">Flags (SHGFI_ICON, SHGFI_LARGEICON, SHGFI_SMALLICON, SHGFI_USEFILEATTRIBUTES, etc).</param>
    ''' <returns>Handle/resultado no trivial; se lee el icono desde psfi.hIcon.</returns>
    <DllImport("shell32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function SHGetFileInfo(
    pszPath As String,
    dwFileAttributes As Integer,
    ByRef psfi As SHFILEINFO,
    cbFileInfo As Integer,
    uFlags As Integer
) As IntPtr
    End Function
    ''' <summary>
    ''' Libera un icono HICON que fue instanciado manualmente (por ejemplo tomado vía SHGetFileInfo con hIcon).
    ''' Debe invocarse para evitar fugas de GDI (handles) tras dibujar el icono en la UI.
    ''' </summary>
    ''' <param name="hIcon">Puntero a icono a destruir (psfi.hIcon).</param>
    ''' <returns>True si se liberó correctamente.</returns>
    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
    End Function
    Private ultimoIdMensajeMostrado As String = ""
    ''' <summary>
    ''' Carga la interfaz: asigna los logos de la empresa y del cliente, carga la lista de contactos
    ''' e inicia el temporizador de mensajes.
    ''' </summary>
    ''' <param name="sender">Control que disparó el evento.</param>
    ''' <param name="e">Argumentos del evento.</param>
    Private Sub frmWhatsapp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        logoEmpresa = My.Resources.Resources.chatbot_24
        logoCliente = My.Resources.Resources.edit_user
        cargarContactos()
        mensajeTimer.Start()
    End Sub
    ''' <summary>
    ''' Carga la lista de contactos con mensajes, ordenados por la cantidad de mensajes pendientes de respuesta.
    ''' </summary>
    Private Sub cargarContactos()
        Dim dbTabla As DataTable = modConexionServer.consultar("SELECT wa_id, nombre, SUM(CASE WHEN leido = 0 THEN 1 ELSE 0 END) AS sin_leer FROM mensajes_whatsapp WHERE origen = 'cliente' GROUP BY wa_id, nombre ORDER BY sin_leer DESC, MAX(fecha) DESC;", modConexionServer.bdComunServer)

        Dim sinLeer As Integer

        ' Se llena la lista con la cantidad de mensajes sin leer de cada contacto.
        ' Los contactos con mensajes pendientes se colorean de rojo en el ListView.
        lvClientes.Items.Clear()
        For i As Integer = 0 To dbTabla.Rows.Count - 1
            lvClientes.Items.Add(dbTabla.Rows(i).Item("wa_id"))
            lvClientes.Items(i).SubItems.Add(dbTabla.Rows(i).Item("nombre"))
            ' Contar mensajes pendientes de responder
            sinLeer = CInt(dbTabla.Rows(i)!sin_leer)
            lvClientes.Items(i).SubItems.Add(sinLeer)
            If sinLeer > 0 Then
                lvClientes.Items(i).ForeColor() = Color.Red
                lvClientes.Items(i).Font = New Font(lvClientes.Font, FontStyle.Bold)
            End If
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        añadirMensaje()
    End Sub

    ''' <summary>
    ''' Agrega un mensaje a la conversación actual.
    ''' </summary>
    Private Sub añadirMensaje()
        Dim mensaje = txtMensaje.Text.Trim()
        If mensaje = "" Then
            Return
        End If
        Dim waId = lbWaId.Text
        If waId = "" Then
            MessageBox.Show("Seleccione un contacto.")
            Return
        End If

        modConexionServer.execSql("INSERT INTO mensajes_whatsapp (wa_id, nombre, mensaje, fecha, mensaje_id, leido, respondido, origen) VALUES " &
                                  $"('{waId.Replace("\", "\\").Replace("'", "''")}', 'Empresa', '{mensaje.Replace("\", "\\").Replace("'", "''")}', NOW(), UUID(), 1, 0, 'empresa')", modConexionServer.bdComunServer)

        txtMensaje.Text = ""
        txtMensaje.Select()

        System.Threading.Tasks.Task.Run(Sub() Console.WriteLine(ResponderWhatsappPendientes()))
    End Sub

    Private Sub txtMensaje_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMensaje.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            añadirMensaje()
            e.Handled = True
        End If
    End Sub

    Private Sub frmChatGpt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub


    Private Sub lvClientes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvClientes.SelectedIndexChanged
        If lvClientes.SelectedItems.Count = 0 Then Return
        lbWaId.Text = lvClientes.SelectedItems(0).Text
        cargarChat()
    End Sub


    ''' <summary>
    ''' Carga los mensajes del chat seleccionado desde el servidor y los muestra en el FlowLayoutPanel.
    ''' </summary>
    Private Sub cargarChat()
        flpChat.SuspendLayout()
        LiberarControles(flpChat.Controls)
        flpChat.Controls.Clear()


        Dim waId As String = lbWaId.Text.Replace("\", "\\").Replace("'", "''") ' Evitar inyección SQL

        ' consultar mensajes del chat seleccionado
        ' Se ordena por fecha, o por fecha de creación si no hay fecha
        Dim dbTabla As DataTable = modConexionServer.consultar(
            "SELECT mensaje, origen, fecha, creado_en, tipo, path_local, mime_type, filename, caption FROM mensajes_whatsapp " &
            "WHERE wa_id = '" & waId & "' ORDER BY COALESCE(fecha, creado_en)", modConexionServer.bdComunServer
        )

        For Each filaDatos As DataRow In dbTabla.Rows

            Dim fechaHora As DateTime = If(Not IsDBNull(filaDatos("fecha")), CDate(filaDatos("fecha")),
                                If(Not IsDBNull(filaDatos("creado_en")), CDate(filaDatos("creado_en")), DateTime.Now))
            Dim origen As String = If(IsDBNull(filaDatos("origen")), "cliente", filaDatos("origen").ToString())

            Dim tipo As String = If(IsDBNull(filaDatos("tipo")), "text", filaDatos("tipo").ToString())
            If tipo = "text" OrElse tipo = "unknown" Then
                Dim mensaje As String = If(IsDBNull(filaDatos("mensaje")), "", filaDatos("mensaje").ToString())
                AgregarBurbujaTexto(mensaje, origen, fechaHora)

            Else
                Dim caption As String = If(IsDBNull(filaDatos("caption")), "", filaDatos("caption").ToString())
                Dim pathLocal As String = If(IsDBNull(filaDatos("path_local")), "", filaDatos("path_local").ToString())
                Dim mimeType As String = If(IsDBNull(filaDatos("mime_type")), "", filaDatos("mime_type").ToString())
                Dim filename As String = If(IsDBNull(filaDatos("filename")), "", filaDatos("filename").ToString())
                AgregarBurbujaMedia(caption, origen, fechaHora, pathLocal, mimeType, filename, tipo)
            End If
        Next

        ' marcar como leidos los mensajes
        modConexionServer.execSql("UPDATE mensajes_whatsapp SET leido=1 WHERE wa_id='" & waId & "' AND origen='cliente'", modConexionServer.bdComunServer)

        flpChat.ResumeLayout()
    End Sub

    Private Sub AgregarBurbujaTexto(mensaje As String, origen As String, fechaHora As DateTime)

        Dim esCliente As Boolean = (origen = "cliente")
        Dim logoActual As Image = If(esCliente, logoCliente, logoEmpresa)

        Dim burbuja As New ChatBubble(mensaje, esCliente, logoActual, fechaHora)
        Dim maxAncho As Integer = 400

        ' Pre-calcular el tamaño exacto que necesita
        Dim preferred = burbuja.GetPreferredSize(New Size(maxAncho, 0))
        burbuja.Size = preferred

        ' Panel contenedor que respeta AutoSize vertical
        Dim contenedor As New Panel()
        contenedor.AutoSize = True
        contenedor.AutoSizeMode = AutoSizeMode.GrowAndShrink
        contenedor.Width = flpChat.ClientSize.Width - 10
        contenedor.BackColor = Color.Transparent
        contenedor.Margin = New Padding(0, 0, 0, 6)

        If esCliente Then
            burbuja.Location = New Point(10, 0)
        Else
            burbuja.Location = New Point(contenedor.Width - burbuja.Width - 10, 0)
        End If

        contenedor.Controls.Add(burbuja)
        flpChat.Controls.Add(contenedor)
        ' Scroll al final
        flpChat.ScrollControlIntoView(contenedor)
    End Sub

    Private Sub AgregarBurbujaMedia(caption As String, origen As String, fechaHora As DateTime, pathLocal As String, mimeType As String, filename As String, tipo As String)

        Dim esCliente As Boolean = (origen = "cliente")
        Dim logoActual As Image = If(esCliente, logoCliente, logoEmpresa)

        Dim captionSeguro As String = If(String.IsNullOrWhiteSpace(caption), "", caption)

        Dim burbuja As New ChatBubble(captionSeguro, esCliente, logoActual, fechaHora)

        Dim burbujaCore As New Panel()
        burbujaCore.AutoSize = True
        burbujaCore.AutoSizeMode = AutoSizeMode.GrowAndShrink
        burbujaCore.BackColor = Color.Transparent


        Dim maxAncho As Integer = 400 ' ancho interno máximo para el adjunto

        ' Construir core con la preview/icono
        mimeType = If(mimeType, "").ToLowerInvariant()

        Try
            If mimeType.StartsWith("image/") AndAlso File.Exists(pathLocal) Then
                Dim pic As New PictureBox()
                pic.SizeMode = PictureBoxSizeMode.Zoom
                Dim imgPrev As Image = CargarImagenSinBloquear(pathLocal)
                pic.Image = imgPrev
                ' Tamaño ajustado al ancho máximo, altura según la proporción
                Dim targetWidth As Integer = Math.Min(maxAncho, imgPrev.Width)
                Dim targetHeight As Integer = CInt(imgPrev.Height * (targetWidth / imgPrev.Width))
                pic.Size = New Size(targetWidth, targetHeight)
                burbujaCore.Controls.Add(pic)
                pic.Location = New Point(0, 0) ' spacing interno 0
            Else
                ' Audio/video/pdf/doc/otros: muestra icono lateral y etiqueta
                Dim iconoFila As New Panel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .BackColor = Color.Transparent}

                ' Icono del tipo de archivo; con path real se muestra el icono asociado a la extensión
                Dim picIcon As New PictureBox()
                picIcon.SizeMode = PictureBoxSizeMode.Zoom
                picIcon.Size = New Size(48, 48)
                picIcon.Image = IconoAdjunto(pathLocal, mimeType, filename, True)
                If picIcon.Image Is Nothing Then picIcon.Image = SystemIcons.Application.ToBitmap()
                picIcon.Location = New Point(0, 0)
                iconoFila.Controls.Add(picIcon)

                Dim ll As New LinkLabel() With {
                .AutoSize = True,
                .Text = If(File.Exists(pathLocal), "Abrir archivo", "Archivo no disponible"),
                .Enabled = File.Exists(pathLocal)
            }
                ll.Location = New Point(picIcon.Right + 8, picIcon.Top + (picIcon.Height \ 2) - (ll.Height \ 2))
                AddHandler ll.Click, Sub()
                                         Try
                                             If File.Exists(pathLocal) Then
                                                 ' Abre con la aplicación predeterminada (p.e. .mp3 para audio, .pdf para pdf)
                                                 Process.Start(New ProcessStartInfo(pathLocal) With {.UseShellExecute = True})
                                             End If
                                         Catch ex As Exception
                                             MessageBox.Show("No se pudo abrir el archivo." & Environment.NewLine & ex.Message, "Adjunto",
                                             MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                         End Try
                                     End Sub
                iconoFila.Controls.Add(ll)

                ' Etiqueta (tipo + nombre corto). Debajo
                Dim lblTipo As New Label() With {
                    .AutoSize = True,
                    .ForeColor = Color.DimGray,
                    .Text = If(String.IsNullOrWhiteSpace(mimeType), $"[{tipo}]", $"[{mimeType}]")
                }
                lblTipo.Location = New Point(picIcon.Right + 8, ll.Bottom + 2)
                iconoFila.Controls.Add(lblTipo)
                burbujaCore.Controls.Add(iconoFila)
                iconoFila.Location = New Point(0, 0) ' spacing interno 0
            End If
        Catch ex As Exception
            Dim fallback As New Label() With {
                .AutoSize = True,
                .MaximumSize = New Size(maxAncho, 0),
                .Text = "No se pudo mostrar el adjunto." & Environment.NewLine & ex.Message
            }
            burbujaCore.Controls.Add(fallback)
        End Try

        ' El core va dentro de la burbuja
        burbujaCore.Location = New Point(10, 28)
        burbuja.Controls.Add(burbujaCore)

        ' Ajustar el tamaño de la burbuja al adjunto
        Dim altoCore As Integer = burbujaCore.Bottom + 10
        Dim anchoDeseado As Integer = Math.Min(maxAncho, Math.Max(burbujaCore.Width + 20, 180))
        burbuja.Size = New Size(anchoDeseado, Math.Max(burbuja.Height, altoCore))

        Dim contenedor As New Panel()
        contenedor.AutoSize = True
        contenedor.AutoSizeMode = AutoSizeMode.GrowAndShrink
        contenedor.Width = flpChat.ClientSize.Width - 10
        contenedor.BackColor = Color.Transparent
        contenedor.Margin = New Padding(0, 0, 0, 6)

        If esCliente Then
            burbuja.Location = New Point(10, 0)
        Else
            burbuja.Location = New Point(contenedor.Width - burbuja.Width - 10, 0)
        End If

        contenedor.Controls.Add(burbuja)
        flpChat.Controls.Add(contenedor)
        flpChat.ScrollControlIntoView(contenedor)

        ' Doble clic en la burbuja abre el adjunto
        If Not String.IsNullOrWhiteSpace(pathLocal) Then
            VincularDobleClickAbrir(burbuja, pathLocal)
        End If
    End Sub

    ''' <summary>
    ''' Carga una imagen desde una ruta sin bloquear el archivo
    ''' </summary>
    ''' <param name="ruta">Ruta de la imagen</param>
    ''' <returns>Retorna la imagen cargada en memoria</returns>
    Private Function CargarImagenSinBloquear(ruta As String) As Image
        Using fs As New FileStream(ruta, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using ms As New MemoryStream()
                fs.CopyTo(ms)
                Using img As Image = Image.FromStream(ms)
                    Return New Bitmap(img)
                End Using
            End Using
        End Using
    End Function

    Private Sub LiberarControles(controles As Control.ControlCollection)
        For i As Integer = controles.Count - 1 To 0 Step -1
            Dim c As Control = controles(i)
            LiberarControles(c.Controls)
            Dim pic As PictureBox = TryCast(c, PictureBox)
            If pic IsNot Nothing AndAlso pic.Image IsNot Nothing AndAlso pic.Image IsNot logoCliente AndAlso pic.Image IsNot logoEmpresa Then
                pic.Image.Dispose()
                pic.Image = Nothing
            End If
            c.Dispose()
        Next
    End Sub


    ''' <summary>
    ''' Llama al servicio web que responde los mensajes de WhatsApp pendientes,
    ''' enviando el token y el id del teléfono de WhatsApp de la empresa.
    ''' </summary>
    ''' <returns>Respuesta del servidor</returns>
    Private Function ResponderWhatsappPendientes() As String
        Dim responderUrl As String = "https://api.example/archivo/api_neo/modelos/whatsapp/responder_whatsapp.php"
        Dim token As String = RWEMPRESA("tokenWhatsapp")
        Dim phoneId As String = RWEMPRESA("idWhatsapp")

        ' Construcción de la cadena POST
        Dim postData As String = String.Format("token={0}&idTelefonoWhatsapp={1}",
                             Uri.EscapeDataString(token),
                             Uri.EscapeDataString(phoneId))

        ' Crear solicitud HTTP
        Dim request As HttpWebRequest = WebRequest.Create(responderUrl)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"

        ' Escribir datos en el cuerpo de la solicitud
        Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
        request.ContentLength = byteArray.Length

        ' Obtener respuesta del servidor
        Dim mensajeDesdeServidor As String
        Try
            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using
            Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
                Using reader As New StreamReader(response.GetResponseStream())
                    mensajeDesdeServidor = reader.ReadToEnd()
                    Return mensajeDesdeServidor
                End Using
            End Using
        Catch ex As WebException
            If ex.Response Is Nothing Then Return ex.Message
            Using reader As New StreamReader(ex.Response.GetResponseStream())
                mensajeDesdeServidor = reader.ReadToEnd()
                Return mensajeDesdeServidor
            End Using
        End Try
    End Function

    ''' <summary>
    ''' Obtiene el icono de Windows para un archivo real y lo devuelve como Image.
    ''' </summary>
    ''' <param name="realPath">Ruta del archivo real (existente).</param>
    ''' <param name="large">True para tamaño grande; False para tamaño pequeño.</param>
    ''' <returns>Image con el ícono asociado al archivo; Nothing si falla la obtención del HICON.</returns>
    Private Function GetShellIconForFile(realPath As String, large As Boolean) As Image
        Return GetShellIconCore(realPath, large, False)
    End Function

    ''' <summary>
    ''' Obtiene el HICON de Windows para un “pseudo-archivo” definido solo por la extensión (p.ej., ".mp3", ".pdf"),
    ''' usando SHGFI_USEFILEATTRIBUTES (no requiere que el archivo exista).
    ''' - Ideal para mostrar adjuntos aún no descargados o sin ruta real.
    ''' - Devuelve un ícono genérico acorde al tipo por extensión.
    ''' </summary>
    ''' <param name="extWithDot">Extensión del archivo, con punto al inicio (p.ej., ".jpg", ".pdf", ".mp3").</param>
    ''' <param name="large">True para tamaño grande; False para tamaño pequeño.</param>
    ''' <returns>Image con el ícono asociado a esa extensión.</returns>
    Private Function GetShellIconForExtension(extWithDot As String, large As Boolean) As Image
        ' Validación y normalización: Windows espera ".ext", de lo contrario usa ".bin"
        Dim safeExt As String = If(String.IsNullOrWhiteSpace(extWithDot), ".bin", extWithDot)
        If Not safeExt.StartsWith(".") Then safeExt = "." & safeExt

        ' Delega en el núcleo indicando que el primer parámetro es solo la extensión (pseudo-archivo)
        Return GetShellIconCore(safeExt, large, True)
    End Function

    ''' <summary>
    ''' Pide a shell32 el icono de la ruta (o de la extensión, con SHGFI_USEFILEATTRIBUTES) y lo
    ''' devuelve como Bitmap. Nothing si no hay icono o shell32 no está disponible.
    ''' </summary>
    Private Function GetShellIconCore(ruta As String, large As Boolean, soloExtension As Boolean) As Image
        Try
            Dim info As New SHFILEINFO()
            Dim flags As Integer = &H100 Or If(large, 0, 1) Or If(soloExtension, &H10, 0)
            SHGetFileInfo(ruta, If(soloExtension, &H80, 0), info, Marshal.SizeOf(info), flags)
            If info.hIcon = IntPtr.Zero Then Return Nothing
            Try
                Return Icon.FromHandle(info.hIcon).ToBitmap()
            Finally
                DestroyIcon(info.hIcon)
            End Try
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Devuelve un ícono de Shell adecuado para adjuntos de WhatsApp. Si el archivo local existe,
    ''' usa su ícono real. Si no existe, genera un ícono “pseudo-archivo” por extensión derivada
    ''' de filename, path_local o mime_type. Finalmente recae en un ícono genérico.
    ''' </summary>
    ''' <param name="pathLocal">Ruta local del archivo (si está disponible).</param>
    ''' <param name="mimeType">MIME type (image/*, audio/*, video/*, application/pdf, etc.).</param>
    ''' <param name="filename">Nombre original del archivo (incluye extensión).</param>
    ''' <param name="large">True para ícono grande; False para pequeño.</param>
    ''' <returns>Bitmap con el ícono apropiado al adjunto.</returns>
    Private Function IconoAdjunto(
    pathLocal As String,
    mimeType As String,
    filename As String,
    Optional large As Boolean = True
) As Image
        ' 1) Si el archivo existe, usar el ícono real de Windows por path
        If Not String.IsNullOrWhiteSpace(pathLocal) AndAlso File.Exists(pathLocal) Then
            Dim realIcon = GetShellIconForFile(pathLocal, large)
            If realIcon IsNot Nothing Then Return realIcon
        End If

        ' 2) Si no existe, derivar extensión desde filename o path_local
        Dim extension As String = ""

        Try
            ' 2.1 Desde filename (ideal si viene con extensión, p.ej. "factura.pdf")
            If Not String.IsNullOrWhiteSpace(filename) Then
                extension = Path.GetExtension(filename)
            End If
            ' 2.2 Desde path_local como fallback
            If String.IsNullOrEmpty(extension) AndAlso Not String.IsNullOrEmpty(pathLocal) Then
                extension = Path.GetExtension(pathLocal)
            End If
        Catch
            extension = ""
        End Try

        ' 2.3 Si aún no hay extensión, inferir desde mime_type
        If String.IsNullOrEmpty(extension) Then
            mimeType = If(mimeType, String.Empty).ToLowerInvariant()
            If mimeType.StartsWith("audio/") Then
                extension = ".mp3"
            ElseIf mimeType.StartsWith("video/") Then
                extension = ".mp4"
            ElseIf mimeType = "application/pdf" Then
                extension = ".pdf"
            ElseIf mimeType.Contains("word") Then
                extension = ".docx"
            ElseIf mimeType.Contains("spreadsheet") OrElse mimeType.Contains("excel") Then
                extension = ".xlsx"
            ElseIf mimeType.Contains("presentation") Then
                extension = ".pptx"
            ElseIf mimeType.StartsWith("image/") Then
                extension = ".png"
            Else
                extension = ".bin"
            End If
        End If

        ' 3) Construir ícono “pseudo-archivo” por extensión
        Dim impro As Image = GetShellIconForExtension(extension, large)
        Return If(impro IsNot Nothing, impro, DirectCast(SystemIcons.Application.ToBitmap(), Image))
    End Function
    Private Sub AbrirArchivoSeguro(ruta As String)
        ' Abre el archivo publicado en el servicio web con la aplicación predeterminada
        AbrirConShell(RWCONTROL("webservice") & DesdeArchivo(ruta))
    End Sub

    Private Function DesdeArchivo(ruta As String) As String
        If String.IsNullOrEmpty(ruta) Then Return ruta
        Dim idx As Integer = ruta.IndexOf("/archivo", StringComparison.OrdinalIgnoreCase)
        Return If(idx >= 0, ruta.Substring(idx), ruta)
    End Function

    Private Sub VincularDobleClickAbrir(root As Control, ruta As String)
        If root Is Nothing OrElse String.IsNullOrWhiteSpace(ruta) Then Return
        root.Cursor = Cursors.Hand
        AddHandler root.DoubleClick,
            Sub(sender As Object, e As EventArgs)
                Me.AbrirArchivoSeguro(ruta)
            End Sub


        ' Recursivamente aplicar a todos los controles
        For Each c As Control In root.Controls
            VincularDobleClickAbrir(c, ruta)
        Next
    End Sub

End Class
