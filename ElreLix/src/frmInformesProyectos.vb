''' <summary>
''' Lists one year's execution projects, showing each project's study cost, execution cost and the
''' gap between them, filtered by activity and by free text. cargarActividades fills the activity
''' combo and preselects the row flagged principal. cargarListado queries the database and fills the
''' list view and the totals. Typing in the search box restarts a timer, so the query runs once
''' typing pauses; the year and activity controls reload only while they have focus, so values set
''' from code do not trigger a query. The print and PDF buttons pass the tbProyectos from the last
''' cargarListado call, so a listing must be loaded before either is used.
''' </summary>
Public Class frmInformesProyectos

    Dim tbProyectos As DataTable
    Dim tbActividades As DataTable

    Friend Sub cargarActividades()
        tbActividades = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' The loop selects the first row whose principal column is true and then stops; if no row
        ' is flagged, the combo keeps its default selection.
        For N = 0 To tbActividades.Rows.Count - 1
            If tbActividades.Rows(N)("principal") Then
                txtActividad.SelectedValue = tbActividades.Rows(N)("id")
                Exit For
            End If
        Next

    End Sub
    Friend Sub cargarListado()

        Dim cadAct As String = ""
        ' A selected value of 0 means all activities; any other id adds an equality filter on the
        ' project's activity.
        If txtActividad.SelectedValue <> 0 Then cadAct = "  AND p.idactividad=" & txtActividad.SelectedValue & ""
        ' Backslashes and single quotes are doubled so the text stays inside the LIKE literal; %
        ' and _ are left as they are and still act as wildcards.
        Dim cadBuscar As String = txtBuscar.Text.Replace("\", "\\").Replace("'", "''")
        ' Study cost adds indirect costs to task labour, external and material costs of the study
        ' project linked through the same budget. Execution cost adds the same four sums for the
        ' execution project. Year Y filters dates from Y-01-01 to Y-12-31. When no study project
        ' exists, py.id is null, so COALESCE makes the study cost 0.
        tbProyectos = consultar("SELECT 
    p.id, 
    p.fecha, 
    p.numero, 
    CONCAT(p.nombre, ' (', c.cif, ' ', c.nombrecomercial, ')') AS nombre, -- Aquí añado coma y alias correcto
    -- COSTE ESTUDIO
    (
         (SELECT COALESCE(SUM(pgi.coste), 0) 
          FROM pyt_proyectos_GastosIndirectos pgi 
          WHERE pgi.idProyecto = py.id) 
        + 
        (SELECT COALESCE(SUM(pt.costeManoObra), 0) 
         FROM pyt_proyectos_tareas pt 
         WHERE pt.idProyecto = py.id)
        +
        (SELECT COALESCE(SUM(pt.costeExternos), 0) 
         FROM pyt_proyectos_tareas pt 
         WHERE pt.idProyecto = py.id)
        +
        (SELECT COALESCE(SUM(pt.costeMateriales), 0) 
         FROM pyt_proyectos_tareas pt  
         WHERE pt.idProyecto = py.id)
    ) AS costeEstudio,
    -- COSTE EJECUCIÓN
    (
         (SELECT COALESCE(SUM(gi.coste), 0) 
          FROM pyt_ejecucion_proyectos_GastosIndirectos gi 
          WHERE gi.idproyectoejecucion = p.id) 
        + 
        (SELECT COALESCE(SUM(t.costeManoObra), 0) 
         FROM pyt_ejecucion_proyectos_tareas t 
         WHERE t.idproyectoejecucion = p.id)
        +
        (SELECT COALESCE(SUM(t.costeExternos), 0) 
         FROM pyt_ejecucion_proyectos_tareas t 
         WHERE t.idproyectoejecucion = p.id)
        +
        (SELECT COALESCE(SUM(t.costeMateriales), 0) 
         FROM pyt_ejecucion_proyectos_tareas t 
         WHERE t.idproyectoejecucion = p.id)
    ) AS costeEjecucion

FROM pyt_ejecucion_proyectos p
JOIN ing_clientes c ON p.idCliente = c.id
JOIN ing_presupuestos pr ON p.idPresupuesto = pr.id
LEFT JOIN pyt_proyectos py ON pr.id = py.idPresupuesto
WHERE p.fecha BETWEEN '" & udEjercicio.Value & "-01-01' AND '" & udEjercicio.Value & "-12-31' " &
" AND CONCAT(p.nombre, ' (', c.cif, ' ', c.nombrecomercial, ')') LIKE ('%" & cadBuscar & "%') " & cadAct &
"
AND p.papelera = 0", bdEmpresaServer)

        ' Clearing first keeps Items(N) aligned with row N of the table.
        lvListado.Items.Clear()
        Dim TotalEstudio As Decimal, TotalEjecucion As Decimal, TotalDesfase As Decimal
        For N = 0 To tbProyectos.Rows.Count - 1

            lvListado.Items.Add(tbProyectos.Rows(N)("id"))
            lvListado.Items(N).SubItems.Add(tbProyectos.Rows(N)("fecha"))
            lvListado.Items(N).SubItems.Add(tbProyectos.Rows(N)("numero"))
            lvListado.Items(N).SubItems.Add(tbProyectos.Rows(N)("nombre"))

            Dim CosteEstudio As Decimal = tbProyectos.Rows(N)("costeEstudio")
            lvListado.Items(N).SubItems.Add(FormatNumber(CosteEstudio))
            Dim CosteEjecucion As Decimal = tbProyectos.Rows(N)("costeEjecucion")
            lvListado.Items(N).SubItems.Add(FormatNumber(CosteEjecucion))
            ' The gap is study minus execution. For example, study 1000 and execution 1200 give
            ' -200, which is shown in red, while zero or more is shown in dark green.
            Dim Desfase As Decimal = FormatNumber(CosteEstudio - CosteEjecucion)
            lvListado.Items(N).SubItems.Add(FormatNumber(Desfase))

            If Desfase >= 0 Then
                lvListado.Items(N).ForeColor = Color.DarkGreen
            Else
                lvListado.Items(N).ForeColor = Color.Red
            End If


            ' The totals add the costs as read and the gap as computed above.
            TotalEstudio += CosteEstudio
            TotalEjecucion += CosteEjecucion
            TotalDesfase += Desfase
        Next
        lbTotalEstudio.Text = FormatNumber(TotalEstudio)
        lbTotalEjecucion.Text = FormatNumber(TotalEjecucion)
        lbTotalDesfase.Text = FormatNumber(TotalDesfase)
    End Sub
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        ' Stopping and then starting resets the countdown on each keystroke.
        tmBusqueda.Stop()
        tmBusqueda.Start()
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' The timer is stopped so one pause triggers a single reload.
        tmBusqueda.Stop()
        cargarListado()
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused Then cargarListado()
    End Sub

    Private Sub cargarInforme()

        ' With no selected row there is no id to report, so nothing opens.
        If lvListado.SelectedItems.Count = 0 Then Exit Sub

        With frmInformeProyecto
            ' The selected item's text is the project id, placed in the report form's lbId label
            ' before cargarDatos runs and the form is shown modally.
            .lbId.Text = lvListado.SelectedItems(0).Text
            .cargarDatos()
            .ShowDialog()
        End With

    End Sub
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        cargarInforme()
    End Sub


    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        listadoProyectoImprimir(tbProyectos, txtActividad.SelectedValue)
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        With sfdPdf
            .Filter = ""
            .Title = "Listado proyectos"
            .FileName = "Listado proyectos.pdf"
            ' The PDF is written only when the dialog is confirmed with a non-empty file name.
            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                listadoProyectoPdf(tbProyectos, txtActividad.SelectedValue, .FileName)
            End If
        End With
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        If udEjercicio.Focused Then cargarListado()
    End Sub


End Class
