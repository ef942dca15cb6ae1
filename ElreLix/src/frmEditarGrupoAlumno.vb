''' <summary>
''' Edits the absences of one student row in the group form's student list, chosen by the row index
''' kept in lbFila. cargarDatos unpacks the absence string in column 3 of that row into lvAusencia.
''' The edit panel adds a new entry or changes an existing one, and lbFilaAusencia holds the row
''' being changed, or stays empty for a new entry. actualizarAusencias packs the list back into that
''' row and writes the count to column 2. It runs before moving to another student and when the form
''' closes. cargarJornadas fills the shift choices from the group's course.
''' </summary>
Public Class frmEditarGrupoAlumno

    Friend Sub cargarJornadas()
        Dim dtCursos As DataTable
        ' Reads the course linked to the group whose id is in lbidGrupo; Val turns non-numeric
        ' text into 0.
        dtCursos = consultar("SELECT acd_cursos.* FROM acd_grupos JOIN acd_cursos ON acd_grupos.idcurso=acd_cursos.id WHERE acd_grupos.id=" & Val(lbidGrupo.Text) & "", bdEmpresaServer)
        If dtCursos.Rows.Count > 0 Then
            ' Only non-empty shifts are offered, each with its label in front, so the combo gets
            ' between zero and three items.
            If dtCursos.Rows(0).Item("jornadaManana") <> "" Then
                txtJornadaAusencia.Items.Add("Mañana:  " & dtCursos.Rows(0).Item("jornadaManana"))
            End If
            If dtCursos.Rows(0).Item("jornadaTarde") <> "" Then
                txtJornadaAusencia.Items.Add("Tarde:  " & dtCursos.Rows(0).Item("jornadaTarde"))
            End If
            If dtCursos.Rows(0).Item("jornadaNoche") <> "" Then
                txtJornadaAusencia.Items.Add("Noche:  " & dtCursos.Rows(0).Item("jornadaNoche"))
            End If
        End If
    End Sub


    Friend Sub cargarDatos()
        ' lbFila holds the index of the student row in the group form's lvAlumnos.
        Dim fila As Integer = lbFila.Text
        ' Resets the list and closes the panel so no edit state carries over from the previous
        ' student.
        lvAusencia.Items.Clear()
        lvAusencia.Enabled = True
        pnEditarAusencia.Visible = False
        lbFilaAusencia.Text = ""
        With frmAcademiaEditarGrupo.lvAlumnos
            lbAlumno.Text = .Items(fila).SubItems(1).Text

            Dim ausencia As String = .Items(fila).SubItems(3).Text
            If ausencia <> "" Then
                ' Entries are separated by "#" and date and shift by "@"; for example
                ' "d1@s1#d2@s2" gives two rows, each with its index as text and date and shift as
                ' subitems 1 and 2.
                Dim listaAusencia() As String = ausencia.Split("#")
                For i = 0 To listaAusencia.Length - 1
                    Dim detalle() As String = listaAusencia(i).Split("@")
                    lvAusencia.Items.Add(i)
                    lvAusencia.Items(i).SubItems.Add(detalle(0))
                    lvAusencia.Items(i).SubItems.Add(detalle(1))
                Next
            End If
        End With
    End Sub

    Private Sub btnAñadirAusencia_Click(sender As Object, e As EventArgs) Handles btnAñadirAusencia.Click
        ' A new entry leaves lbFilaAusencia empty, so guardarAusencia appends. The date defaults
        ' to today only when the box is blank, and the first shift is preselected.
        pnEditarAusencia.Top = 0
        pnEditarAusencia.Visible = True
        lvAusencia.Enabled = False
        If txtFechaAusencia.Text = "" Then
            txtFechaAusencia.Text = Date.Now.ToShortDateString
        End If
        If txtJornadaAusencia.Items.Count > 0 Then
            txtJornadaAusencia.SelectedIndex = 0
        End If
        txtFechaAusencia.Focus()
    End Sub

    Private Sub txtFechaAusencia_LostFocus(sender As Object, e As EventArgs) Handles txtFechaAusencia.LostFocus
        ' Reformats the typed date with formatoCortoFecha, passing the current year.
        txtFechaAusencia.Text = formatoCortoFecha(txtFechaAusencia.Text, Date.Now.Year)
    End Sub

    Private Sub btnModificarAusencia_Click(sender As Object, e As EventArgs) Handles btnModificarAusencia.Click
        modificarAusencia()
    End Sub

    Public Sub modificarAusencia()
        If lvAusencia.SelectedItems.Count = 0 Then Exit Sub
        ' Only the first selected row is edited. Storing its index in lbFilaAusencia makes
        ' guardarAusencia overwrite that row instead of appending.
        Dim fila As Integer = lvAusencia.SelectedIndices(0)
        txtFechaAusencia.Text = lvAusencia.Items(fila).SubItems(1).Text
        txtJornadaAusencia.Text = lvAusencia.Items(fila).SubItems(2).Text
        pnEditarAusencia.Top = 0
        pnEditarAusencia.Visible = True
        lvAusencia.Enabled = False
        lbFilaAusencia.Text = fila
        txtFechaAusencia.Focus()
    End Sub


    Private Sub btnEliminarAusencia_Click(sender As Object, e As EventArgs) Handles btnEliminarAusencia.Click
        eliminarAusencia()
    End Sub

    Private Sub eliminarAusencia()
        If lvAusencia.SelectedIndices.Count = 0 Then Exit Sub
        Dim fila As Integer = lvAusencia.SelectedIndices(0)
        ' Removes the row only from this list; the group form sees the change when
        ' actualizarAusencias runs.
        lvAusencia.Items.RemoveAt(fila)
        lvAusencia.Refresh()
    End Sub

    Private Sub btnCancelarMaterial_Click(sender As Object, e As EventArgs) Handles btnCancelarMaterial.Click
        ' Discards the panel's edits, and clearing lbFilaAusencia returns to new-entry mode.
        lvAusencia.Enabled = True
        pnEditarAusencia.Visible = False
        lbFilaAusencia.Text = ""
    End Sub

    Private Sub btnAceptarMaterial_Click(sender As Object, e As EventArgs) Handles btnAceptarMaterial.Click
        guardarAusencia()
    End Sub

    Private Sub guardarAusencia()

        If lbFilaAusencia.Text = "" Then
            ' The new row's index equals the current count; with 3 rows, item "3" is added at
            ' index 3.
            Dim fila As Integer = lvAusencia.Items.Count
            lvAusencia.Items.Add(fila)
            lvAusencia.Items(fila).SubItems.Add(txtFechaAusencia.Text)
            lvAusencia.Items(fila).SubItems.Add(txtJornadaAusencia.Text)
        Else
            Dim fila As Integer = lbFilaAusencia.Text
            lvAusencia.Items(fila).SubItems(1).Text = txtFechaAusencia.Text
            lvAusencia.Items(fila).SubItems(2).Text = txtJornadaAusencia.Text
        End If
        lvAusencia.Enabled = True
        pnEditarAusencia.Visible = False
        lbFilaAusencia.Text = ""
        ' Any saved change unchecks chBloqueo on the group form.
        frmAcademiaEditarGrupo.chBloqueo.Checked = False
    End Sub


    Private Sub btnSiguiente_Click(sender As Object, e As EventArgs) Handles btnSiguiente.Click
        ' Stops at the last student: with 5 rows and lbFila at 4, fila is 5, which equals the
        ' count. Absences are saved before lbFila changes because actualizarAusencias writes to
        ' the row lbFila points to.
        Dim fila As Integer = lbFila.Text + 1
        If frmAcademiaEditarGrupo.lvAlumnos.Items.Count = fila Then Exit Sub
        actualizarAusencias()
        lbFila.Text = fila
        cargarDatos()
    End Sub

    Private Sub actualizarAusencias()

        Dim fila As Integer = lbFila.Text
        If lvAusencia.Items.Count > 0 Then
            ' Column 2 gets the number of absences, or empty text when there are none.
            frmAcademiaEditarGrupo.lvAlumnos.Items(fila).SubItems(2).Text = lvAusencia.Items.Count
        Else
            frmAcademiaEditarGrupo.lvAlumnos.Items(fila).SubItems(2).Text = ""
        End If
        Dim listaAusencia As String = ""
        For i = 0 To lvAusencia.Items.Count - 1
            ' The separator goes only between entries, giving the same format that cargarDatos
            ' splits.
            If listaAusencia <> "" Then listaAusencia &= "#"
            Dim fechaAusencia As String = lvAusencia.Items(i).SubItems(1).Text
            Dim jornadaAusencia As String = lvAusencia.Items(i).SubItems(2).Text
            listaAusencia &= fechaAusencia & "@" & jornadaAusencia
        Next
        frmAcademiaEditarGrupo.lvAlumnos.Items(fila).SubItems(3).Text = listaAusencia
    End Sub

    Private Sub frmEditarGrupoAlumno_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Writes the edits back to the group form's row before the form is disposed.
        actualizarAusencias()
        Me.Dispose()
    End Sub

    Private Sub lvAusencia_DoubleClick(sender As Object, e As EventArgs) Handles lvAusencia.DoubleClick
        modificarAusencia()
    End Sub

    Private Sub frmEditarGrupoAlumno_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub btnImprimirDiplomas_Click(sender As Object, e As EventArgs) Handles btnImprimirDiplomas.Click
        ' Printing requires the group to have an id. The student id is the row's main text, and
        ' the diploma is printed for the id of the matching group-student record.
        If frmAcademiaEditarGrupo.lbid.Text = "" Then Exit Sub
        Dim fila As Integer = lbFila.Text
        Dim idGrupo As Integer = frmAcademiaEditarGrupo.lbid.Text
        Dim idAlumno As Integer = frmAcademiaEditarGrupo.lvAlumnos.Items(fila).Text
        Dim dt As DataTable = consultar("SELECT * FROM acd_gruposAlumnos WHERE idgrupo=" & idGrupo & " AND idAlumno=" & idAlumno & "", bdEmpresaServer)
        Dim idGrupoAlumno As Integer = dt.Rows(0).Item("id")
        Call imprimirDiploma(idGrupoAlumno)
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        ' There is no previous student at row 0. Otherwise the absences are saved before stepping
        ' back, as in btnSiguiente_Click.
        If lbFila.Text = 0 Then Exit Sub
        Dim fila As Integer = lbFila.Text - 1
        If frmAcademiaEditarGrupo.lvAlumnos.Items.Count = fila Then Exit Sub
        actualizarAusencias()
        lbFila.Text = fila
        cargarDatos()
    End Sub
End Class
