''' <summary>
''' Shows the project executions dated within the year chosen in udEjercicio, each with its client
''' and four summed cost columns plus their total, and lets the user add, edit or soft-delete them.
''' cargarListado runs one query into tbProyectos and rebuilds lvListado row by row, so list item i
''' always matches table row i. Adding and editing open frmEditarEjecucionProyecto modally and then
''' reload the list. Deletion marks the row with papelera, which the query's filter then hides.
''' </summary>
Public Class frmListadoEjecucionProyectos
    ''' <summary>
    ''' Bound as the DataSource of the txtActividad combo, so it stays referenced for as long as the
    ''' combo shows it.
    ''' </summary>
    Dim tbActividades As DataTable
    Dim tbProyectos As DataTable
    Friend Sub cargarActividades()
        Me.tbActividades = modFunciones_comunes.cargarActividades(True)

        txtActividad.DataSource = Me.tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        ' Selects the first activity whose principal flag is true and stops there. If no row is
        ' flagged, the combo keeps whatever item the binding selected.
        For i As Integer = 0 To Me.tbActividades.Rows.Count - 1
            If CBool(Me.tbActividades.Rows(i)("principal")) Then
                txtActividad.SelectedValue = Me.tbActividades.Rows(i)("id")
                Exit Sub
            End If
        Next i
    End Sub

    Friend Sub cargarListado()

        ' Necesitamos obtener los proyectos con la suma de los diversos costes 
        ' asociados 

        ' Como optimización de las consultas, sólo vamos a traer aquellos proyectos
        ' que estén relacionados con el ejercicio seleccionado

        Dim ejercicio As Integer = Convert.ToInt32(udEjercicio.Value)

        ' Each total is a correlated subquery wrapped in COALESCE, so a project with no tasks or
        ' indirect costs gets 0 instead of NULL, which CDec below could not convert. For an
        ' exercise of 2000 the range becomes '2000-01-01' to '2000-12-31', and BETWEEN includes
        ' both ends. The inner JOIN drops projects whose idCliente has no client row. papelera = 0
        ' hides rows soft-deleted by eliminarEjecucion.
        Me.tbProyectos = modConexionServer.consultar("SELECT 
            p.*, 
            c.cif, 
            c.nombrecomercial,
            (SELECT COALESCE(SUM(gi.coste), 0) 
             FROM pyt_ejecucion_proyectos_GastosIndirectos gi 
             WHERE gi.idproyectoejecucion = p.id) AS totalCostesIndirectos,

            (SELECT COALESCE(SUM(t.costeManoObra), 0) 
             FROM pyt_ejecucion_proyectos_tareas t 
             WHERE t.idproyectoejecucion = p.id) AS totalCosteManoObra,

            (SELECT COALESCE(SUM(t.costeExternos), 0) 
             FROM pyt_ejecucion_proyectos_tareas t 
             WHERE t.idproyectoejecucion = p.id) AS totalCosteExternos,

            (SELECT COALESCE(SUM(t.costeMateriales), 0) 
             FROM pyt_ejecucion_proyectos_tareas t 
             WHERE t.idproyectoejecucion = p.id) AS totalCosteMateriales
        FROM pyt_ejecucion_proyectos p
        JOIN ing_clientes c ON p.idCliente = c.id
        WHERE p.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' 
        AND p.papelera = 0", modConexionServer.bdEmpresaServer)

        lvListado.Items.Clear()


        ' Items(i) addressing relies on the Clear above, so the index of each newly added item
        ' equals the row index.
        For i As Integer = 0 To Me.tbProyectos.Rows.Count - 1

            ' The id becomes the item's text, which modificarProyecto and eliminarEjecucion read
            ' back to identify the project.
            lvListado.Items.Add(Me.tbProyectos.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(Me.tbProyectos.Rows(i)("fecha"))
            lvListado.Items(i).SubItems.Add(Me.tbProyectos.Rows(i)("numero"))
            lvListado.Items(i).SubItems.Add(Me.tbProyectos.Rows(i)("nombre"))
            lvListado.Items(i).SubItems.Add(Me.tbProyectos.Rows(i)("cif") & "  " & Me.tbProyectos.Rows(i)("nombrecomercial"))

            ' Costes indirectos 
            Dim costeIndirecto As Decimal = CDec(Me.tbProyectos.Rows(i)("totalCostesIndirectos"))
            lvListado.Items(i).SubItems.Add(FormatNumber(costeIndirecto, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

            ' Coste manos de obra 
            Dim costeManoDeObra As Decimal = CDec(Me.tbProyectos.Rows(i)("totalCosteManoObra"))
            lvListado.Items(i).SubItems.Add(FormatNumber(costeManoDeObra, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

            ' Coste externos
            Dim costeExternos As Decimal = CDec(Me.tbProyectos.Rows(i)("totalCosteExternos"))
            lvListado.Items(i).SubItems.Add(FormatNumber(costeExternos, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

            ' Coste materiales
            Dim costeMateriales As Decimal = CDec(Me.tbProyectos.Rows(i)("totalCosteMateriales"))
            lvListado.Items(i).SubItems.Add(FormatNumber(costeMateriales, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

            ' Total costes
            Dim totalCostes As Decimal = costeIndirecto + costeManoDeObra + costeExternos + costeMateriales
            lvListado.Items(i).SubItems.Add(FormatNumber(totalCostes, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))


            ' Projects linked to an invoice, meaning a nonzero idFactura, are drawn in bold dark
            ' green.
            If Me.tbProyectos.Rows(i)("idFactura") <> 0 Then
                lvListado.Items(i).ForeColor = Color.DarkGreen
                lvListado.Items(i).Font = New Font(lvListado.Font, FontStyle.Bold)
            End If

        Next i
    End Sub

    Private Sub btnAñadir_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadir.Click
        Dim form As frmEditarEjecucionProyecto

        ' Uses the Visual Basic default instance of the edit form rather than creating a new one
        ' with New.
        form = frmEditarEjecucionProyecto

        form.Text = "Nueva ejecución proyecto"
        form.lbejercicio.Text = "/" & udEjercicio.Value
        ' The suggested day/month depends on the exercise: an earlier year gets 31/12, the current
        ' year gets today's day and month, and a later year gets 01/01. lbejercicio above supplies
        ' the year part.
        If udEjercicio.Value < Format(Date.Now, "yyyy") Then form.txtFecha.Text = "31/12"
        If udEjercicio.Value = Format(Date.Now, "yyyy") Then form.txtFecha.Text = Format(Date.Now, "dd/MM")
        If udEjercicio.Value > Format(Date.Now, "yyyy") Then form.txtFecha.Text = "01/01"
        form.cargarActividades(txtActividad.SelectedValue)
        form.numeroProyecto()
        form.ShowDialog()
        form = Nothing

        ' Reloads after the dialog closes so a newly saved project appears in the list.
        cargarListado()

    End Sub

    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click
        modificarProyecto()
    End Sub
    Private Sub modificarProyecto()
        If lvListado.SelectedItems.Count <> 0 Then
            ' Only the first selected item is edited, even when several are selected.
            Dim fila As Integer = lvListado.SelectedIndices(0)

            Dim form As frmEditarEjecucionProyecto
            form = frmEditarEjecucionProyecto
            form.cargarActividades(0)
            form.lbid.Text = lvListado.Items(fila).Text
            form.cargarProyecto()
            ' Unlike a new project, an existing one opens locked and shows the invoiced checkbox.
            form.chBloqueo.Checked = True
            form.chFacturado.Visible = True
            form.ShowDialog()
            cargarListado()
        End If
    End Sub


    Private Sub lvListado_DoubleClick(sender As Object, e As System.EventArgs) Handles lvListado.DoubleClick
        modificarProyecto()
    End Sub

    Private Sub frmListadoProyectos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminar.Click
        eliminarEjecucion()
    End Sub
    Private Sub eliminarEjecucion()
        If lvListado.SelectedItems.Count <> 0 Then

            Dim id As Integer
            ' The item text holds the project id and is implicitly converted to Integer.
            id = lvListado.SelectedItems(0).Text

            If MsgBox("¿Seguro que deseas eliminar el proyecto seleccionado?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = vbYes Then

                ' Soft delete: the row stays in the table, and cargarListado's papelera = 0 filter
                ' stops showing it.
                modConexionServer.execSql("UPDATE pyt_ejecucion_proyectos SET papelera=True  WHERE id=" & id & "", modConexionServer.bdEmpresaServer)
                Call cargarListado()
            End If
        End If

    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As System.EventArgs) Handles udEjercicio.ValueChanged
        ' Reloads only when the user is changing the value, so a ValueChanged raised while the
        ' control lacks focus does not run the query.
        If udEjercicio.Focused = True Then cargarListado()
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            ' Key code 46 is Delete, so pressing it on the list goes through the same confirmation
            ' as the delete button.
            Case 46 ' Suprimir
                eliminarEjecucion()
        End Select
    End Sub

    ''' <summary>
    ''' Nothing runs on load, so the list fills only when cargarListado is called.
    ''' </summary>
    Private Sub frmListadoEjecucionProyectos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
