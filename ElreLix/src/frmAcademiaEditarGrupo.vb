''' <summary>
''' A Windows form that edits one course group: its course, activity, start and end dates, and the
''' list of enrolled students. The group is identified by the id held in lbid; it is blank for a new
''' group. cargarDatos fills the form from the database. Added students are appended to lvAlumnos,
''' and removals only blank a row's name column. guardarGrupo writes everything back when the form
''' closes, and before printing or opening a student. It inserts or updates the group first, then
''' inserts, updates or deletes each student row. The lock checkbox, when ticked, disables editing
''' and skips these saves.
''' </summary>
Public Class frmAcademiaEditarGrupo
    ''' <summary>
    ''' Binds the activity list to its id and display columns. An idActividad of 0 equals Nothing
    ''' for an Integer, so 0 leaves the default selection from binding.
    ''' </summary>
    Friend Sub cargarActividades(idActividad As Integer)
        Dim dt As DataTable
        dt = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        If (idActividad <> Nothing) Then
            txtActividad.SelectedValue = idActividad
        End If
    End Sub

    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnCambiarEmpresa.Click
        ' The course list is told its destination is "editarGrupo". After the modal dialog closes,
        ' the course is reloaded from whatever id lbIdCurso then holds.
        With frmListadoCursos
            .cargarActividades()
            .txtModalidad.Text = "Todas"
            .cargarListado()
            .lbDestino.Text = "editarGrupo"
            .txtBuscar.Select()
            .ShowDialog()
        End With
        cargarCurso()
    End Sub

    ''' <summary>
    ''' Reads the first acd_cursos row for the id in lbIdCurso and shows its name, theory hours and
    ''' mode. It does nothing while lbIdCurso is blank, as on a new group before a course is chosen.
    ''' </summary>
    Private Sub cargarCurso()
        If lbIdCurso.Text <> "" Then
            Dim dr As DataRow
            dr = modConexionServer.consultar("SELECT * FROM acd_cursos WHERE id=" & lbIdCurso.Text & "", bdEmpresaServer).Rows(0)

            lbNombreCurso.Text = dr("nombre")
            lbHorasCurso.Text = dr("horasTeoria")
            lbModalidadCurso.Text = dr("modalidad")
        End If
    End Sub

    Private Sub txtFechaInicio_LostFocus(sender As Object, e As EventArgs) Handles txtFechaInicio.LostFocus
        ' Reformats the typed text on leaving the box, passing the current year to
        ' formatoCortoFecha.
        txtFechaInicio.Text = formatoCortoFecha(txtFechaInicio.Text, Date.Now.Year)
    End Sub

    Private Sub txtFechaFin_LostFocus(sender As Object, e As EventArgs) Handles txtFechaFin.LostFocus
        txtFechaFin.Text = formatoCortoFecha(txtFechaFin.Text, Date.Now.Year)
    End Sub

    Private Sub btnAñadirAlumno_Click(sender As Object, e As EventArgs) Handles btnAñadirAlumno.Click
        With frmListadoClientes
            .lbDestino.Text = "editarGrupo"
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Skips the student only when the same id is already listed with a non-blank name. For
    ''' example, if student 12 was marked removed (blank name) and is added again, a second row for
    ''' 12 is appended. On save, the earlier blank row deletes the link and the later row re-inserts
    ''' it, because rows are processed in index order.
    ''' </summary>
    Friend Sub añadirAlumno(idAlumno As Integer)
        For i = 0 To lvAlumnos.Items.Count - 1
            If CDbl(lvAlumnos.Items.Item(i).Text) = idAlumno AndAlso lvAlumnos.Items.Item(i).SubItems(1).Text <> "" Then
                Exit Sub
            End If
        Next

        Dim dr As DataRow
        dr = modConexionServer.consultar("SELECT * FROM ing_clientes WHERE id=" & idAlumno & "", bdEmpresaServer).Rows(0)

        With lvAlumnos
            Dim i As Integer = .Items.Count
            ' Columns are id, full name, absence count and raw absence text. A new student starts
            ' with both absence columns empty, so it saves with NULL absences.
            .Items.Add(dr("id"))
            .Items.Item(i).SubItems.Add(dr("nombre") & " " & dr("apellido1") & " " & dr("apellido2"))

            .Items.Item(i).SubItems.Add("")
            .Items.Item(i).SubItems.Add("")
        End With
    End Sub

    Private Sub frmAcademiaEditarGrupo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing saves the group unless the form is locked, then disposes the form.
        If chBloqueo.Checked = False Then
            guardarGrupo()
        End If

        Me.Dispose()
    End Sub

    Private Sub guardarGrupo()
        ' Nothing is saved without at least one student row and a chosen course, so a new group
        ' with no students never gets an id.
        If lvAlumnos.Items.Count = 0 Or lbIdCurso.Text = "" Then
            Exit Sub
        End If

        frmProgreso.Show()

        ' c is the last row index, and the progress bar maximum uses the same index. For example,
        ' 5 students give a range of 0 to 4 and progreso(0) through progreso(4).
        Dim c As Integer = lvAlumnos.Items.Count - 1

        frmProgreso.pbProceso.Maximum = c

        ' Empty date boxes are sent as the unquoted SQL NULL; otherwise the converted date is
        ' wrapped in quotes.
        Dim fechaInicio As String = "NULL"
        If txtFechaInicio.Text <> "" Then
            fechaInicio = "'" & formatoFechaDb(txtFechaInicio.Text) & "'"
        End If

        Dim fechaFin As String = "NULL"
        If txtFechaFin.Text <> "" Then
            fechaFin = "'" & formatoFechaDb(txtFechaFin.Text) & "'"
        End If
        ' With no id yet, the group is inserted and LAST_INSERT_ID stores the new id in lbid. The
        ' student queries below need that id. Later saves take the UPDATE branch.
        If lbid.Text = "" Then
            lbid.Text = modConexionServer.consultar("INSERT INTO acd_grupos (idcurso, fechaInicio, fechaFin, idactividad, sincronizado) VALUES (" & lbIdCurso.Text & ", " & fechaInicio & ", " & fechaFin & ", " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() As Maxid", modConexionServer.bdEmpresaServer).Rows(0).Item("Maxid")
        Else
            modConexionServer.execSql("UPDATE acd_grupos SET idcurso=" & lbIdCurso.Text & ", fechaInicio=" & fechaInicio & ", fechaFin=" & fechaFin & ", idactividad=" & txtActividad.SelectedValue & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "'" & " WHERE id=" & lbid.Text & "", modConexionServer.bdEmpresaServer)
        End If

        For i = 0 To c
            Dim idAlumno As Integer = lvAlumnos.Items.Item(i).Text
            Dim nombreAlumno As String = lvAlumnos.Items.Item(i).SubItems(1).Text
            Dim ausencias As String = lvAlumnos.Items.Item(i).SubItems(3).Text

            ' Absence text is quoted when present, and an empty column is stored as NULL.
            If ausencias <> "" Then
                ausencias = "'" & ausencias & "'"
            Else
                ausencias = "NULL"
            End If

            ' A blank name means the row was marked by eliminarAlumno, so its link to the group is
            ' deleted. A row that was never saved simply matches nothing.
            If nombreAlumno = "" Then
                modConexionServer.execSql("DELETE FROM acd_gruposAlumnos WHERE idgrupo=" & lbid.Text & " AND idAlumno=" & idAlumno & "", modConexionServer.bdEmpresaServer)
            Else
                Dim dt As DataTable
                dt = modConexionServer.consultar("SELECT * FROM acd_gruposAlumnos WHERE idgrupo=" & lbid.Text & " AND idAlumno= " & idAlumno & "", modConexionServer.bdEmpresaServer)
                ' Inserts the link the first time and afterwards only updates its absences, so
                ' repeated saves do not duplicate students.
                If dt.Rows.Count = 0 Then
                    modConexionServer.execSql("INSERT INTO acd_gruposAlumnos (idgrupo, idAlumno, ausencias) VALUES (" & lbid.Text & ", " & idAlumno & ", " & ausencias & ")", modConexionServer.bdEmpresaServer)
                Else
                    modConexionServer.execSql("UPDATE acd_gruposAlumnos SET ausencias=" & ausencias & " WHERE id=" & dt.Rows(0).Item("id") & "", modConexionServer.bdEmpresaServer)
                End If
            End If

            frmProgreso.progreso(i)
        Next

        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Requires lbid to hold an existing group id, because it takes Rows(0) of the lookup. The
    ''' student list is cleared and rebuilt, so any unsaved additions or removals are discarded.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim dr As DataRow
        dr = modConexionServer.consultar("SELECT * FROM acd_grupos WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)

        txtActividad.SelectedValue = dr("idactividad")

        lbIdCurso.Text = dr("idcurso")

        cargarCurso()

        If Not IsDBNull(dr("fechaInicio")) Then
            txtFechaInicio.Text = dr("fechaInicio")
        End If
        If Not IsDBNull(dr("fechaFin")) Then
            txtFechaFin.Text = dr("fechaFin")
        End If

        Dim dtAlumnos As DataTable
        dtAlumnos = modConexionServer.consultar("SELECT ing_clientes.*, acd_gruposAlumnos.ausencias FROM acd_gruposAlumnos JOIN ing_clientes ON acd_gruposAlumnos.idAlumno=ing_clientes.id WHERE acd_gruposAlumnos.idgrupo=" & lbid.Text & "", bdEmpresaServer)

        lvAlumnos.Items.Clear()
        For i = 0 To dtAlumnos.Rows.Count - 1
            With lvAlumnos
                .Items.Add(dtAlumnos.Rows(i).Item("id"))
                .Items.Item(i).SubItems.Add(dtAlumnos.Rows(i).Item("nombre") & " " & dtAlumnos.Rows(i).Item("apellido1") & " " & dtAlumnos.Rows(i).Item("apellido2"))

                If Not IsDBNull(dtAlumnos.Rows(i).Item("ausencias")) Then
                    ' The absence count is the number of '#'-separated pieces. For example,
                    ' "a#b#c" shows 3, while the raw text is kept in the fourth column for saving.
                    Dim o() As String = dtAlumnos.Rows(i).Item("ausencias").ToString.Split("#")
                    .Items.Item(i).SubItems.Add(o.Length)
                    .Items.Item(i).SubItems.Add(dtAlumnos.Rows(i).Item("ausencias"))
                Else
                    .Items.Item(i).SubItems.Add("")
                    .Items.Item(i).SubItems.Add("")
                End If
            End With
        Next
    End Sub

    Private Sub btnEliminarAlumno_Click(sender As Object, e As EventArgs) Handles btnEliminarAlumno.Click
        eliminarAlumno()
    End Sub

    Private Sub lvAlumnos_KeyDown(sender As Object, e As KeyEventArgs) Handles lvAlumnos.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarAlumno()

        End Select
    End Sub

    ''' <summary>
    ''' Removal only blanks the name column; the row stays visible until the next save deletes it.
    ''' It is ignored while locked or with no selection.
    ''' </summary>
    Private Sub eliminarAlumno()
        If chBloqueo.Checked = True Then
            Exit Sub
        End If

        If lvAlumnos.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim i As Integer
        i = lvAlumnos.SelectedIndices.Item(0)

        If MsgBox("Seguro que desea elminar el alumno seleccionado", vbInformation + vbYesNo, "Aviso") = vbYes Then
            lvAlumnos.Items.Item(i).SubItems(1).Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Locking disables both group boxes and hides the add and remove buttons. Unlocking hides the
    ''' checkbox itself, so the form cannot be locked again from here.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                gb1.Enabled = False
                gb2.Enabled = False

                btnAñadirAlumno.Visible = False
                btnEliminarAlumno.Visible = False
                chBloqueo.Visible = True
            Case False
                gb1.Enabled = True
                gb2.Enabled = True

                btnAñadirAlumno.Visible = True
                btnEliminarAlumno.Visible = True
                chBloqueo.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Saves first so the printed data matches the database. It stops if the group still has no id.
    ''' The progress maximum is clamped at 0 so an empty list does not set a negative bar range.
    ''' </summary>
    Private Sub btnImprimirDiplomas_Click(sender As Object, e As EventArgs) Handles btnImprimirDiplomas.Click
        If chBloqueo.Checked = False Then
            guardarGrupo()
        End If

        If lbid.Text = "" Then
            Exit Sub
        End If


        Dim altura As Integer = lvAlumnos.Items.Count
        frmProgreso.pbProceso.Maximum = Math.Max(0, altura - 1)

        frmProgreso.Show()

        ' The string argument chooses the job inside DoWork, where imprimirDiplomas receives the
        ' worker, the group id and the student list.
        bwProcesos.RunWorkerAsync("imprimirDiplomas")
    End Sub

    Private Sub bwProcesos_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwProcesos.DoWork
        Select Case CStr(e.Argument)
            Case "imprimirDiplomas"
                imprimirDiplomas(bwProcesos, lbid.Text, lvAlumnos)
        End Select
    End Sub

    Private Sub bwProcesos_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwProcesos.ProgressChanged
        ' ProgressChanged runs on the UI thread, so the progress form is updated here rather than
        ' from DoWork.
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bwProcesos_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwProcesos.RunWorkerCompleted
        ' Closes the progress form when the job ends, whether or not it succeeded.
        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Saves first and requires a stored group id, then opens the attendance sheet for today with
    ''' its sessions and teachers loaded.
    ''' </summary>
    Private Sub btnControlAsistencia_Click(sender As Object, e As EventArgs) Handles btnControlAsistencia.Click
        If chBloqueo.Checked = False Then
            guardarGrupo()
        End If

        If lbid.Text = "" Then
            Exit Sub
        End If

        With frmImprimirControlAsistencia
            .lbidGrupo.Text = lbid.Text
            .txtFecha.Text = Date.Now.ToShortDateString

            .cargarJornadas()
            .cargarDocentes()
            .ShowDialog()
        End With
    End Sub

    Private Sub lvAlumnos_DoubleClick(sender As Object, e As EventArgs) Handles lvAlumnos.DoubleClick
        If chBloqueo.Checked = False Then
            guardarGrupo()
        End If

        ' The selected row index is passed in lbFila, so the student form addresses the student by
        ' position in lvAlumnos.
        Dim i As Integer = lvAlumnos.SelectedIndices.Item(0)

        With frmEditarGrupoAlumno
            .lbidGrupo.Text = lbid.Text
            .lbFila.Text = i

            .cargarJornadas()
            .cargarDatos()
            .ShowDialog()
        End With
    End Sub

    Private Sub frmAcademiaEditarGrupo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub lvAlumnos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvAlumnos.SelectedIndexChanged

    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        ' Deletion is soft: it sets papelera and refreshes sincronizado, then disposes the form.
        ' Disposing here does not raise FormClosing, so no save follows.
        If MsgBox("¿Seguro que deseas eliminar el grupo selecionado", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
            modConexionServer.execSql("UPDATE acd_grupos SET papelera=True, sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
            Me.Dispose()
        End If
    End Sub
End Class
