''' <summary>
''' Lists proforma invoices between two day/month boxes of the chosen year, filtered by series,
''' activity and a search on number or customer, and opens the proforma editor. desde and hasta join
''' those boxes with the year, and both cargarSeries and cargarListado depend on them, so the boxes
''' must hold valid day/month text first. A change of month or year refills the date boxes, rebuilds
''' the series list for the new range, resets the series to "Todas" and then reloads, in that order.
''' Other filter changes only reload.
''' </summary>
Public Class frmListadoProformas
    Dim filtrado As DataTable

    Friend Sub cargarActividades()
        cargarComboActividades(txtActividad, True)
    End Sub

    Friend Sub fechasMes()
        FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, udEjercicio.Value)
    End Sub

    Private Function desde() As Date
        ' The box holds day/month (for example "15/03"), and appending "/" plus the year lets
        ' CDate parse a full date in the current culture. Empty or invalid text makes CDate throw.
        Return CDate(txtDesdeFecha.Text & "/" & udEjercicio.Value)
    End Function

    Private Function hasta() As Date
        Return CDate(txtHastaFecha.Text & "/" & udEjercicio.Value)
    End Function

    Friend Sub cargarSeries()
        txtSerie.Items.Clear()
        txtSerie.Items.Add("Todas")
        ' Only series used by proformas in the current date range and not in the bin are offered,
        ' so the list changes whenever the range does.
        For Each fila As DataRow In consultar("SELECT DISTINCT serie FROM ing_proformas WHERE fecha BETWEEN @p0 AND @p1 AND papelera=0 ORDER BY serie", bdEmpresaServer, desde, hasta).Rows
            ' NULL and empty series are skipped, so proformas without a series can only be listed
            ' under "Todas".
            If Not IsDBNull(fila("serie")) AndAlso fila("serie") <> "" Then txtSerie.Items.Add(fila("serie"))
        Next
    End Sub

    ''' <summary>
    ''' txtSujeto elige si se busca por cliente o por número; txtTipoBusqueda si el texto va al
    ''' principio ("orden alfabetico") o en cualquier parte ("contenido").
    ''' </summary>
    Friend Sub cargarListado()
        ' "Número" searches number plus series. Anything else searches cif plus customer, the same
        ' text shown in the cliente column.
        Dim campo As String = If(txtSujeto.Text = "Número", "CONCAT(numero, IFNULL(serie,''))", "CONCAT(cif,' ',cliente)")
        Dim sql As String = "SELECT id, fecha, CONCAT(numero, IFNULL(serie,'')) numero, CONCAT(cif,' ',cliente) cliente, obra, base, total, IF(facturado, 'Facturada', '') facturado, idactividad FROM ing_proformas " &
            "WHERE papelera=0 AND fecha BETWEEN @p0 AND @p1 AND " & campo & " LIKE @p2"
        ' Both "Todas" and an empty box mean no series filter.
        If txtSerie.Text <> "Todas" And txtSerie.Text <> "" Then sql &= " AND serie=@p3"
        If Val(txtActividad.SelectedValue & "") <> 0 Then sql &= " AND idactividad=@p4"
        ' The series and activity values are always sent as the fourth and fifth parameters, so
        ' @p3 and @p4 match them even when the SQL leaves one out.
        filtrado = consultar(sql & " ORDER BY fecha, numero", bdEmpresaServer, desde, hasta, If(txtTipoBusqueda.Text = "contenido", "%", "") & txtBuscar.Text & "%", txtSerie.Text, Val(txtActividad.SelectedValue & ""))
        llenarListado(lvListado, filtrado, "fecha", "numero", "cliente", "obra", "base", "total", "facturado")
    End Sub

    Private Sub modificar()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        With frmEditarProforma
            .Text = "Modificar proforma"
            .lbidProforma.Text = id
            .cargarActividades(filtrado.Select("id=" & id)(0)("idactividad"))
            ' The editor gets its activity and series lists before cargarProforma fills the
            ' proforma's data.
            .cargarSeries()
            .cargarProforma("alfabetico")
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        If Val(txtActividad.SelectedValue & "") = 0 Then MsgBox("Situese en una actividad", MsgBoxStyle.Information, "Aviso") : Exit Sub
        With frmEditarProforma
            .Text = "Nueva proforma"
            .lbejercicio.Text = "/" & udEjercicio.Value
            .txtFecha.Text = If(udEjercicio.Value = Date.Now.Year, Format(Date.Now, "dd/MM"), If(udEjercicio.Value < Date.Now.Year, "31/12", "01/01"))
            .cargarActividades(Val(txtActividad.SelectedValue & ""))
            .cargarSeries()
            .numeroProforma()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        modificar()
    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged, udEjercicio.ValueChanged
        If CType(sender, Control).Focused Then
            fechasMes()
            cargarSeries()
            ' After the series list is rebuilt, the selection is reset to "Todas" so that a series
            ' missing from the new range does not keep filtering.
            txtSerie.Text = "Todas"
            cargarListado()
        End If
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles txtSerie.SelectedIndexChanged, txtSujeto.SelectedIndexChanged, txtTipoBusqueda.SelectedIndexChanged, txtActividad.SelectedIndexChanged, txtBuscar.TextChanged
        If CType(sender, Control).Focused Then cargarListado()
    End Sub

    Private Sub frmListadoProformas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub
End Class
