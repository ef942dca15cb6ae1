Imports System.Runtime.InteropServices
Imports Tesseract

Module modProcesos
    ' Carpeta de usuario donde se almacenan configuraciones, caché de descargas y
    ' la extensión descomprimida (persiste entre versiones y reinstalaciones).
    Friend Function CarpetaDatos() As String
        Dim ruta = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Valdenor", "ElreLix")
        IO.Directory.CreateDirectory(ruta)
        Return ruta
    End Function

    Friend Sub BotonCopiarIcono(boton As Button, cuadro As Control)
        ' Read before the text is cleared; only buttons that had a label get resized and moved
        ' beside the box.
        Dim tenia = boton.Text <> ""
        boton.Text = "" ' icono + etiqueta = demasiado denso
        If boton.Image Is Nothing Then boton.Image = IconoCopiar()
        boton.ImageAlign = ContentAlignment.MiddleCenter
        If tenia Then ' botón aparte a la derecha con cuadro y etiqueta: a icono junto al cajón
            ' Square-ish to the box height, e.g. a 23 px box gives a 27x23 button placed 4 px to
            ' its right.
            boton.Size = New Size(cuadro.Height + 4, cuadro.Height)
            boton.Location = New Point(cuadro.Right + 4, cuadro.Top)
            boton.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        End If
        Dim tip As New ToolTip : tip.SetToolTip(boton, "Copiar la cuenta sin espacios")
    End Sub

    ' Dos hojas (detrás superpuesta hacia arriba-derecha) dibujadas con GDI+ para caber en 16x16.
    Private Function IconoCopiar() As Bitmap
        Dim ic As New Bitmap(16, 16)
        Using g = Graphics.FromImage(ic), lapiza As New Pen(Color.FromArgb(60, 60, 60), 1.4F), papel As New SolidBrush(Color.White)
            g.SmoothingMode = Drawing2D.SmoothingMode.None
            g.FillRectangle(papel, 1, 1, 9, 10) : g.DrawRectangle(lapiza, 1, 1, 9, 10)
            ' Drawn second so this sheet covers the overlap with the first.
            g.FillRectangle(papel, 5, 4, 9, 10) : g.DrawRectangle(lapiza, 5, 4, 9, 10)
        End Using
        Return ic
    End Function

    ' Marca verde "confirmado" que aparece un rato tras copiar.
    Private Function IconoComprobado() As Bitmap
        Dim ic As New Bitmap(16, 16)
        Using g = Graphics.FromImage(ic), lapiza As New Pen(Color.ForestGreen, 2.2F)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.DrawLines(lapiza, {New Point(2, 8), New Point(6, 12), New Point(14, 3)})
        End Using
        Return ic
    End Function

    ' Abre con el programa asociado en Windows.
    Friend Function AbrirConShell(ruta As String) As Process
        ' UseShellExecute must be True to open documents with their associated program, since .NET
        ' defaults it to False.
        Return Process.Start(New ProcessStartInfo(ruta) With {.UseShellExecute = True})
    End Function
    Friend Function AbrirConShell(programa As String, argumentos As String) As Process
        Return Process.Start(New ProcessStartInfo(programa, argumentos) With {.UseShellExecute = True})
    End Function

    ' Convierte una imagen en un Pix para Tesseract.
    Friend Function BitmapAPix(imagen As Bitmap) As Pix
        Using ms As New IO.MemoryStream()
            ' Pix.LoadFromMemory needs encoded bytes, so the bitmap is saved as lossless PNG
            ' first.
            imagen.Save(ms, Drawing.Imaging.ImageFormat.Png)
            Return Pix.LoadFromMemory(ms.ToArray())
        End Using
    End Function

    ' Marshal.GetActiveObject no existe en .NET Core, por eso se enlaza con la api de windows.
    <DllImport("ole32.dll", CharSet:=CharSet.Unicode)>
    Private Function CLSIDFromProgID(progId As String, ByRef clsid As Guid) As Integer
    End Function
    ''' <summary>
    ''' PreserveSig False turns a failing HRESULT into an exception, e.g. when no instance is
    ''' running.
    ''' </summary>
    <DllImport("oleaut32.dll", PreserveSig:=False)>
    Private Sub GetActiveObject(ByRef rclsid As Guid, reserved As IntPtr, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppunk As Object)
    End Sub
    Friend Function ObtenerObjetoActivo(progId As String) As Object
        Dim clsid As Guid, hr = CLSIDFromProgID(progId, clsid)
        ' A negative HRESULT means the ProgID could not be resolved.
        If hr < 0 Then Marshal.ThrowExceptionForHR(hr)
        Dim objeto As Object = Nothing
        GetActiveObject(clsid, IntPtr.Zero, objeto)
        Return objeto
    End Function

    ' Copia el número de cuenta al portapapeles y deja un aviso breve.
    Friend Async Function CopiarIban(texto As String, boton As Button) As Task
        ' Only letters and digits survive, uppercased, so " es91 2100-0418 " becomes
        ' "ES9121000418"; Nothing is treated as empty.
        Dim numero = New String((If(texto, "").ToUpperInvariant()).Where(Function(c) Char.IsLetterOrDigit(c)).ToArray())
        If numero = "" Then MsgBox("No hay número de cuenta para copiar.", MsgBoxStyle.Information, "Copiar cuenta") : Return
        Try
            Clipboard.SetText(numero)
            ' This matches buttons converted by BotonCopiarIcono, which have an image and no text.
            If boton.Image IsNot Nothing AndAlso boton.Text = "" Then ' junto a la etiqueta
                Dim orig = boton.Image
                boton.Image = IconoComprobado()
                Await Task.Delay(1500)
                ' After the await, execution resumes here once the 1.5 s delay ends, so the button
                ' may already be disposed.
                If boton.IsDisposed Then Return ' el formulario pudo cerrarse durante la espera
                boton.Image = orig
            Else ' sin icono: breve rótulo
                Dim etq = boton.Text
                boton.Text = "Copiado ✓"
                Await Task.Delay(1500)
                If Not boton.IsDisposed Then boton.Text = etq
            End If
        Catch ex As Exception
            MsgBox("No se ha podido copiar al portapapeles: " & ex.Message, MsgBoxStyle.Exclamation, "Copiar cuenta")
        End Try
    End Function
End Module
