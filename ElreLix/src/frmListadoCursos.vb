''' <summary>
''' Lists courses from acd_cursos filtered by name, modality and activity. It either returns the
''' chosen course to the group form or opens it in the course editor. cargarListado appends only the
''' conditions that are active but always passes all three parameters. The filter handlers reload
''' only when the changed control has focus, so filling the combos from code does not trigger
''' queries.
''' </summary>
Public Class frmListadoCursos
    Dim filtrado As DataTable

    Friend Sub cargarActividades()
        cargarComboActividades(txtActividad, True)
    End Sub

    Friend Sub cargarListado()
        Dim sql As String = "SELECT id, nombre, modalidad, horasTeoria, horasPractica, aforo, idactividad FROM acd_cursos WHERE nombre LIKE @p0"
        ' "Todas" or an empty text means any modality; @p1 is still passed but the SQL does not
        ' use it.
        If txtModalidad.Text <> "Todas" And txtModalidad.Text <> "" Then sql &= " AND modalidad=@p1"
        ' Appending "" turns a Nothing SelectedValue into text, so Val gives 0, and 0 means no
        ' activity filter.
        If Val(txtActividad.SelectedValue & "") <> 0 Then sql &= " AND idactividad=@p2"
        filtrado = consultar(sql & " ORDER BY nombre", bdEmpresaServer, "%" & txtBuscar.Text & "%", txtModalidad.Text, Val(txtActividad.SelectedValue & ""))
        llenarListado(lvListado, filtrado, "nombre", "modalidad", "horasTeoria", "horasPractica", "aforo")
    End Sub

    ''' <summary>
    ''' Desde un grupo, el curso elegido pasa al grupo; si no, se abre para editarlo.
    ''' </summary>
    Private Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        ' From a group, only the course id is handed back and the list closes.
        If lbDestino.Text = "editarGrupo" Then
            frmAcademiaEditarGrupo.lbIdCurso.Text = id
            Me.Dispose()
            Exit Sub
        End If
        With frmEditarCurso
            .lbid.Text = id
            ' The editor's activity combo is preset with the course's own idactividad from
            ' filtrado.
            .cargarActividades(filtrado.Select("id=" & id)(0)("idactividad"))
            .cargarDatos()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        ' A new course preselects the activity currently filtered, or 0 when none is.
        frmEditarCurso.cargarActividades(Val(txtActividad.SelectedValue & ""))
        frmEditarCurso.ShowDialog()
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        enviarDatos()
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles txtModalidad.SelectedIndexChanged, txtActividad.SelectedIndexChanged, txtBuscar.TextChanged
        ' Checking Focused limits reloads to changes made by the user.
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListadoCursos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
