' A form for creating or editing one row of the publicaciones table together with its image and an
' optional attached document. cargarPublicacion fills the controls from an existing row, and the
' browse buttons pick a local image or PDF. Accepting validates the input, inserts or updates the
' row, uploads the files through publicarDocumentacion, and may send a push notification. An empty
' lbId marks a new record. lbRutaImagen holds only a newly picked image path, so it is empty when
' the form shows only the stored image.
Imports System.IO

Public Class frmEditarPublicacion
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    ''' <summary>
    ''' Doubles backslashes and single quotes so the text can sit inside a single-quoted SQL
    ''' literal, for example O'Neil becomes O''Neil; Nothing becomes an empty string.
    ''' </summary>
    Private Function textoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function
    Private Sub gravar()
        If txtconcepto.Text = "" Then
            MsgBox("Ponga al concepto", MsgBoxStyle.Information, "Aviso")
            txtconcepto.Select()
        ElseIf IsNothing(pbImagen.Image) Then
            MsgBox("Ponga la imagen", MsgBoxStyle.Information, "Aviso")
        Else
            Dim urlDoc As String = txtUrl.Text
            Dim rutaImg As String = lbRutaImagen.Text
            ' Takes the extension without its dot, for example C:\img\foto.JPG gives JPG; with no
            ' new image the path is empty and so is the extension.
            Dim extencion As String = Path.GetExtension(rutaImg).TrimStart("."c)
            Dim nuevo As Boolean = False
            If lbId.Text = "" Then
                execSql("INSERT INTO publicaciones (categoria, concepto, url, extencion, publicado, visibleTodos) VALUES ('" & textoSql(txtCategoria.Text) & "', '" & textoSql(txtconcepto.Text) & "', '" & textoSql(urlDoc) & "', '" & textoSql(extencion) & "', " & chPublicado.Checked & ", " & chVisibleTodos.Checked & ")", bdComunServer)
                ' The new row's id is read back as the highest id, because the upload names and
                ' the url update below need it.
                lbId.Text = consultar("SELECT MAX(id) FROM publicaciones", bdComunServer).Rows(0).Item(0)
                nuevo = True
            Else
                Dim extencionStr As String = ""
                ' When editing, the extension column is rewritten only if a new image was picked,
                ' so it keeps matching the file already on the server.
                If rutaImg <> "" Then extencionStr = " extencion='" & textoSql(extencion) & "',"
                execSql("UPDATE publicaciones SET categoria='" & textoSql(txtCategoria.Text) & "', concepto='" & textoSql(txtconcepto.Text) & "', url='" & textoSql(urlDoc) & "', " & extencionStr & " publicado=" & chPublicado.Checked & ", visibleTodos=" & chVisibleTodos.Checked & " WHERE id=" & lbId.Text, bdComunServer)
            End If
            If lbRutaImagen.Text <> "" Then
                ' With id 42 and png this gives public_42.png, the same name cargarPublicacion
                ' uses to build the image address.
                Dim archivoNombre As String = "public_" & lbId.Text & "." & extencion
                publicarDocumentacion(rutaImg, 0, "publicaciones", archivoNombre)
            End If
            ' A url without an http or https prefix is taken as a local file from the PDF picker.
            ' It is uploaded as public_<id>_detalle, and the row's url is replaced with its web
            ' service address.
            If urlDoc <> "" AndAlso Not urlDoc.StartsWith("https://") AndAlso Not urlDoc.StartsWith("http://") Then
                Dim archivoNombre As String = "public_" & lbId.Text & "_detalle"
                publicarDocumentacion(urlDoc, 0, "publicaciones", archivoNombre)
                urlDoc = RWCONTROL.Item("webservice") & "/archivo/publicaciones/" & archivoNombre
                execSql("UPDATE publicaciones SET  url='" & textoSql(urlDoc) & "' WHERE id=" & lbId.Text, bdComunServer)
            End If
            ' Only a newly created record that is published sends a notification; later edits send
            ' none.
            If nuevo AndAlso chPublicado.Checked Then
                Dim destino As String = "{""tipo"":""aviso"",""destino"":""inicio""}"
                enviarNotificacionesPush(0, chVisibleTodos.Checked, txtCategoria.Text, txtconcepto.Text, destino)
            End If
            ' Closes the form only after a successful save; failed validation leaves it open.
            Dispose()
        End If
    End Sub
    Friend Sub cargarPublicacion(idPublicacion As Integer)
        Dim dr = consultar("SELECT * FROM publicaciones WHERE id=" & idPublicacion, bdComunServer).Rows(0)
        lbId.Text = dr("id")
        txtCategoria.Text = dr("categoria")
        txtconcepto.Text = dr("concepto")
        txtUrl.Text = dr("url")
        chPublicado.Checked = dr("publicado")
        chVisibleTodos.Checked = dr("visibleTodos")
        ' Notices saved before the extension was stored have it empty; their image is a png.
        Dim extencion As String = "" & dr("extencion")
        If extencion = "" Then extencion = "png"
        Dim rutaImagen = RWCONTROL.Item("webservice") & "/archivo/publicaciones/public_" & dr("id") & "." & extencion
        ' The image loads from the server address, while lbRutaImagen stays empty, so saving
        ' without picking a new image uploads nothing.
        pbImagen.ImageLocation = rutaImagen
    End Sub
    Private Sub btnBuscarImagen_Click(sender As Object, e As EventArgs) Handles btnBuscarImagen.Click
        With ofdBuscarImagen
            .Filter = "Imagen BMP (*.bmp)|*.bmp|Imagen JPG (*.jpg)|*.jpg|Imagen PNG (*.png)|*.png"
            .Title = "Seleccionar imagen para publicación"
            .ShowDialog()
            If .FileName <> "" Then
                lbRutaImagen.Text = ofdBuscarImagen.FileName
                If lbRutaImagen.Text <> "" Then
                    Dim anterior As Image = pbImagen.Image
                    Using img As Image = Image.FromFile(lbRutaImagen.Text)
                        ' Copying into a new Bitmap means the file is not kept locked once the
                        ' Using block disposes the loaded image.
                        pbImagen.Image = New Bitmap(img)
                    End Using
                    ' The previous image is disposed only after the picture box holds its
                    ' replacement.
                    If anterior IsNot Nothing Then anterior.Dispose()
                End If
            End If
        End With
    End Sub

    Private Sub frmEditarPublicacion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If pbImagen.Image IsNot Nothing Then pbImagen.Image.Dispose()
        Dispose()
    End Sub

    Private Sub btnBuscarPdf_Click(sender As Object, e As EventArgs) Handles btnBuscarPdf.Click
        With ofdPdf
            .Filter = "Documentos PDF (*.pdf)|*.pdf"
            .Title = "Anexar documento"
            .ShowDialog()
            If .FileName <> "" Then
                txtUrl.Text = ofdPdf.FileName
            End If
        End With
    End Sub

    Private Sub frmEditarPublicacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
