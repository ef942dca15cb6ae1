''' <summary>
''' Edits one academy course. cargarActividades fills the activity combo, and cargarDatos loads the
''' course row whose id is in lbid, plus its syllabus, teachers and materials, into three list
''' views. guardarClase writes everything back when the form closes, unless chBloqueo is checked.
''' The list views change only in memory, through overlay panels whose hidden labels lbFilaTemario
''' and lbFilaMaterial hold the row index being edited, or nothing for a new row. An empty lbid
''' means a new course. Its first save inserts the course and stores the new id, and the child
''' tables are then deleted and reinserted from the lists. cargarActividades has to bind the combo
''' before cargarDatos can select the course's activity by id.
''' </summary>
Public Class frmEditarCurso

    Friend Sub cargarActividades(idActividad As Integer)

        ' Binding ValueMember to "id" makes SelectedValue the activity id, which cargarDatos sets
        ' and guardarClase reads back as an Integer.
        Dim tablaActividades As DataTable = modFunciones_comunes.cargarActividades(False)

        Me.txtActividad.DataSource = tablaActividades
        Me.txtActividad.ValueMember = "id"
        Me.txtActividad.DisplayMember = "actividad"

        ' For an Integer, Nothing compares as 0, so passing 0 leaves the combo on whatever row
        ' binding selected.
        If idActividad <> Nothing Then
            Me.txtActividad.SelectedValue = idActividad
        End If
    End Sub


    Private Sub btnAñadirDocente_Click(sender As Object, e As System.EventArgs) Handles btnAñadirDocente.Click
        ' The shared frmListadoObreros instance gets destino "editarCurso" before it is shown
        ' modally. guardarClase later reads each lvDocentes item's text as an integer docente id.
        With frmListadoObreros
            .destino.Text = "editarCurso"
            .ShowDialog()
        End With
    End Sub


    Private Sub btnAñadirMaterial_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadirMaterial.Click

        ' Moving the panel to Top 0 overlays it on the form, and disabling lvMaterial keeps the
        ' selection fixed while the panel is open.
        Me.pnEditarMaterial.Top = 0
        Me.pnEditarMaterial.Visible = True
        ' Clearing lbFilaMaterial is what makes guardarMaterial append a new row instead of
        ' overwriting one.
        limpiarMaterial()
        Me.lvMaterial.Enabled = False
        Me.txtMaterial.Focus()
    End Sub

    Friend Sub cargarMateriales()

        Dim tablaMaterial As DataTable = consultar("SELECT descripcion FROM materiales_academia  ORDER BY descripcion", bdComunServer)

        ' Clearing first lets this run again without duplicating suggestions; the catalogue
        ' descriptions come back sorted.
        Me.txtMaterial.AutoCompleteCustomSource.Clear()

        For Each row In tablaMaterial.Rows

            Me.txtMaterial.AutoCompleteCustomSource.Add(row("descripcion"))

        Next

    End Sub

    Private Sub limpiarMaterial()
        Me.txtMaterial.Text = ""
        Me.lbFilaMaterial.Text = ""
    End Sub

    Private Sub btnModificarMaterial_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarMaterial.Click
        modificarMaterial()

    End Sub

    Sub modificarMaterial()

        ' Comparing Count with Nothing is a test for zero, so nothing happens without a selection.
        If Me.lvMaterial.SelectedItems.Count = Nothing Then Exit Sub

        Dim indice As Integer = Me.lvMaterial.SelectedIndices(0)

        Me.txtMaterial.Text = Me.lvMaterial.Items(indice).SubItems(1).Text

        Me.pnEditarMaterial.Top = 0
        Me.pnEditarMaterial.Visible = True
        Me.lvMaterial.Enabled = False

        ' The row index stored here tells guardarMaterial to edit this row in place rather than
        ' append.
        Me.lbFilaMaterial.Text = indice
        Me.txtMaterial.Focus()


    End Sub

    Private Sub btnEliminarMaterial_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarMaterial.Click
        eliminarMaterial()
    End Sub

    Private Sub eliminarMaterial()

        ' An empty selection means Count is 0, which equals Nothing for an Integer, so the method
        ' exits.
        If Me.lvMaterial.SelectedIndices.Count = Nothing Then Exit Sub

        Dim indice As Integer = Me.lvMaterial.SelectedIndices(0)

        ' Only the list changes here; the database row goes away when guardarClase deletes and
        ' reinserts all materials on close.
        Me.lvMaterial.Items.RemoveAt(indice)
        Me.lvMaterial.Refresh()

    End Sub


    Private Sub btnCancelarMaterial_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelarMaterial.Click

        Me.lvMaterial.Enabled = True
        Me.pnEditarMaterial.Visible = False
        limpiarMaterial()

    End Sub

    Private Sub btnAceptarMaterial_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptarMaterial.Click
        guardarMaterial()
    End Sub

    Private Sub txtMaterial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMaterial.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            guardarMaterial()
            e.Handled = True
        End If
    End Sub

    Private Sub guardarMaterial()

        Dim nuevoId As Integer

        ' An empty row label means add mode. Column 0 gets the current item count as text, for
        ' example 3 when three rows exist, and column 1 gets the description. The number is never
        ' renumbered after deletions, and guardarClase reads only column 1.
        If Me.lbFilaMaterial.Text = "" Then

            nuevoId = Me.lvMaterial.Items.Count

            Me.lvMaterial.Items.Add(nuevoId)

            Me.lvMaterial.Items(nuevoId).SubItems.Add(Me.txtMaterial.Text)

            ' In add mode the panel stays open and cleared, so several materials can be typed one
            ' after another with Enter.
            limpiarMaterial()
            Me.txtMaterial.Focus()

        Else

            ' Edit mode converts the index stored by modificarMaterial back to an Integer,
            ' overwrites that row's description and closes the panel.
            Dim indice As Integer = Me.lbFilaMaterial.Text

            Me.lvMaterial.Items(indice).SubItems(1).Text = Me.txtMaterial.Text

            Me.lvMaterial.Enabled = True
            Me.pnEditarMaterial.Visible = False

        End If


    End Sub

    Private Sub lvMaterial_DoubleClick(sender As Object, e As System.EventArgs) Handles lvMaterial.DoubleClick
        ' Double-click editing is ignored while the form is locked.
        If Me.chBloqueo.Checked = False Then modificarMaterial()
    End Sub

    Private Sub frmEditarCurso_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub frmEditarCurso_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closing is the only point where the course is saved, and a locked form closes without
        ' writing anything.
        If Me.chBloqueo.Checked = False Then guardarClase()
        Me.Dispose()

    End Sub

    Friend Sub cargarDatos()

        ' Assumes lbid holds the id of an existing course; the first returned row is read
        ' directly.
        Dim filaCurso As DataRow = consultar("SELECT * FROM acd_cursos WHERE id=" & Me.lbid.Text & "", bdEmpresaServer).Rows(0)

        Me.txtActividad.SelectedValue = filaCurso("idactividad")

        Me.txtNombre.Text = filaCurso("nombre")

        ' Zero hours leave the box empty, which matches guardarClase turning an empty box back
        ' into "0".
        If filaCurso("horasTeoria") > 0 Then
            Me.txtHorasTeoria.Text = FormatNumber(filaCurso("horasTeoria"), -1)
        End If

        If filaCurso("horasPractica") > 0 Then
            Me.txtHorasPractica.Text = FormatNumber(filaCurso("horasPractica"), -1)

        End If

        Me.txtLugarPracticas.Text = filaCurso("lugarPracticas")
        Me.txtModalidad.Text = filaCurso("modalidad")

        Me.udAforo.Value = filaCurso("aforo")

        ' Each shift is stored as "desde-hasta", for example "9-14", which splits into "9" and
        ' "14". An empty value gives a single part, so both boxes stay blank.
        Dim horas() As String = filaCurso("jornadaManana").ToString.Split("-")
        If horas.Length > 1 Then
            Me.txtMañandaDesde.Text = horas(0)
            Me.txtMañanaHasta.Text = horas(1)
        End If

        horas = filaCurso("jornadaTarde").ToString.Split("-")
        If horas.Length > 1 Then
            Me.txtTardeDesde.Text = horas(0)
            Me.txtTardeHasta.Text = horas(1)
        End If

        horas = filaCurso("jornadaNoche").ToString.Split("-")
        If horas.Length > 1 Then
            Me.txtNocheDesde.Text = horas(0)
            Me.txtNocheHasta.Text = horas(1)
        End If


        ' Rows come back by the orden column, which guardarClase writes as each topic's position
        ' in the list, so reordering with Ctrl+arrows persists.
        Dim tablaTemario As DataTable = consultar("SELECT * FROM acd_cursosTemario WHERE idCurso=" & Me.lbid.Text & " ORDER BY orden", bdEmpresaServer)
        Me.lvTemario.Items.Clear()


        For i = 0 To tablaTemario.Rows.Count - 1
            Me.lvTemario.Items.Add(i)
            Me.lvTemario.Items(i).SubItems.Add(tablaTemario.Rows(i)("modulo"))
            Me.lvTemario.Items(i).SubItems.Add(tablaTemario.Rows(i)("descripcion"))
        Next



        Dim tablaDocentes As DataTable = consultar("SELECT acd_cursosDocentes.idDocente, CONCAT(rrhh_obreros.nombre,' ',rrhh_obreros.apellido1,' ',rrhh_obreros.apellido2) docente FROM acd_cursosDocentes JOIN rrhh_obreros ON acd_cursosDocentes.idDocente=rrhh_obreros.id WHERE idCurso=" & Me.lbid.Text & "", bdEmpresaServer)
        Me.lvDocentes.Items.Clear()

        For i = 0 To tablaDocentes.Rows.Count - 1
            ' Teachers keep their database id as the item text; guardarClase relies on this when
            ' reinserting the links.
            Me.lvDocentes.Items.Add(tablaDocentes.Rows(i)("idDocente"))
            Me.lvDocentes.Items(i).SubItems.Add(tablaDocentes.Rows(i)("docente"))
        Next

        Me.lvMaterial.Items.Clear()

        ' The materials catalogue table is qualified with a schema name built from
        ' USUARIOSERVIDOR, so it can be joined from the company database connection.
        Dim tablaMaterial As DataTable = consultar("SELECT acd_cursosMateriales.idMaterial, " & USUARIOSERVIDOR & "_god_comun.materiales_academia.descripcion  FROM acd_cursosMateriales JOIN " & USUARIOSERVIDOR & "_god_comun.materiales_academia ON acd_cursosMateriales.idMaterial=" & USUARIOSERVIDOR & "_god_comun.materiales_academia.id WHERE idCurso=" & Me.lbid.Text & "", bdEmpresaServer)

        For i = 0 To tablaMaterial.Rows.Count - 1
            Me.lvMaterial.Items.Add(i)
            ' Only the description is kept in the list; on save, the id is looked up again from
            ' the description.
            Me.lvMaterial.Items(i).SubItems.Add(tablaMaterial.Rows(i)("descripcion"))
        Next

    End Sub

    ''' <summary>
    ''' Backslashes are doubled before quotes, so a value can sit inside a single-quoted SQL
    ''' literal: O'Brien becomes O''Brien and a\b becomes a\\b.
    ''' </summary>
    Private Function escaparSql(texto As String) As String
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function

    Private Sub guardarClase()

        ' A course without a name is never saved, so closing a blank new form writes nothing.
        If Me.txtNombre.Text = "" Then Exit Sub

        Dim nombre As String = escaparSql(Me.txtNombre.Text)
        Dim modalidad As String = escaparSql(Me.txtModalidad.Text)
        Dim horasTeoria As String = "0"
        ' Hours default to "0" when empty; otherwise they pass through formatoDecimalDb before
        ' escaping.
        If Me.txtHorasTeoria.Text <> "" Then horasTeoria = escaparSql(formatoDecimalDb(Me.txtHorasTeoria.Text))

        Dim horasPractica As String = "0"
        If Me.txtHorasPractica.Text <> "" Then horasPractica = escaparSql(formatoDecimalDb(Me.txtHorasPractica.Text))
        Dim lugarPracticas As String = escaparSql(Me.txtLugarPracticas.Text)

        Dim aforo As Integer = Convert.ToInt32(Me.udAforo.Value)
        Dim idActividad As Integer = Me.txtActividad.SelectedValue

        Dim jornadaManana As String = ""
        ' A shift is stored only when both ends are filled in; a half-filled pair is saved as an
        ' empty string.
        If Me.txtMañandaDesde.Text <> "" And Me.txtMañanaHasta.Text <> "" Then jornadaManana = Me.txtMañandaDesde.Text & "-" & Me.txtMañanaHasta.Text

        Dim jornadaTarde As String = ""
        If Me.txtTardeDesde.Text <> "" And Me.txtTardeHasta.Text <> "" Then
            jornadaTarde = Me.txtTardeDesde.Text & "-" & Me.txtTardeHasta.Text
        End If

        Dim jornadaNoche As String = ""
        If Me.txtNocheDesde.Text <> "" And Me.txtNocheHasta.Text <> "" Then jornadaNoche = Me.txtNocheDesde.Text & "-" & Me.txtNocheHasta.Text

        jornadaManana = escaparSql(jornadaManana)
        jornadaTarde = escaparSql(jornadaTarde)
        jornadaNoche = escaparSql(jornadaNoche)

        ' An empty lbid marks a course that has not been inserted yet.
        If Me.lbid.Text = "" Then ' nuevo

            Dim fechaAlta As String = formatoFechaHoraDb(Date.Now)
            execSql("INSERT INTO acd_cursos (nombre, horasTeoria, horasPractica, lugarPracticas, aforo, modalidad, jornadaManana, jornadaTarde, jornadaNoche, idactividad, sincronizado) VALUES ('" & nombre & "', '" & horasTeoria & "', '" & horasPractica & "', '" & lugarPracticas & "', " & aforo & ", '" & modalidad & "', '" & jornadaManana & "', '" & jornadaTarde & "', '" & jornadaNoche & "', " & idActividad & ", '" & fechaAlta & "')", bdEmpresaServer)

            ' The new id is read back as the highest id matching the values just inserted,
            ' including the timestamp in sincronizado. Storing it in lbid gives the child inserts
            ' below a course id and turns later saves into UPDATEs.
            Me.lbid.Text = consultar("Select Max(id) As Maxid FROM acd_cursos WHERE nombre='" & nombre & "' AND idactividad=" & idActividad & " AND aforo=" & aforo & " AND modalidad='" & modalidad & "' AND lugarPracticas='" & lugarPracticas & "' AND sincronizado='" & fechaAlta & "'", bdEmpresaServer).Rows(0)("Maxid")
        Else
            execSql("UPDATE acd_cursos SET nombre='" & nombre & "', horasTeoria='" & horasTeoria & "', horasPractica='" & horasPractica & "', lugarPracticas='" & lugarPracticas & "', aforo=" & aforo & ", modalidad='" & modalidad & "', jornadaManana='" & jornadaManana & "', jornadaTarde='" & jornadaTarde & "', jornadaNoche='" & jornadaNoche & "', idActividad=" & idActividad & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & Me.lbid.Text & "", bdEmpresaServer)
        End If

        ' temario
        execSql("DELETE FROM acd_cursosTemario WHERE idCurso=" & Me.lbid.Text & "", bdEmpresaServer)

        ' Topics are written with orden equal to their current list position, 0 upward.
        For i = 0 To Me.lvTemario.Items.Count - 1

            Dim modulo As String = escaparSql(Me.lvTemario.Items(i).SubItems(1).Text)
            Dim descripcion As String = escaparSql(Me.lvTemario.Items(i).SubItems(2).Text)

            execSql("INSERT INTO acd_cursosTemario (idCurso, modulo, descripcion, orden) VALUES (" & Me.lbid.Text & ", '" & modulo & "', '" & descripcion & "', " & i & ")", bdEmpresaServer)

        Next

        ' remueve los docentes
        execSql("DELETE FROM acd_cursosDocentes WHERE idCurso=" & Me.lbid.Text & "", bdEmpresaServer)

        For i = 0 To Me.lvDocentes.Items.Count - 1
            ' The item text must parse as an Integer, because it is the docente id placed there by
            ' cargarDatos or the teacher picker.
            Dim idDocente As Integer = Me.lvDocentes.Items(i).Text

            execSql("INSERT INTO acd_cursosDocentes (idCurso, idDocente) VALUES (" & Me.lbid.Text & ", " & idDocente & ")", bdEmpresaServer)
        Next

        ' remueve los materiales
        execSql("DELETE FROM acd_cursosMateriales WHERE idCurso=" & Me.lbid.Text & "", bdEmpresaServer)

        For i = 0 To Me.lvMaterial.Items.Count - 1
            ' Materials are linked by the id that modAcademia.idMaterial returns for each
            ' description.
            Dim idMaterial As Integer = modAcademia.idMaterial(Me.lvMaterial.Items(i).SubItems(1).Text)

            execSql("INSERT INTO acd_cursosMateriales (idCurso, idMaterial) VALUES (" & Me.lbid.Text & ", " & idMaterial & ")", bdEmpresaServer)
        Next


    End Sub


    Private Sub txtHoras_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtHorasTeoria.KeyPress, txtHorasPractica.KeyPress, txtTardeDesde.KeyPress, txtTardeHasta.KeyPress, txtNocheDesde.KeyPress, txtNocheHasta.KeyPress, txtMañandaDesde.KeyPress, txtMañanaHasta.KeyPress
        ' The set includes backspace, so deleting still works in these boxes.
        Dim strValidos As String = "0123456789.,-" & vbBack

        'Si se pulsa un punto, cambiarlo por una coma
        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            ' The period itself is swallowed, and the comma sent in its place arrives as a new
            ' keypress, which this filter accepts.
            SendKeys.Send(",")
        End If

        'Si no está en el conjunto de caracteres válido
        If InStr(1, strValidos, CStr(e.KeyChar)) = 0 Then
            'No lo devuelve
            e.KeyChar = Chr(0)
        End If
    End Sub


    Private Sub btnEliminarDocente_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarDocente.Click
        eliminarDocente()
    End Sub

    Private Sub eliminarDocente()

        If Me.lvDocentes.SelectedIndices.Count = Nothing Then Exit Sub

        Dim indice As Integer = Me.lvDocentes.SelectedIndices(0)

        Me.lvDocentes.Items.RemoveAt(indice)
        Me.lvDocentes.Refresh()

    End Sub

    Private Sub btnAñadirTemario_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadirTemario.Click

        Me.pnEditarTemario.Top = 0
        Me.pnEditarTemario.Visible = True
        limpiarTemario()
        Me.lvTemario.Enabled = False

        ' A new topic is prefilled with the last row's module name, or "MÓDULO 1" for an empty
        ' list, so several topics in the same module need no retyping.
        If Me.lvTemario.Items.Count = 0 Then
            Me.txtModuloTemario.Text = "MÓDULO 1"
        Else
            Dim contador As Integer = Me.lvTemario.Items.Count - 1
            Dim numeroModulo As String
            numeroModulo = Me.lvTemario.Items(contador).SubItems(1).Text
            Me.txtModuloTemario.Text = numeroModulo
        End If

        Me.txtModuloTemario.Focus()

    End Sub


    Private Sub limpiarTemario()
        Me.lbFilaTemario.Text = ""
        Me.txtModuloTemario.Text = ""
        Me.txtDescripcionTemario.Text = ""
    End Sub

    Private Sub btnModificarTemario_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarTemario.Click
        modificarTemario()

    End Sub

    Private Sub modificarTemario()

        ' Without a selection, Count is 0, which equals Nothing here, so editing is skipped.
        If Me.lvTemario.SelectedItems.Count = Nothing Then Exit Sub

        Dim indice As Integer = Me.lvTemario.SelectedIndices(0)

        Me.txtModuloTemario.Text = Me.lvTemario.Items(indice).SubItems(1).Text
        Me.txtDescripcionTemario.Text = Me.lvTemario.Items(indice).SubItems(2).Text

        Me.pnEditarTemario.Top = 0
        Me.pnEditarTemario.Visible = True
        Me.lvTemario.Enabled = False

        ' Storing the row index switches guardarTemario from append to overwrite.
        Me.lbFilaTemario.Text = indice
        Me.txtModuloTemario.Focus()


    End Sub

    Private Sub btnEliminarTemario_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarTemario.Click
        eliminarTemario()
    End Sub

    Private Sub eliminarTemario()

        If Me.lvTemario.SelectedIndices.Count = Nothing Then Exit Sub

        Dim indice As Integer = Me.lvTemario.SelectedIndices(0)

        ' Removal only affects the list; the remaining topics are renumbered through orden when
        ' guardarClase reinserts them.
        Me.lvTemario.Items.RemoveAt(indice)
        Me.lvTemario.Refresh()

    End Sub

    Private Sub BtnCancelarTemario_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancelarTemario.Click
        Me.lvTemario.Enabled = True
        Me.pnEditarTemario.Visible = False
        limpiarTemario()

    End Sub

    Private Sub btnAceptarTemario_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptarTemario.Click
        guardarTemario()
    End Sub


    Private Sub guardarTemario()

        Dim nuevoId As Integer

        ' Adding keeps the module text and clears only the description, so the next topic of the
        ' same module can be typed straight away.
        If Me.lbFilaTemario.Text = "" Then

            nuevoId = Me.lvTemario.Items.Count

            Me.lvTemario.Items.Add(nuevoId)
            Me.lvTemario.Items(nuevoId).SubItems.Add(Me.txtModuloTemario.Text)
            Me.lvTemario.Items(nuevoId).SubItems.Add(Me.txtDescripcionTemario.Text)

            Me.txtDescripcionTemario.Text = ""
            Me.txtDescripcionTemario.Focus()

        Else

            ' Editing overwrites both columns of the stored row, then resets the panel and gives
            ' control back to the list.
            Dim indice As Integer = Me.lbFilaTemario.Text

            Me.lvTemario.Items(indice).SubItems(1).Text = Me.txtModuloTemario.Text
            Me.lvTemario.Items(indice).SubItems(2).Text = Me.txtDescripcionTemario.Text
            limpiarTemario()
            Me.lvTemario.Enabled = True
            Me.pnEditarTemario.Visible = False

        End If


    End Sub

    Private Sub txtModuloTemario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtModuloTemario.KeyPress, txtDescripcionTemario.KeyPress
        ' Enter in either the module box or the description box saves the topic, and the key is
        ' marked handled so it is not processed further.
        If e.KeyChar = ChrW(Keys.Enter) Then
            guardarTemario()
            e.Handled = True
        End If
    End Sub

    Private Sub lvTemario_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles lvTemario.KeyDown

        ' Reordering only makes sense with at least two topics.
        If lvTemario.Items.Count > 1 Then

            Select Case e.KeyData
                Case 131110 'si es "Ctrl+arriba"

                    ' The first lambda is the boundary test that blocks the move, here the top
                    ' row, and the second gives the target index.
                    MoverSeleccionTemario(Function(index As Integer) index = 0, Function(index As Integer) index - 1)

                Case 131112 ' si es "Ctrl+abajo"
                    MoverSeleccionTemario(Function(index As Integer) index = (lvTemario.Items.Count - 1), Function(index As Integer) index + 1)
            End Select
        End If
    End Sub

    Private Sub MoverSeleccionTemario(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvTemario.SelectedItems.Count = 0 Then Exit Sub

        Dim currentItem As ListViewItem = lvTemario.SelectedItems(0)

        'solo si no hay validacion
        If Not validacion(currentItem.Index) Then

            Dim newInedx As Integer = operacion(currentItem.Index)

            ' The item is removed before it is reinserted, so the target index refers to the
            ' shortened list. With three rows, moving index 0 down removes it, leaving two, and
            ' inserts it at 1, just after the old row 1. Moving index 2 up inserts it at 1.
            Me.lvTemario.Items.RemoveAt(currentItem.Index)
            Me.lvTemario.Items.Insert(newInedx, currentItem)
            Me.lvTemario.Focus()
            ' The moved item is selected again, so repeated Ctrl+arrow presses keep moving the
            ' same topic.
            Me.lvTemario.Items(newInedx).Selected = True
        End If

    End Sub

    Private Sub chBloqueo_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chBloqueo.CheckedChanged

        ' Locking disables both field groups and hides every add, modify and delete button. With
        ' double-click editing and the save on close also guarded by this box, nothing changes
        ' while it is checked.
        Select Case Me.chBloqueo.Checked
            Case True
                Me.gb1.Enabled = False
                Me.gb2.Enabled = False
                Me.btnAñadirTemario.Visible = False
                Me.btnModificarTemario.Visible = False
                Me.btnEliminarTemario.Visible = False
                Me.btnAñadirDocente.Visible = False
                Me.btnEliminarDocente.Visible = False
                Me.btnAñadirMaterial.Visible = False
                Me.btnModificarMaterial.Visible = False
                Me.btnEliminarMaterial.Visible = False

                Me.chBloqueo.Visible = True

            Case False
                Me.gb1.Enabled = True
                Me.gb2.Enabled = True
                Me.btnAñadirTemario.Visible = True
                Me.btnModificarTemario.Visible = True
                Me.btnEliminarTemario.Visible = True
                Me.btnAñadirDocente.Visible = True
                Me.btnEliminarDocente.Visible = True
                Me.btnAñadirMaterial.Visible = True
                Me.btnModificarMaterial.Visible = True
                Me.btnEliminarMaterial.Visible = True
                ' Unlocking hides the checkbox itself, so once unlocked the form cannot be locked
                ' again from here.
                Me.chBloqueo.Visible = False

        End Select

    End Sub


    Private Sub txtMañandaDesde_LostFocus(sender As Object, e As System.EventArgs) Handles txtMañandaDesde.LostFocus
        ' Each time box is normalised with formatoCortoHora when it loses focus, so guardarClase
        ' joins already formatted times into "desde-hasta".
        Me.txtMañandaDesde.Text = formatoCortoHora(Me.txtMañandaDesde.Text)
    End Sub

    Private Sub txtMañanaHasta_LostFocus(sender As Object, e As System.EventArgs) Handles txtMañanaHasta.LostFocus
        Me.txtMañanaHasta.Text = formatoCortoHora(Me.txtMañanaHasta.Text)
    End Sub

    Private Sub txtTardeDesde_LostFocus(sender As Object, e As System.EventArgs) Handles txtTardeDesde.LostFocus
        Me.txtTardeDesde.Text = formatoCortoHora(Me.txtTardeDesde.Text)
    End Sub

    Private Sub txtTardeHasta_LostFocus(sender As Object, e As System.EventArgs) Handles txtTardeHasta.LostFocus
        Me.txtTardeHasta.Text = formatoCortoHora(Me.txtTardeHasta.Text)
    End Sub
    ''' <summary>
    ''' The night shift boxes get the same normalisation on leaving the field as the morning and
    ''' afternoon boxes.
    ''' </summary>
    Private Sub txtNocheDesde_LostFocus(sender As Object, e As System.EventArgs) Handles txtNocheDesde.LostFocus
        Me.txtNocheDesde.Text = formatoCortoHora(Me.txtNocheDesde.Text)
    End Sub

    Private Sub txtNocheHasta_LostFocus(sender As Object, e As System.EventArgs) Handles txtNocheHasta.LostFocus
        Me.txtNocheHasta.Text = formatoCortoHora(Me.txtNocheHasta.Text)
    End Sub

    Private Sub txtMañandaDesde_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtMañandaDesde.TextChanged

    End Sub
End Class
