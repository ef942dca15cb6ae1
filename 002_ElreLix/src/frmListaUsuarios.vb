Public Class frmListaUsuarios
    Dim filtrado As DataTable

    Private Sub frmListaUsuarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
    End Sub

    ''' <summary>
    ''' Usuarios de la licencia activa.
    ''' </summary>
    Sub cargarListado()
        filtrado = consultar("SELECT id, nombre, email, estado FROM usuarios WHERE idlicencia=@p0 AND papelera=False AND nombre LIKE @p1 ORDER BY nombre", bdComunServer, IDLICENCIA, "%" & txtbusca.Text & "%")
        llenarListado(lvListado, filtrado, "nombre", "email", "estado")
    End Sub

    Private Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        If lbDestino.Text = "editarObrero" Then
            frmEditarObrero.lbIdUsuario.Text = id
            frmEditarObrero.lbPermisosUsuario.Text = filtrado.Select("id=" & id)(0)("nombre")
        End If
        Me.Dispose()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        cargarListado()
    End Sub

    Private Sub frmListaUsuarios_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
