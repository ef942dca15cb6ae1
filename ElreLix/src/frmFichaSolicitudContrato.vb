Imports System.ComponentModel
Imports System.Windows.Forms

Public Class frmFichaSolicitudContrato
    ''' <summary>Id de la solicitud que muestra esta ventana.</summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend Property IdSolicitud As Integer
    ''' <summary>Id de la empresa, para tener su carpeta local.</summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend Property IdEmpresa As Integer
    ''' <summary>Marca que el tramitador ha pulsado "Ir a la empresa y tramitar".</summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend Property TramitarEnPrograma As Boolean = False
    ''' <summary>
    ''' Parallel to lstDocumentos items: entry n is the file shown in row n. Stays empty until
    ''' mostrar runs, so opening all does nothing then.
    ''' </summary>
    Dim ficheros() As String = {}
    ' Botón para adjuntar un documento respuesta, creado aquí para no tener que editarlo a mano
    ' en el diseñador.
    Private WithEvents btnAdjuntar As Button

    ''' <summary>Constructor para creacion manual.</summary>
    Public Sub New(id As Integer)
        InitializeComponent()
        estiloAsesoria(Me)
        Me.IdSolicitud = id
        ' Recuerda el último correo de laboral usado, para no tener que volver a escribirlo.
        txtCorreoLaboral.Text = CorreoLaboral
        crearBotonAdjuntar()
    End Sub

    ' Crea el botón que adjunta un documento respuesta y lo añade a la barra de acciones.
    Private Sub crearBotonAdjuntar()
        ' Margin and font come from btnRealizada so the new button matches the designer buttons.
        btnAdjuntar = New Button With {
            .Name = "btnAdjuntar",
            .Text = "Adjuntar documento para el cliente",
            .Size = New Size(250, 30),
            .Margin = btnRealizada.Margin,
            .Font = New Font(btnRealizada.Font, FontStyle.Bold),
            .FlatStyle = FlatStyle.Flat,
            .BackColor = Color.FromArgb(38, 58, 85),
            .ForeColor = Color.White,
            .Cursor = Cursors.Hand,
            .UseVisualStyleBackColor = False
        }
        btnAdjuntar.FlatAppearance.BorderColor = Color.FromArgb(38, 58, 85)
        btnAdjuntar.FlatAppearance.MouseOverBackColor = Color.FromArgb(58, 84, 120)
        ' barraAcciones flows right to left, so this button, added last, appears leftmost.
        barraAcciones.Controls.Add(btnAdjuntar)
    End Sub

    Private Sub frmFichaSolicitudContrato_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Deja sitio para leer las condiciones y para escribir sin hacer scroll.
        splitDatos.SplitterDistance = CInt(splitDatos.Width * 0.58)
        mostrar()
    End Sub

    ''' <summary>Rellena la ficha con los datos de la solicitud y adapta la barra de
    ''' acciones a su tipo y a su estado.</summary>
    Private Sub mostrar()
        Dim r As DataRow = leer(IdSolicitud)
        If r Is Nothing Then
            MsgBox("La solicitud ya no existe.", vbExclamation, "Aviso")
            Close()
            Exit Sub
        End If
        IdEmpresa = CInt(r("idempresa"))
        Dim nombre As String = r("trabajador").ToString.Trim
        ' The name part is left out when the worker name is blank, for example "Alta" rather than
        ' "Alta - ".
        cabecera.Titulo = TextoTipo(TipoDe(r)) & If(nombre = "", "", " - " & nombre)
        cabecera.Subtitulo = r("empresa").ToString & " · recibida el " &
                             CDate(r("fechaSolicitud")).ToString("dd/MM/yyyy HH:mm") &
                             " · " & TextoEstado(CInt(r("estado")))
        Me.Text = "ElreLix · " & cabecera.Titulo
        ficheros = todosLosDocumentos(r)
        ' Las solicitudes de tipo "Documento" no se llevan a tramitar en el programa.
        btnTramitar.Visible = TipoDe(r) <> "Documento"
        ' Documentos del cliente.
        lstDocumentos.Items.Clear()
        For Each f As String In ficheros
            lstDocumentos.Items.Add(nombreVisible(f))
        Next
        If lstDocumentos.Items.Count > 0 Then lstDocumentos.SelectedIndex = 0
        Dim envio As String = ""
        ' The sent line is shown only when both the recipient and the send date are stored.
        If r("enviadaA").ToString.Trim <> "" AndAlso Not IsDBNull(r("fechaEnvio")) Then
            envio = vbCrLf & "Enviada a laboral (" & r("enviadaA").ToString & ") el " &
                    CDate(r("fechaEnvio")).ToString("dd/MM/yyyy HH:mm")
        End If
        txtCondiciones.Text = "Enviada por " & r("usuarioSolicitud").ToString & " el " &
                           CDate(r("fechaSolicitud")).ToString("dd/MM/yyyy HH:mm") & envio &
                           vbCrLf & vbCrLf & resumenContrato(r)
        ' Keeps the conditions scrolled to the top.
        txtCondiciones.SelectionStart = 0
        txtRespuesta.Text = r("respuesta").ToString
    End Sub

    Private Sub abrirSeleccionado() Handles lstDocumentos.DoubleClick, btnAbrirDocumento.Click
        If lstDocumentos.SelectedIndex >= 0 Then
            ' The selected index is used directly on ficheros, so the list must keep being filled
            ' from ficheros in the same order and with nothing else added.
            abrirDocumento(IdEmpresa, ficheros(lstDocumentos.SelectedIndex))
        End If
    End Sub

    Private Sub btnAbrirTodos_Click(sender As Object, e As EventArgs) Handles btnAbrirTodos.Click
        For Each f As String In ficheros
            abrirDocumento(IdEmpresa, f)
        Next
    End Sub

    Private Sub btnAdjuntar_Click(sender As Object, e As EventArgs) Handles btnAdjuntar.Click
        Dim fich As String
        Using dlg As New OpenFileDialog
            dlg.Title = "Documento para el cliente"
            dlg.Filter = "Documentos PDF (*.pdf)|*.pdf|Todos los archivos (*.*)|*.*"
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            fich = dlg.FileName
        End Using
        Me.Cursor = Cursors.WaitCursor
        Dim err As String
        Try
            err = adjuntarDocumentoRespuesta(IdSolicitud, fich)
        Catch ex As Exception
            ' An exception is shown the same way as a returned error text; an empty text means
            ' success.
            err = ex.Message
        Finally
            Me.Cursor = Cursors.Default
        End Try
        If err <> "" Then
            MsgBox(err, vbExclamation, "Adjuntar documento")
            Exit Sub
        End If
        ' Se ofrece marcar la solicitud como realizada, para que el cliente reciba el aviso
        ' y el documento a la vez.
        If MsgBox("Documento adjuntado. El cliente podrá descargarlo desde la app." & vbCrLf & vbCrLf &
                  "¿Marcar la solicitud como realizada y avisar ahora al cliente?",
                  vbQuestion + vbYesNo, "Adjuntar documento") = vbYes Then
            Dim txt As String = txtRespuesta.Text.Trim
            ' A reply is always sent to the client, with a default text when none is written.
            If txt = "" Then txt = "Le enviamos el documento solicitado."
            cambiarEstado(IdSolicitud, 2, txt)
            Close()
        Else
            ' Reloads the request so the window shows its stored state after the attachment.
            mostrar()
        End If
    End Sub

    Private Sub btnCopiarCondiciones_Click(sender As Object, e As EventArgs) Handles btnCopiarCondiciones.Click
        If txtCondiciones.Text <> "" Then Clipboard.SetText(txtCondiciones.Text)
    End Sub

    Private Sub btnEnviarCorreo_Click(sender As Object, e As EventArgs) Handles btnEnviarCorreo.Click
        Dim dest As String = txtCorreoLaboral.Text.Trim
        ' Only checks for a non-empty value containing "@"; several addresses separated by ";"
        ' pass as one string.
        If dest = "" OrElse Not dest.Contains("@") Then
            MsgBox("Escriba el correo de la persona que lleva laboral (varios separados por ;).",
                     vbInformation, "Enviar por correo")
            txtCorreoLaboral.Focus()
            Exit Sub
        End If
        If MsgBox("¿Enviar esta solicitud a " & dest & "?", vbQuestion + vbYesNo,
                 "Enviar por correo") <> vbYes Then Exit Sub
        ' Así no tiene que volver a escribirlo la próxima vez.
        CorreoLaboral = dest
        Dim txt As String = txtRespuesta.Text.Trim
        If txt = "" Then txt = "Hemos recibido la solicitud y la estamos tramitando."
        Me.Cursor = Cursors.WaitCursor
        Dim enviado As Boolean
        Try
            enviado = enviarPorCorreo(IdSolicitud, dest, txt)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        ' When enviarPorCorreo returns False, the window stays open so the user can retry.
        If enviado Then
            MsgBox("Solicitud enviada a " & dest & ". Ha pasado a ""En curso"" y el cliente lo verá en sus avisos.",
                     vbInformation, "Enviar por correo")
            Close()
        End If
    End Sub

    Private Sub btnEnCurso_Click(sender As Object, e As EventArgs) Handles btnEnCurso.Click
        cambiar(1)
    End Sub

    Private Sub btnRealizada_Click(sender As Object, e As EventArgs) Handles btnRealizada.Click
        cambiar(2)
    End Sub

    Private Sub btnRechazar_Click(sender As Object, e As EventArgs) Handles btnRechazar.Click
        cambiar(3)
    End Sub

    ' Cambia el estado y, si se ha escrito una respuesta, se la deja al cliente en el aviso.
    Private Sub cambiar(estado As Integer)
        ' States are 1 in progress, 2 done, 3 rejected. A rejection needs a reason, because the
        ' reply text is what the client sees.
        If estado = 3 AndAlso txtRespuesta.Text.Trim = "" Then
            MsgBox("Escriba en la respuesta el motivo del rechazo para el cliente.",
                     vbInformation, "Solicitud de contrato")
            txtRespuesta.Focus()
            Exit Sub
        End If
        cambiarEstado(IdSolicitud, estado, txtRespuesta.Text.Trim)
        Close()
    End Sub

    Private Sub btnTramitar_Click(sender As Object, e As EventArgs) Handles btnTramitar.Click
        ' El formulario que abre esta ficha es el que se ocupa de llevar al programa.
        TramitarEnPrograma = True
        Close()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

End Class
