''' <summary>
''' Lists work orders from ing_ordenestrabajo, each joined with its client and an optional vehicle.
''' The list is filtered by a date range within the chosen year, by a search text and, optionally,
''' by an activity. Adding or editing an order opens frmEditarOrdenTrabajoMecanica, and the list is
''' reloaded when it closes. An edit keeps the row index that was selected, while additions and
''' filter changes select row 0. The filter handlers run only when the changed control has focus, so
''' values set from code do not reload the list.
''' </summary>
Public Class frmListadoOrdenesTrabajo
    Dim filtrado As DataTable

    Friend Sub cargarActividades()
        cargarComboActividades(txtActividad, True)
    End Sub

    ''' <summary>
    ''' Órdenes de trabajo de las fechas elegidas; deja seleccionada la fila indicada.
    ''' </summary>
    Friend Sub cargarListado(fila As Integer)
        Dim sql As String = "SELECT o.id, o.fecha, CONCAT(o.numero, IFNULL(o.serie,'')) numero, TRIM(CONCAT(c.nombre,' ',c.apellido1,' ',c.apellido2)) cliente, CONCAT(v.matricula,' ',v.marca,' ',v.modelo) vehiculo, o.concepto, o.total, o.idactividad " &
            "FROM ing_ordenestrabajo o JOIN ing_clientes c ON o.idcliente=c.id LEFT JOIN ing_clientes_vehiculos v ON o.idVehiculo=v.id " &
            "WHERE o.fecha BETWEEN @p0 AND @p1 AND CONCAT(o.numero,' ',c.cif,' ',c.nombre,' ',c.apellido1,' ',c.apellido2,' ',IFNULL(v.matricula,''),' ',IFNULL(o.concepto,'')) LIKE @p2"
        ' An empty or zero SelectedValue gives Val 0 and means all activities; @p3 is still passed
        ' to consultar but is not used in the SQL.
        If Val(txtActividad.SelectedValue & "") <> 0 Then sql &= " AND o.idactividad=@p3"
        ' Each bound is the dd/MM text of its box plus the year, so 01/03 becomes 01/03/ followed
        ' by udEjercicio's value, and CDate then parses it.
        filtrado = consultar(sql & " ORDER BY o.fecha, o.numero", bdEmpresaServer, CDate(txtDesdeFecha.Text & "/" & udEjercicio.Value), CDate(txtHastaFecha.Text & "/" & udEjercicio.Value),
                             "%" & txtBuscar.Text & "%", Val(txtActividad.SelectedValue & ""))
        llenarListado(lvListado, filtrado, "fecha", "numero", "cliente", "vehiculo", "concepto", "total")
        ' The old index is reselected only if the reloaded list still has that many rows, for
        ' example when the edited order no longer matches the filters.
        If fila < lvListado.Items.Count Then lvListado.Items(fila).Selected = True : lvListado.EnsureVisible(fila)
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        Dim fila As Integer = lvListado.SelectedIndices(0)
        With frmEditarOrdenTrabajoMecanica
            .lbid.Text = id
            ' The dialog's activity list starts on the order's own idactividad, which is looked up
            ' by id in the table that is already loaded.
            .cargarActividades(filtrado.Select("id=" & id)(0)("idactividad"))
            .cargarDatos()
            .ShowDialog()
        End With
        cargarListado(fila)
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarOrdenTrabajoMecanica
            .cargarActividades(Val(txtActividad.SelectedValue & ""))
            .lbejercicio.Text = "/" & udEjercicio.Value
            .txtFecha.Text = Format(Date.Now, "dd/MM")
            ' The VAT choices depend on the date, which is built from today's day and month plus
            ' lbejercicio; lbejercicio already starts with the slash.
            CargarComboIvas(.txtIvaOrden, CDate(.txtFecha.Text & .lbejercicio.Text), "")
            CargarComboIvas(.txtIvaMaterial, CDate(.txtFecha.Text & .lbejercicio.Text), "")
            .numeroOrdenTrabajo()
            .ShowDialog()
        End With
        cargarListado(0)
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged, udEjercicio.ValueChanged
        If CType(sender, Control).Focused Then
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, udEjercicio.Value)
            cargarListado(0)
        End If
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged, txtBuscar.TextChanged
        If CType(sender, Control).Focused Then cargarListado(0)
    End Sub

    Private Sub frmListadoOrdenesTrabajo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
