''' <summary>
''' Lists one calendar year's non-deleted projects with their cost totals, and from that list
''' creates, edits, soft-deletes and duplicates projects through frmEditarProyecto. cargarListado is
''' the central refresh: it queries the year chosen in udEjercicio, rebuilds lvListado, and runs
''' again after each modal dialog closes or a deletion. Each list item's text is the project id,
''' which the edit, delete and duplicate paths read back from the selection. Duplication runs on
''' bgwDuplicarTarea while frmProgreso shows progress, and its completion handler opens the new copy
''' for editing. cargarActividades fills the activity combo whose selected value seeds a new
''' project.
''' </summary>
Public Class frmListadoProyectos
    Dim tbActividades As DataTable
    Dim tbProyectos As DataTable
    Friend Sub cargarActividades()

        tbActividades = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' Preselects the first activity flagged principal; if no row has the flag, the combo keeps
        ' whatever selection data binding gave it.
        For f = 0 To tbActividades.Rows.Count - 1
            If tbActividades.Rows(f)("principal") Then
                txtActividad.SelectedValue = tbActividades.Rows(f)("id")
                Exit For
            End If
        Next
    End Sub
    Friend Sub cargarListado()
        Dim ejercicio As Integer = Convert.ToInt32(udEjercicio.Value)
        ' Each correlated subquery sums one cost column for the project. COALESCE turns a project
        ' with no matching rows into 0 instead of NULL, so the CDec calls below never receive
        ' DBNull. For year 2024 the filter spans '2024-01-01' to '2024-12-31'.
        tbProyectos = consultar("SELECT 
    p.*, 
    (SELECT COALESCE(SUM(gi.coste), 0) 
     FROM pyt_proyectos_GastosIndirectos gi 
     WHERE gi.idProyecto = p.id) AS totalCostesIndirectos,

    (SELECT COALESCE(SUM(t.costeManoObra), 0) 
     FROM pyt_proyectos_tareas t 
     WHERE t.idProyecto = p.id) AS totalCosteManoObra,

    (SELECT COALESCE(SUM(t.costeExternos), 0) 
     FROM pyt_proyectos_tareas t 
     WHERE t.idProyecto = p.id) AS totalCosteExternos,

    (SELECT COALESCE(SUM(t.costeMateriales), 0) 
     FROM pyt_proyectos_tareas t 
     WHERE t.idProyecto = p.id) AS totalCosteMateriales
FROM pyt_proyectos p
WHERE p.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' 
  AND p.papelera = 0", bdEmpresaServer)

        lvListado.Items.Clear()
        ' The list is cleared first and items are added in row order, so Items(f) is the item for
        ' row f. Columns run id, fecha, numero, nombre, the four cost totals, then their sum.
        For f = 0 To tbProyectos.Rows.Count - 1
            With tbProyectos.Rows(f)
                lvListado.Items.Add(.Item("id"))
                lvListado.Items(f).SubItems.Add(.Item("fecha"))
                lvListado.Items(f).SubItems.Add(.Item("numero"))
                lvListado.Items(f).SubItems.Add(.Item("nombre"))
            End With

            ' Coste Indirectos
            Dim costeIndirectos As Decimal = CDec(tbProyectos.Rows(f)("totalCostesIndirectos"))
            lvListado.Items(f).SubItems.Add(FormatNumber(costeIndirectos))

            ' Coste Mano de Obra
            Dim costeManoObra As Decimal = CDec(tbProyectos.Rows(f)("totalCosteManoObra"))
            lvListado.Items(f).SubItems.Add(FormatNumber(costeManoObra))

            ' Coste Externos
            Dim costeExternos As Decimal = CDec(tbProyectos.Rows(f)("totalCosteExternos"))
            lvListado.Items(f).SubItems.Add(FormatNumber(costeExternos))

            ' Coste Materiales
            Dim costeMateriales As Decimal = CDec(tbProyectos.Rows(f)("totalCosteMateriales"))
            lvListado.Items(f).SubItems.Add(FormatNumber(costeMateriales))

            ' The total is the plain sum of the four columns, e.g. 100 + 250 + 0 + 50 gives 400.
            Dim totalCostes As Decimal = costeIndirectos + costeManoObra + costeExternos + costeMateriales
            lvListado.Items(f).SubItems.Add(FormatNumber(totalCostes))

            ' Projects linked to a budget (idPresupuesto other than 0) are shown in bold dark
            ' green.
            If tbProyectos.Rows(f)("idPresupuesto") <> 0 Then
                lvListado.Items(f).ForeColor = Color.DarkGreen
                lvListado.Items(f).Font = New Font(lvListado.Font, FontStyle.Bold)
            End If
        Next
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarProyecto
            .Text = "Nuevo proyecto"
            .lbejercicio.Text = "/" & udEjercicio.Value

            ' The default date depends on the chosen year. A past year gets 31/12, the current
            ' year gets today's day/month, and a future year gets 01/01. lbejercicio shows "/year"
            ' beside it.
            If CDbl(udEjercicio.Value) < Format(Date.Now, "yyyy") Then
                .txtFecha.Text = "31/12"
            End If

            If CDbl(udEjercicio.Value) = Format(Date.Now, "yyyy") Then
                .txtFecha.Text = Format(Date.Now, "dd/MM")
            End If

            If CDbl(udEjercicio.Value) > Format(Date.Now, "yyyy") Then
                .txtFecha.Text = "01/01"
            End If
            ' The activity selected here is handed to the dialog, and numeroProyecto runs before
            ' ShowDialog so the dialog opens with both already set.
            .cargarActividades(txtActividad.SelectedValue)
            .numeroProyecto()
            .ShowDialog()
        End With
        ' ShowDialog blocks until the editor closes, so this reload picks up whatever was saved.
        cargarListado()
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificarProyecto()
    End Sub
    ''' <summary>
    ''' For editing, lbid is set before cargarProyecto runs. The lock box starts checked, and
    ''' chPresupuestado is made visible only on this path.
    ''' </summary>
    Private Sub modificarProyecto()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim idx As Integer = lvListado.SelectedIndices(0)
        With frmEditarProyecto
            .cargarActividades(0)
            .lbid.Text = lvListado.Items(idx).Text
            .cargarProyecto()
            .chBloqueo.Checked = True
            .chPresupuestado.Visible = True
            .ShowDialog()
        End With
        cargarListado()
    End Sub
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarProyecto()
    End Sub
    Private Sub frmListadoProyectos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminarProyecto()
    End Sub
    Private Sub eliminarProyecto()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        ' The item text is converted to Integer by implicit conversion.
        Dim id As Integer = lvListado.SelectedItems(0).Text
        If MsgBox("¿Seguro que deseas eliminar el proyecto seleccionado?", vbYesNo + vbInformation, "Aviso") = vbYes Then
            ' Deletion only sets papelera, and the listing query excludes rows where it is set, so
            ' the project disappears from the list but its row stays.
            execSql("UPDATE pyt_proyectos SET papelera=True " & " WHERE id=" & id & "", bdEmpresaServer)
            cargarListado()
        End If
    End Sub
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Reloads only when the user is interacting with the control, so value changes made while
        ' it lacks focus do not trigger a query.
        If udEjercicio.Focused = True Then
            cargarListado()
        End If
    End Sub

    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click
        ' RunWorkerAsync throws if the worker is already running, so a second click during a
        ' duplication is ignored.
        If bgwDuplicarTarea.IsBusy Then Exit Sub
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim idx As Integer = lvListado.SelectedIndices(0)
        If MsgBox("¿Quieres duplicar el proyecto seleccionado?", vbYesNo + vbInformation, "Aviso") = vbYes Then
            Dim id As Integer = lvListado.Items(idx).Text

            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = 4
            bgwDuplicarTarea.RunWorkerAsync(id)
        End If
    End Sub
    Private Sub bgwDuplicarTarea_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwDuplicarTarea.DoWork
        Try
            ' duplicar returns the new project's id. Any exception is mapped to -1, which the
            ' completion handler treats as failure.
            Dim id As Integer = duplicar(e.Argument, bgwDuplicarTarea)
            e.Result = id
        Catch ex As Exception
            e.Result = -1
        End Try
    End Sub

    Private Sub bgwDuplicarTarea_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwDuplicarTarea.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwDuplicarTarea_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwDuplicarTarea.RunWorkerCompleted
        frmProgreso.Close()
        ' Runs on the UI thread after the worker ends. On success it loads the copy into the
        ' editor the same way the edit path does, but without changing the lock or budget
        ' controls.
        If e.Result = -1 Then
            MsgBox("Error al duplicar el proyecto.", vbCritical, "Error")
        Else
            Dim id As Integer = e.Result
            With frmEditarProyecto
                .cargarActividades(0)
                .lbid.Text = id.ToString
                .cargarProyecto()
                .ShowDialog()
            End With
            cargarListado()
        End If
    End Sub
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarProyecto()
        End Select
    End Sub

    Private Sub frmListadoProyectos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
