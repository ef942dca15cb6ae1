''' <summary>
''' Lists sales orders for one year, or for one month of it, filtered by customer text, served or
''' pending state and activity, and opens the order editor to add or change an order. cargarListado
''' runs the query into filtrado and fills lvListado. modificar reads the selected order's activity
''' back from filtrado, so filtrado must already be loaded. After each editor dialog the list is
''' reloaded. Filter events reload only when the control that raised them has focus, so values set
''' from code run no query.
''' </summary>
Public Class frmListadoPedidos
    Dim filtrado As DataTable

    Friend Sub cargarActividades()
        cargarComboActividades(txtActividad, True)
    End Sub

    ''' <summary>
    ''' Pedidos del mes (o del ejercicio si no hay mes) por cliente, situación y actividad.
    ''' </summary>
    Friend Sub cargarListado()
        Dim desde As New Date(udEjercicio.Value, 1, 1), hasta As New Date(udEjercicio.Value, 12, 31)
        ' IndexOf gives the item's position in the month combo. Only a position above zero narrows
        ' the range to one month, so position 0, or text not in the list (-1), keeps the whole
        ' year.
        Dim mes As Integer = txtMes.Items.IndexOf(txtMes.Text)
        If mes > 0 Then
            desde = New Date(udEjercicio.Value, mes, 1)
            ' Month 2 gives the first of February up to one day before the first of March, so the
            ' month length and leap years come out right without special cases.
            hasta = desde.AddMonths(1).AddDays(-1)
        End If
        Dim sql As String = "SELECT p.id, p.fecha, CONCAT(p.numero, IFNULL(p.serie,'')) numero, TRIM(CONCAT(c.cif,' ',c.nombre,' ',c.apellido1,' ',c.apellido2)) cliente, l.nombrecomercial, p.base, p.total, p.estado, p.idactividad " &
            "FROM ing_pedidos p JOIN ing_clientes c ON p.idcliente=c.id LEFT JOIN ing_clientes_locales l ON p.idclientelocal=l.id " &
            "WHERE p.fecha BETWEEN @p0 AND @p1 AND CONCAT(c.cif,' ',c.nombre,' ',c.apellido1,' ',c.apellido2,' ',IFNULL(l.nombrecomercial,'')) LIKE @p2"
        If txtSituacion.Text = "Servidos" Then sql &= " AND p.estado='SERVIDO'"
        ' IFNULL counts orders with no state as pending; a plain <> would drop rows whose estado
        ' is NULL.
        If txtSituacion.Text = "Pendientes" Then sql &= " AND IFNULL(p.estado,'')<>'SERVIDO'"
        ' Val of an empty selection is 0, which adds no condition. The activity value is still
        ' passed as the fourth parameter, so @p3 keeps its position.
        If Val(txtActividad.SelectedValue & "") <> 0 Then sql &= " AND p.idactividad=@p3"
        ' In "contenido" mode the leading % matches the text anywhere in the customer string; in
        ' any other mode it must match from the start.
        filtrado = consultar(sql & " ORDER BY p.fecha, p.numero", bdEmpresaServer, desde, hasta, If(txtTipoBusqueda.Text = "contenido", "%", "") & txtBuscar.Text & "%", Val(txtActividad.SelectedValue & ""))
        llenarListado(lvListado, filtrado, "fecha", "numero", "cliente", "nombrecomercial", "base", "total", "estado")
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmEditarPedido
            .lbidPedido.Text = id
            ' The id comes from the listed rows, so filtrado holds it, and (0) takes that row's
            ' activity for the editor.
            .cargarActividades(filtrado.Select("id=" & id)(0)("idactividad"))
            .cargarPedido()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarPedido
            .cargarActividades(Val(txtActividad.SelectedValue & ""))
            .lbejercicio.Text = "/" & udEjercicio.Value
            ' Default date: today if the chosen year is the current one, 31/12 for a past year,
            ' 01/01 for a future one. Only day and month are set because lbejercicio carries the
            ' year.
            .txtFecha.Text = If(udEjercicio.Value = Date.Now.Year, Format(Date.Now, "dd/MM"), If(udEjercicio.Value < Date.Now.Year, "31/12", "01/01"))
            .numeroPedido()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged, txtMes.SelectedIndexChanged, txtSituacion.SelectedIndexChanged, txtTipoBusqueda.SelectedIndexChanged, txtActividad.SelectedIndexChanged, txtBuscar.TextChanged
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListadoPedidos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
