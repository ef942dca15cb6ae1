Public Class frmListadoEmpresas
    Dim filtrado As DataTable

    Private Sub frmListadoEmpresas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
    End Sub

    ''' <summary>
    ''' Empresas de la licencia; txtEstado elige activas, inactivas o todas.
    ''' </summary>
    Sub cargarListado()
        Dim sql As String = "SELECT id, cif, TRIM(CONCAT(nombre,' ',apellido1,' ',apellido2)) nombre, nombrecomercial, poblacion FROM empresas WHERE idlicencia=@p0 AND papelera=False AND CONCAT(cif,' ',nombre,' ',apellido1,' ',apellido2,' ',IFNULL(nombrecomercial,'')) LIKE @p1"
        If txtEstado.Text = "Activas" Then sql &= " AND inactiva=False"
        If txtEstado.Text = "Inactivas" Then sql &= " AND inactiva=True"
        filtrado = consultar(sql & " ORDER BY nombre", bdComunServer, IDLICENCIA, "%" & txtbusca.Text & "%")
        llenarListado(lvListado, filtrado, "nombre", "cif", "nombrecomercial", "poblacion")
    End Sub

    ''' <summary>
    ''' "permisos" añade la empresa al usuario lbIdUsuario con los permisos que ya tiene el usuario
    ''' (los del usuario activo si aún no está guardado).
    ''' </summary>
    Private Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        If lbdestino.Text = "permisos" Then
            Dim idUsuario As Object = If(Val(lbIdUsuario.Text) <> 0, Val(lbIdUsuario.Text), RWUSUARIOACTIVO("id"))
            Dim permisos As DataTable = consultar("SELECT e.id idempresa, CONCAT(e.nombre,' ',e.apellido1,' ',e.apellido2) nombreEmpresa, e.cif, u.* FROM empresas e, usuarios u WHERE e.id=@p0 AND u.id=@p1", bdComunServer, id, idUsuario)
            If permisos.Rows.Count > 0 Then frmEditarUsuario.añadirEmpresa(permisos.Rows(0))
        End If
        ' "principal" (la ventana principal) hace activa la empresa elegida; la ventana la carga al cerrarse esta.
        If lbdestino.Text = "principal" Then modConexionApp.execSql("UPDATE control SET idempresa=?", CInt(id))
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Empresa nueva, preparada como la prepara btnEmpresas; guardada, se crea su base de datos
    ''' como al cambiar a ella (cargarEmpresa).
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        Dim editor As frmEditarEmpresa = frmEditarEmpresa
        With editor
            .cargarVias()
            .cargarPaises()
            .lbid.Text = ""
            .Text = "Nueva Empresa"
            .ShowDialog()
        End With
        If editor.lbid.Text <> "" Then
            Dim version As Double = 1
            Double.TryParse(RWCONTROL("version").ToString.Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, version)
            actualizaBaseEmpresaServer(USUARIOSERVIDOR & "_god_emp" & editor.lbid.Text, version, consultar("SELECT * FROM empresas WHERE id=@p0", bdComunServer, CInt(editor.lbid.Text)).Rows(0), False)
        End If
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles txtbusca.TextChanged, txtEstado.SelectedIndexChanged
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListadoEmpresas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
