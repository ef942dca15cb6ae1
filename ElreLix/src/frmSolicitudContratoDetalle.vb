Public Class frmSolicitudContratoDetalle

    ''' <summary>
    ''' Company id taken from the row and passed with every file to abrirDocumento; it stays 0 when
    ''' the row is Nothing.
    ''' </summary>
    Private ReadOnly idempresa As Integer
    ''' <summary>
    ''' Starts empty so that, when no row is given, the open-all loop and the list lookup have
    ''' nothing to act on.
    ''' </summary>
    Private ReadOnly ficheros() As String = {}

    Public Sub New(ByVal s As DataRow)
        InitializeComponent()
        modAsesoriaUI.estiloAsesoria(Me)

        ' With no row the form still opens, with an empty title, list and text.
        If s Is Nothing Then Exit Sub

        ' The worker's name is added only when it is not blank, giving for example "type - worker"
        ' or just "type".
        cabecera.Titulo = modSolicitudesContrato.TextoTipo(modSolicitudesContrato.TipoDe(s)) _
            & If(s("trabajador").ToString.Trim = "", "", " - " & s("trabajador").ToString.Trim)
        cabecera.Subtitulo = s("empresa").ToString & " - " & CDate(s("fechaSolicitud")).ToString("dd/MM/yyyy HH:mm")

        idempresa = CInt(s("idempresa"))
        ficheros = modSolicitudesContrato.todosLosDocumentos(s)
        ' Items are added in file order, so list index i always matches ficheros(i), which abrir
        ' relies on.
        For Each f As String In ficheros
            lista.Items.Add(modSolicitudesContrato.nombreVisible(f))
        Next

        Dim texto As String = "Estado: " & modSolicitudesContrato.TextoEstado(CInt(s("estado"))) & vbCrLf & vbCrLf _
            & modSolicitudesContrato.resumenContrato(s)
        ' The adviser's reply section appears only when the reply is not blank.
        If s("respuesta").ToString.Trim <> "" Then
            texto &= vbCrLf & "Respuesta de la asesoría:" & vbCrLf & s("respuesta").ToString.Trim
        End If
        txtCondiciones.Text = texto
    End Sub

    Private Sub frmSolicitudContratoDetalle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtCondiciones.SelectionStart = 0
        ' Preselecting the first file lets the Abrir button work at once.
        If lista.Items.Count > 0 Then lista.SelectedIndex = 0
    End Sub

    Private Sub abrir() Handles lista.DoubleClick, btnAbrir.Click
        If lista.SelectedIndex >= 0 Then modSolicitudesContrato.abrirDocumento(idempresa, ficheros(lista.SelectedIndex))
    End Sub

    Private Sub btnAbrirTodos_Click(sender As Object, e As EventArgs) Handles btnAbrirTodos.Click
        For Each f As String In ficheros
            modSolicitudesContrato.abrirDocumento(idempresa, f)
        Next
    End Sub

    Private Sub btnCopiar_Click(sender As Object, e As EventArgs) Handles btnCopiar.Click
        ' Copying is skipped when the text is empty, because Clipboard.SetText rejects an empty
        ' string.
        If txtCondiciones.Text <> "" Then Clipboard.SetText(txtCondiciones.Text)
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
