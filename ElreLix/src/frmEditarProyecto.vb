' Edits a project in pyt_proyectos together with its tasks in pyt_proyectos_tareas and its
' indirect costs in pyt_proyectos_GastosIndirectos, running SQL through execSql and consultar
' against bdEmpresaServer. lbid.Text is the shared key: empty means the project has not been
' stored yet, and gravar fills it on the first insert so the task, budget and indirect-cost
' dialogs have an id to work with. Loading a project fills the header fields, then the task list,
' then the totals; each child dialog is followed by a reload or recalculation. chBloqueo turns the
' form read-only, disables editing in the child dialogs and skips saving on close.
Imports MySql.Data.MySqlClient
Imports ElreLix.modComunes

Public Class frmEditarProyecto
    ''' <summary>
    ''' Replaced on Load with the company's jornadaLaboral value, so 8 holds only until then.
    ''' </summary>
    Friend jornadaLaboral As Decimal = 8
    ''' <summary>
    ''' Binds the activity combo with id as the value and actividad as the text, then selects the
    ''' given activity id.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim actividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub
    ''' <summary>
    ''' Proposes the next project number for the year shown in lbejercicio, which holds "/yyyy" as
    ''' cargarProyecto writes it. If the highest numero for that year is 7, txtNumero gets 8.
    ''' </summary>
    Friend Sub numeroProyecto()
        Dim numero As Integer = 1
        Dim ejercicio As Integer = CInt(lbejercicio.Text.Replace("/", ""))
        ' MAX always returns one row; it is NULL when the year has no projects outside the
        ' papelera, leaving the number at 1.
        Dim rowNumero = consultar("SELECT MAX(numero) FROM pyt_proyectos WHERE fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND papelera=False", bdEmpresaServer).Rows(0)
        If Not IsDBNull(rowNumero(0)) Then
            numero = rowNumero(0) + 1
        End If
        txtNumero.Text = numero
    End Sub
    ''' <summary>
    ''' Saves first so a new project has an id before a task is attached to it.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        gravar()
        With frmProyectoEditarTarea
            .lbIdProyecto.Text = lbid.Text
            ' Joins the "dd/MM" day and the "/yyyy" year back into a full date, parsed with the
            ' current culture.
            Dim fecha As Date = txtFecha.Text & lbejercicio.Text
            ' Moves the default start to the day after any task that ends on or after it. Walking
            ' tasks ending on days 10 and 3 from day 5 gives day 11, and the second task leaves it
            ' there.
            For i = 0 To lvListado.Items.Count - 1
                ' Sub-item 3 is the fin column, following the order cargarPartidasProyecto adds
                ' them: id, nombre, inicio, fin.
                Dim fechaFinPartida As Date = lvListado.Items(i).SubItems(3).Text
                If fecha <= fechaFinPartida Then
                    fecha = fechaFinPartida.AddDays(1)
                End If
            Next
            ' New tasks start with a one-day duration ending the next day.
            .txtFechaIncio.Text = fecha.ToShortDateString
            .txtFechaFin.Text = fecha.AddDays(1).ToShortDateString
            .udDuracion.Value = 1
            .ShowDialog()
        End With
        cargarPartidasProyecto()
    End Sub
    ''' <summary>
    ''' Inserts the project when lbid is empty, otherwise updates it. Empty start or end dates are
    ''' sent as an unquoted SQL Null, and sincronizado is stamped with the current time on every
    ''' save. txtNumero must hold an integer or the conversion throws.
    ''' </summary>
    Private Sub gravar()
        Dim fecha As String = formatoFechaDb(txtFecha.Text & lbejercicio.Text)
        Dim numero As Integer = txtNumero.Text
        Dim fechaInicio As String = "Null"
        If txtFechaInicio.Text <> "" Then
            fechaInicio = "'" & formatoFechaDb(txtFechaInicio.Text) & "'"
        End If
        Dim fechaFin As String = "Null"
        If txtFechaFin.Text <> "" Then
            fechaFin = "'" & formatoFechaDb(txtFechaFin.Text) & "'"
        End If
        ' Doubles backslashes and single quotes so the name stays inside its quoted MySQL string
        ' literal.
        Dim nombre As String = txtNombre.Text.Replace("\", "\\").Replace("'", "''")
        Dim idActividad As Integer = txtActividad.SelectedValue
        Dim sincronizado As String = formatoFechaHoraDb(DateTime.Now)
        If lbid.Text = "" Then
            execSql("INSERT INTO pyt_proyectos (fecha, numero, inicio, fin, nombre,  idactividad, sincronizado) " _
            & "VALUES ('" & fecha & "', " & numero & ", " & fechaInicio & ", " & fechaFin & ", '" & nombre & "', " & idActividad & ",  '" & sincronizado & "')", bdEmpresaServer)
            ' Reads back the new id by matching the values just inserted; MAX picks the newest if
            ' several rows match.
            lbid.Text = consultar("SELECT MAX(id) FROM pyt_proyectos WHERE fecha='" & fecha & "' AND numero=" & numero & " AND nombre='" & nombre & "' AND idactividad=" & idActividad & " AND sincronizado='" & sincronizado & "'", bdEmpresaServer).Rows(0)(0)
        Else
            execSql("UPDATE pyt_proyectos SET fecha='" & fecha & "', numero=" & numero & ", inicio=" & fechaInicio & ", fin=" & fechaFin & ", nombre='" & nombre _
            & "', idactividad=" & idActividad & ",  sincronizado='" & sincronizado & "' WHERE id=" & lbid.Text, bdEmpresaServer)
        End If
    End Sub
    ''' <summary>
    ''' Expects lbid to hold an existing id. The LEFT JOIN with SUM returns a single row, and
    ''' gastosIndirectos is NULL when the project has no indirect costs.
    ''' </summary>
    Friend Sub cargarProyecto()
        Dim rowProyecto As DataRow = consultar("SELECT pyt_proyectos.*, SUM(pyt_proyectos_GastosIndirectos.coste) gastosIndirectos FROM pyt_proyectos LEFT JOIN pyt_proyectos_GastosIndirectos ON pyt_proyectos.id=pyt_proyectos_GastosIndirectos.idProyecto WHERE pyt_proyectos.id=" & lbid.Text, bdEmpresaServer).Rows(0)
        txtActividad.SelectedValue = rowProyecto("idactividad")
        ' Splits the stored date into the day part and the "/yyyy" year that gravar and
        ' btnAñadirPartida join back together.
        txtFecha.Text = Format(CDate(rowProyecto("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(rowProyecto("fecha")), "yyyy")
        txtNumero.Text = rowProyecto("numero")
        ' Stored start and end dates may be replaced by the task date range when cargarTotales
        ' runs at the end.
        If Not IsDBNull(rowProyecto("inicio")) Then txtFechaInicio.Text = rowProyecto("inicio")
        If Not IsDBNull(rowProyecto("fin")) Then txtFechaFin.Text = rowProyecto("fin")
        txtNombre.Text = rowProyecto("nombre")
        If Not IsDBNull(rowProyecto("gastosIndirectos")) Then txtTotalCosteIndirecto.Text = FormatNumber(rowProyecto("gastosIndirectos"))
        ' Setting Checked from code raises CheckedChanged, which updates the caption, but not
        ' Click, so no database update runs here.
        chPresupuestado.Checked = rowProyecto("idPresupuesto") <> 0
        cargarPartidasProyecto()
    End Sub
    ''' <summary>
    ''' Clears and refills the task list sorted by start date, so item i always matches row i; the
    ''' sub-item order is relied on elsewhere.
    ''' </summary>
    Friend Sub cargarPartidasProyecto()
        Dim tbPartidas As DataTable = consultar("SELECT * FROM pyt_proyectos_tareas WHERE idProyecto = " & lbid.Text & " ORDER BY inicio", bdEmpresaServer)
        lvListado.Items.Clear()
        For i = 0 To tbPartidas.Rows.Count - 1
            lvListado.Items.Add(tbPartidas.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(tbPartidas.Rows(i)("nombre"))
            lvListado.Items(i).SubItems.Add(tbPartidas.Rows(i)("inicio"))
            lvListado.Items(i).SubItems.Add(tbPartidas.Rows(i)("fin"))
            lvListado.Items(i).SubItems.Add(tbPartidas.Rows(i)("duracion"))
            lvListado.Items(i).SubItems.Add(FormatNumber(tbPartidas.Rows(i)("costeTotal")))
            lvListado.Items(i).SubItems.Add(tbPartidas.Rows(i)("notas"))
        Next
        cargarTotales()
    End Sub
    ''' <summary>
    ''' Totals are only computed for a stored project. The aggregates return one row, with NULLs
    ''' when the project has no tasks.
    ''' </summary>
    Private Sub cargarTotales()
        If lbid.Text <> "" Then
            Dim datosTotales As DataRow = consultar("SELECT MIN(inicio) fechaInicio, MAX(fin) fechaFin, SUM(costeManoObra) manoObra, SUM(costeExternos) externos, SUM(costeMateriales) materiales FROM pyt_proyectos_tareas WHERE idProyecto=" & lbid.Text, bdEmpresaServer).Rows(0)
            If Not IsDBNull(datosTotales("fechaInicio")) AndAlso Not IsDBNull(datosTotales("fechaFin")) Then
                Dim fechaInicio As Date = datosTotales("fechaInicio")
                Dim fechaFin As Date = datosTotales("fechaFin")
                ' Whole days between the earliest start and the latest end; tasks spanning day 1
                ' to day 11 give 10.
                Dim dias As Integer = (fechaFin - fechaInicio).Days

                txtFechaInicio.Text = fechaInicio.ToShortDateString
                txtFechaFin.Text = fechaFin.ToShortDateString
                ' Set from code while udDias is not focused, so its ValueChanged handler does not
                ' restart the recalculation timer.
                udDias.Value = dias
            End If
            Dim costeIndirecto As Decimal
            If txtTotalCosteIndirecto.Text <> "" Then
                costeIndirecto = txtTotalCosteIndirecto.Text
            End If
            Dim costeManoObra As Decimal
            If Not IsDBNull(datosTotales("manoObra")) Then
                costeManoObra = datosTotales("manoObra")
            End If
            Dim costeExternos As Decimal
            If Not IsDBNull(datosTotales("externos")) Then
                costeExternos = datosTotales("externos")
            End If
            Dim costeMateriales As Decimal
            If Not IsDBNull(datosTotales("materiales")) Then
                costeMateriales = datosTotales("materiales")
            End If

            txtTotalCosteManoObra.Text = FormatNumber(costeManoObra)
            txtTotalCosteExternos.Text = FormatNumber(costeExternos)
            txtTotalCosteMateriales.Text = FormatNumber(costeMateriales)

            calcularCosteTotal()
        End If
    End Sub
    ''' <summary>
    ''' Adds the four cost boxes, reading back the formatted text with the current culture. The
    ''' indirect box is checked with IsNumeric because the user types into it; for example, 100 +
    ''' 250.5 + 0 + 49.5 shows 400.
    ''' </summary>
    Private Sub calcularCosteTotal()
        Dim costeIndirecto As Decimal
        If IsNumeric(txtTotalCosteIndirecto.Text) Then
            costeIndirecto = txtTotalCosteIndirecto.Text
        End If
        Dim costeManoObra As Decimal
        If txtTotalCosteManoObra.Text <> "" Then
            costeManoObra = txtTotalCosteManoObra.Text
        End If
        Dim costeExternos As Decimal
        If txtTotalCosteExternos.Text <> "" Then
            costeExternos = txtTotalCosteExternos.Text
        End If
        Dim costeMateriales As Decimal
        If txtTotalCosteMateriales.Text <> "" Then
            costeMateriales = txtTotalCosteMateriales.Text
        End If
        Dim costeTotal As Decimal = costeIndirecto + costeManoObra + costeExternos + costeMateriales
        txtTotalCosteTotal.Text = FormatNumber(costeTotal)
    End Sub
    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    ''' <summary>
    ''' The selected row's item text is the task id passed to the task dialog. With the lock on,
    ''' every editing control there is disabled and Aceptar hidden, so it only displays the task.
    ''' The list and totals reload after it closes.
    ''' </summary>
    Private Sub modificarPartida()
        If lvListado.SelectedItems.Count <> 0 Then
            Dim idPartida As Integer = lvListado.SelectedIndices(0)
            With frmProyectoEditarTarea
                .lbid.Text = lvListado.Items(idPartida).Text
                .cargarTarea()
                If chBloqueo.Checked Then
                    .txtNombre.Enabled = False
                    .txtDescripcion.Enabled = False
                    .txtFechaIncio.Enabled = False
                    .txtFechaFin.Enabled = False
                    .udDuracion.Enabled = False
                    .btnAñadirTrabajador.Enabled = False
                    .btnModificarTrabajador.Enabled = False
                    .btnEliminarTrabajador.Enabled = False
                    .lvManoObra.Enabled = False
                    .btnAñadirExterno.Enabled = False
                    .btnModificarExterno.Enabled = False
                    .btnEliminarExterno.Enabled = False
                    .lvExterno.Enabled = False
                    .btnAñadirMaterial.Enabled = False
                    .btnModificarMaterial.Enabled = False
                    .btnEliminarMaterial.Enabled = False
                    .lvMaterial.Enabled = False
                    .txtNotas.Enabled = False
                    .txtTotalCosteMObra.Enabled = False
                    .txtTotalCosteExternos.Enabled = False
                    .txtTotalCosteMateriales.Enabled = False
                    .txtTotalCostes.Enabled = False
                    .btnAceptar.Visible = False
                End If
                .ShowDialog()
            End With
            cargarPartidasProyecto()
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    ''' <summary>
    ''' Keeps the grand total current on every keystroke in the indirect cost box.
    ''' </summary>
    Private Sub txtTotalCosteIndirecto_KeyUp(sender As Object, e As KeyEventArgs) Handles txtTotalCosteIndirecto.KeyUp
        calcularCosteTotal()
    End Sub

    ''' <summary>
    ''' Opens the indirect-cost dialog for this project and its current day count, locked the same
    ''' way as tasks. The grand total is then recomputed from the boxes as they stand.
    ''' </summary>
    Private Sub btnBuscarGastoIndirecto_Click(sender As Object, e As EventArgs) Handles btnBuscarGastoIndirecto.Click
        With frmGastosIndirectos
            .lbIdProyecto.Text = lbid.Text
            .udDias.Value = udDias.Value
            .cargarDatos()
            If chBloqueo.Checked Then
                .udDias.Enabled = False
                .btnAñadir.Enabled = False
                .btnModificar.Enabled = False
                .btnEliminar.Enabled = False
                .btnGenerarGastos.Enabled = False
                .lvGastos.Enabled = False
                .btnAceptar.Visible = False
            End If
            .ShowDialog()
        End With
        calcularCosteTotal()
    End Sub

    ''' <summary>
    ''' Saves on close unless the project is locked, then disposes the form.
    ''' </summary>
    Private Sub frmEditarProyecto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not chBloqueo.Checked Then
            gravar()
        End If
        Me.Dispose()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click

    End Sub

    ''' <summary>
    ''' Only changes made while the control has focus restart the timer. Each change restarts it, so
    ''' the end-date and cost recalculation runs once after the user stops adjusting the days.
    ''' </summary>
    Private Sub udDias_ValueChanged(sender As Object, e As EventArgs) Handles udDias.ValueChanged
        If udDias.Focused Then
            tmBusqueda.Stop()
            tmBusqueda.Start()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' Stopped first so the tick runs once per pause.
        tmBusqueda.Stop()
        calcularFechaFin()
        recalcularGatosIndirectos()
    End Sub
    ''' <summary>
    ''' Re-spreads each prorated indirect cost over the project's days as total × afeccion% ÷ 30 ×
    ''' days. A total of 600 at 50% over 10 days gives 600×50/100 = 300, ÷30 = 10, ×10 = 100.
    ''' </summary>
    Private Sub recalcularGatosIndirectos()
        If lbid.Text <> "" Then
            Dim tbGastos As DataTable = consultar("SELECT * FROM pyt_proyectos_GastosIndirectos WHERE idProyecto =" & lbid.Text & " AND prorrateo=True", bdEmpresaServer)
            Dim dias As Decimal = udDias.Value
            For i As Integer = 0 To tbGastos.Rows.Count - 1
                Dim idGasto As Integer = tbGastos.Rows(i)("id")
                Dim importe As Decimal = tbGastos.Rows(i)("total")
                Dim afeccion As Decimal = tbGastos.Rows(i)("afeccion")
                Dim coste As Decimal = (((importe * afeccion) / 100) / 30) * dias
                execSql("UPDATE pyt_proyectos_GastosIndirectos SET coste='" & formatoDecimalDb(CStr(coste)) & "' WHERE id=" & idGasto, bdEmpresaServer)
            Next
            ' The sum covers all of the project's indirect costs, prorated or not; with none, the
            ' box keeps its previous text.
            Dim rowTotales As DataRow = consultar("SELECT SUM(coste) totalCoste FROM pyt_proyectos_GastosIndirectos WHERE idProyecto =" & lbid.Text, bdEmpresaServer).Rows(0)
            If Not IsDBNull(rowTotales("totalCoste")) Then
                txtTotalCosteIndirecto.Text = FormatNumber(rowTotales("totalCoste"))
            End If
            calcularCosteTotal()
        End If
    End Sub
    ''' <summary>
    ''' End date is the start plus the day count, such as start + 10 days; nothing changes without a
    ''' start date.
    ''' </summary>
    Friend Sub calcularFechaFin()
        If txtFechaInicio.Text = "" Then Exit Sub
        Dim fechaInicio As Date = txtFechaInicio.Text
        Dim fechaFin As Date = fechaInicio.AddDays(udDias.Value)
        txtFechaFin.Text = fechaFin.ToShortDateString
    End Sub

    ''' <summary>
    ''' Locks or unlocks the header fields, task buttons, day count and indirect cost box, greying
    ''' the task list while locked.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        If chBloqueo.Checked Then
            txtActividad.Enabled = False
            txtNumero.Enabled = False
            txtFecha.Enabled = False
            txtNombre.Enabled = False
            btnAñadirPartida.Enabled = False
            btnEliminarPartida.Enabled = False
            udDias.Enabled = False
            txtTotalCosteIndirecto.Enabled = False
            lvListado.BackColor = SystemColors.Control
            chBloqueo.Visible = True
        Else
            txtActividad.Enabled = True
            txtNumero.Enabled = True
            txtFecha.Enabled = True
            txtNombre.Enabled = True
            btnAñadirPartida.Enabled = True
            btnEliminarPartida.Enabled = True
            udDias.Enabled = True
            txtTotalCosteIndirecto.Enabled = True
            lvListado.BackColor = SystemColors.Window
            chBloqueo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Saves first so the budget dialog receives a project id and the current activity.
    ''' </summary>
    Private Sub btnPresupuestar_Click(sender As Object, e As EventArgs) Handles btnPresupuestar.Click
        gravar()
        With frmProyectoPresupuesto
            .cargarActividades(txtActividad.SelectedValue)
            .lbIdProyecto.Text = lbid.Text
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Click runs only on user clicks, after Checked has already toggled. Checking stores the
    ''' project's own id as idPresupuesto. Unchecking asks for confirmation and writes 0; answering
    ''' No restores the tick, which does not raise Click again.
    ''' </summary>
    Private Sub chPresupuestado_Click(sender As Object, e As EventArgs) Handles chPresupuestado.Click
        If chPresupuestado.Checked Then
            execSql("UPDATE pyt_proyectos SET idPresupuesto=" & lbid.Text & " WHERE id=" & lbid.Text, bdEmpresaServer)
        Else
            Dim resp As MsgBoxResult = MsgBox("¿Seguro que quieres quitar la asignacion al presupuesto?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso")
            If resp = MsgBoxResult.Yes Then
                execSql("UPDATE pyt_proyectos SET idPresupuesto=0 WHERE id=" & lbid.Text, bdEmpresaServer)
            Else
                chPresupuestado.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Caption and colour show whether the project is budgeted.
    ''' </summary>
    Private Sub chPresupuestado_CheckedChanged(sender As Object, e As EventArgs) Handles chPresupuestado.CheckedChanged
        If chPresupuestado.Checked Then
            chPresupuestado.ForeColor = Color.Lime
            chPresupuestado.Text = "Presupuestado"
        Else
            chPresupuestado.ForeColor = Color.White
            chPresupuestado.Text = "Pte de presupuestar"
        End If
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        eliminarTarea()
    End Sub
    ''' <summary>
    ''' After confirmation, deletes the selected task by the id in its item text and reloads the
    ''' list and totals.
    ''' </summary>
    Private Sub eliminarTarea()
        If lvListado.SelectedItems.Count <> 0 Then
            Dim resp As MsgBoxResult = MsgBox("¿Seguro que quiere eliminar la tarea seleccionada?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso")
            If resp = MsgBoxResult.Yes Then
                Dim idTarea As Integer = lvListado.SelectedItems(0).Text
                execSql("DELETE FROM pyt_proyectos_tareas WHERE id=" & idTarea, bdEmpresaServer)
                cargarPartidasProyecto()
            End If
        End If
    End Sub

    Private Sub frmEditarProyecto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        jornadaLaboral = RWEMPRESA("jornadaLaboral")
    End Sub

    ''' <summary>
    ''' Keys are ignored while locked or when the list is empty. KeyData includes modifiers, so only
    ''' Ctrl+Up and Ctrl+Down move a row.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        If Not chBloqueo.Checked AndAlso lvListado.Items.Count > 0 Then
            Select Case e.KeyData
                Case Keys.Delete
                    eliminarTarea()
                Case Keys.Control Or Keys.Up
                    MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
                Case Keys.Control Or Keys.Down
                    MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' validacion says whether the selected row is already at the edge; operacion gives its target
    ''' index. The row is removed and reinserted at that index, so a row at 2 moves to 1 on Ctrl+Up.
    ''' Only the on-screen order changes here, and cargarPartidasProyecto sorts by start date again.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim itemSeleccionado = lvListado.SelectedItems.Item(0)
        If Not validacion(itemSeleccionado.Index) Then
            ' Computed before removal; inserting at that index then gives the intended position in
            ' both directions.
            Dim newIndex = operacion(itemSeleccionado.Index)
            lvListado.Items.RemoveAt(itemSeleccionado.Index)
            lvListado.Items.Insert(newIndex, itemSeleccionado)
            lvListado.Focus()
            lvListado.Items(newIndex).Selected = True
        End If
    End Sub

End Class
