Public Class frmListaUsuarios
    Dim filtrado As DataTable

    Private Sub frmListaUsuarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnAñadir.Visible = lbDestino.Text = "principal"
        btnModificar.Visible = btnAñadir.Visible
        cargarListado()
    End Sub

    ''' <summary>
    ''' Usuarios de la licencia activa.
    ''' </summary>
    Sub cargarListado()
        filtrado = consultar("SELECT id, nombre, email, estado FROM usuarios WHERE idlicencia=@p0 AND papelera=False AND nombre LIKE @p1 ORDER BY nombre", bdComunServer, IDLICENCIA, "%" & txtbusca.Text & "%")
        llenarListado(lvListado, filtrado, "nombre", "email", "estado")
    End Sub

    ''' <summary>
    ''' "principal" (la ventana principal) modifica el usuario elegido; "editarObrero" lo elige.
    ''' </summary>
    Private Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        Select Case lbDestino.Text
            Case "principal"
                With frmEditarUsuario
                    .permisoUsuarios = traducirPermiso(RWUSUARIOACTIVO("permisoGeneral"), 0).Split(",")
                    .lbId.Text = id
                    .cargarModulos(False)
                    .cargar()
                    .ShowDialog()
                End With
                cargarListado()
                Exit Sub
            Case "editarObrero"
                frmEditarObrero.lbIdUsuario.Text = id
                frmEditarObrero.lbPermisosUsuario.Text = filtrado.Select("id=" & id)(0)("nombre")
        End Select
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Usuario nuevo, preparado como lo prepara frmlogin para el primero, salvo lo que es solo de
    ''' ese: el usuario provisional y la fila de permisos marcada y fija.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarUsuario
            .permisoUsuarios = traducirPermiso(RWUSUARIOACTIVO("permisoGeneral"), 0).Split(",")
            .cargarModulos(True)
            .tcPermisos.Visible = True
            .txtLicencia.Text = IDLICENCIA
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        enviarDatos()
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        cargarListado()
    End Sub

    Private Sub frmListaUsuarios_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
