''' <summary>
''' Lists the groups whose start date falls in the chosen range of the fiscal year, filtered by
''' course name, modality and activity. Adding or modifying opens the group editor as a modal dialog
''' and reloads the list once it closes. Filter handlers reload only when the sender has focus, so
''' values set in code do not trigger a query.
''' </summary>
Public Class frmAcademiaListadoGrupos
    ''' <summary>
    ''' Last query result; modificar reads the selected row's activity from it.
    ''' </summary>
    Dim filtrado As DataTable

    Friend Sub cargarActividades()
        cargarComboActividades(txtActividad, True)
    End Sub

    ''' <summary>
    ''' Grupos que empiezan dentro de las fechas elegidas del ejercicio.
    ''' </summary>
    Friend Sub cargarListado()
        ' The LEFT JOIN with COUNT(a.id) gives 0 students for groups with no enrolments.
        Dim sql As String = "SELECT g.id, g.fechaInicio, g.fechaFin, c.nombre curso, c.modalidad, COUNT(a.id) alumnos, g.idactividad FROM acd_grupos g JOIN acd_cursos c ON g.idcurso=c.id LEFT JOIN acd_gruposAlumnos a ON a.idgrupo=g.id " &
            "WHERE g.papelera=0 AND g.fechaInicio BETWEEN @p0 AND @p1 AND c.nombre LIKE @p2"
        ' "Todas" or an empty modality adds no modality filter.
        If txtModalidad.Text <> "Todas" And txtModalidad.Text <> "" Then sql &= " AND c.modalidad=@p3"
        ' An empty activity gives Val 0, which means all activities.
        If Val(txtActividad.SelectedValue & "") <> 0 Then sql &= " AND g.idactividad=@p4"
        ' Each date is the day/month text plus "/" and the year. @p3 and @p4 are always passed but
        ' used only if their condition was added.
        filtrado = consultar(sql & " GROUP BY g.id ORDER BY g.fechaInicio", bdEmpresaServer, CDate(txtDesdeFecha.Text & "/" & udEjercicio.Value), CDate(txtHastaFecha.Text & "/" & udEjercicio.Value),
                             "%" & txtBuscar.Text & "%", txtModalidad.Text, Val(txtActividad.SelectedValue & ""))
        llenarListado(lvListado, filtrado, "fechaInicio", "fechaFin", "curso", "modalidad", "alumnos")
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmAcademiaEditarGrupo
            .lbid.Text = id
            ' The selected id must be a row of filtrado, or (0) throws.
            .cargarActividades(filtrado.Select("id=" & id)(0)("idactividad"))
            .cargarDatos()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        frmAcademiaEditarGrupo.cargarActividades(Val(txtActividad.SelectedValue & ""))
        frmAcademiaEditarGrupo.ShowDialog()
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged, udEjercicio.ValueChanged
        If CType(sender, Control).Focused Then
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, udEjercicio.Value)
            cargarListado()
        End If
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles txtModalidad.SelectedIndexChanged, txtActividad.SelectedIndexChanged, txtBuscar.TextChanged
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmAcademiaListadoGrupos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
