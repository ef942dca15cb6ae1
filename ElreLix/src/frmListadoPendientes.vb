''' <summary>
''' Lists the pending rows of ing_clientes_pendientes with their client, filtered by the selected
''' actividad, in lvListado, and shows their summed total. cargarListaPartidas builds a single query
''' from the actividad combo and the sqlOrden field, and column clicks change that field before
''' reloading. Clicking a row copies its id into lbId, which both modificarPartida and the delete
''' handler need. Adding and modifying both open frmEditarPendiente modally. Element 1 of the
''' comma-split permission string from traducirPermiso on the active user's permisoIngresos controls
''' the add and delete buttons here and editing in the edit form.
''' </summary>
Public Class frmListadoPendientes

    Dim rwActividad As DataRow
    ''' <summary>
    ''' Data source for the txtActividad combo, filled by cargarActividades.
    ''' </summary>
    Dim tbActividades As DataTable
    Private Sub btnAñadirPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadirPartida.Click
        ' Prepares the edit form for a new row before showing it: the current actividad, today's
        ' date as dd/MM/yyyy, and its iva and retention lists.
        With frmEditarPendiente
            .cargarActividades(txtActividad.SelectedValue)

            .txtFecha.Text = Format(DateTime.Now, "dd/MM/yyyy")

            .cargarIvasRetenciones()


            .ShowDialog()
        End With


    End Sub
    ''' <summary>
    ''' Shared between lvListado_ColumnClick, which replaces it, and cargarListaPartidas, which
    ''' appends it as the last clause of the query.
    ''' </summary>
    Dim sqlOrden As String = " ORDER BY p.fecha, p.id"

    Sub cargarListaPartidas()

        ' Today's date picks the single ivas row whose desde–hasta range contains it.
        Dim sFechaActual As String = formatoFechaDb(Date.Now.ToShortDateString)
        Dim filtroActividad As String = ""
        Dim idActividad As Integer = txtActividad.SelectedValue

        ' A value of 0 or below adds no WHERE clause, so rows from every actividad are listed.
        If idActividad > 0 Then
            filtroActividad = " WHERE p.idactividad=" & idActividad & " "
        End If

        ' The CASE turns the text in p.iva into the matching rate column of the ivas row. For
        ' example, 'REDUCIDO' reads i.ivareducido, while 'EXENTO' or any unlisted value gives 0.
        ' The LEFT JOIN keeps rows that have no matching ivas row, and for those valorIva is
        ' DBNull.
        Dim dtListado As DataTable = consultar("SELECT  p.*,  CONCAT(c.cif,' ', c.nombre, ' ', c.apellido1, ' ', c.apellido2) AS cliente, " &
        " CASE p.iva " &
        "   WHEN 'GENERAL' THEN i.ivanormal " &
        "   WHEN 'REDUCIDO' THEN i.ivareducido " &
        "   WHEN 'SUPERREDUCIDO' THEN i.ivasuperreducido " &
        "   WHEN 'ENERGIA' THEN i.ivaenerigia " &
        "   WHEN 'AGRARIA' THEN i.ivaagraria " &
        "   WHEN 'AUX1' THEN i.ivaaux1 " &
        "   WHEN 'AUX2' THEN i.ivaaux2 " &
        "   WHEN 'EXENTO' THEN 0 " &
        "   ELSE 0 " &
        " END AS valorIva " &
        "FROM ing_clientes c " &
        "INNER JOIN ing_clientes_pendientes p ON c.id = p.idcliente " &
        "LEFT JOIN " & USUARIOSERVIDOR & "_god_comun.ivas i " &
        "ON i.desde <= '" & sFechaActual & "' AND i.hasta >= '" & sFechaActual & "' " & filtroActividad & " " & sqlOrden, bdEmpresaServer)

        ' The list is cleared first, so index y is also the index of the ListViewItem added in
        ' each pass.
        lvListado.Items.Clear()

        Dim totalListado As Decimal = 0


        Dim y As Integer
        For y = 0 To dtListado.Rows.Count - 1

            ' Column 0 holds the row id, which lvListado_Click reads back as the item Text.
            lvListado.Items().Add(dtListado.Rows(y)("id"))
            lvListado.Items(y).SubItems.Add(dtListado.Rows(y)("fecha"))
            lvListado.Items(y).SubItems.Add(dtListado.Rows(y)("idcliente"))
            lvListado.Items(y).SubItems.Add(dtListado.Rows(y)("cliente"))
            lvListado.Items(y).SubItems.Add(dtListado.Rows(y)("concepto"))
            ' Zero amounts are shown as blank cells rather than as 0,00.
            lvListado.Items(y).SubItems.Add(If(dtListado.Rows(y)("cantidad") <> 0, FormatNumber(dtListado.Rows(y)("cantidad")), ""))
            lvListado.Items(y).SubItems.Add(If(dtListado.Rows(y)("precio") <> 0, FormatNumber(dtListado.Rows(y)("precio")), ""))
            lvListado.Items(y).SubItems.Add(If(dtListado.Rows(y)("subtotal") <> 0, FormatNumber(dtListado.Rows(y)("subtotal")), ""))
            lvListado.Items(y).SubItems.Add(If(dtListado.Rows(y)("dto") <> 0, FormatNumber(dtListado.Rows(y)("dto")), ""))

            Dim total As Decimal = dtListado.Rows(y)("total")

            lvListado.Items(y).SubItems.Add(If(total <> 0, FormatNumber(total), ""))

            ' DBNull comes from the LEFT JOIN when no ivas range covers today, and it is shown
            ' blank.
            Dim iva As Decimal = If(IsDBNull(dtListado.Rows(y)("valorIva")), 0D, CDec(dtListado.Rows(y)("valorIva")))
            lvListado.Items(y).SubItems.Add(If(iva <> 0, FormatNumber(iva), ""))


            Dim retencion As String = dtListado.Rows(y)("retencion")
            lvListado.Items(y).SubItems.Add(If(retencion <> "", FormatNumber(retencion), ""))

            ' Only total is summed. For example, rows of 100 and 50.5 give 150.50 in lbTotal.
            totalListado += total

        Next

        lbTotal.Text = FormatNumber(totalListado)

    End Sub


    Private Sub btnModificarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub

    Friend Sub cargarActividades()


        ' After binding, the first row marked principal becomes the selection, and the loop stops
        ' at that row. If no row is marked, the combo keeps its default selection.
        tbActividades = modFunciones_comunes.cargarActividades(True)

        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        Dim i As Integer

        For i = 0 To tbActividades.Rows.Count - 1 Step 1

            If tbActividades.Rows(i)("principal") Then
                txtActividad.SelectedValue = tbActividades.Rows(i)("id")
                Exit Sub
            End If


        Next

    End Sub

    Sub modificarPartida()


        ' lbId is filled only by lvListado_Click, so a row must have been clicked first.
        If lbId.Text = "" Then
            MsgBox("Seleccione la partida que desea modificar", vbInformation, "Aviso")
            Exit Sub
        End If


        Dim frmEdit As frmEditarPendiente = frmEditarPendiente
        With frmEdit
            .cargarActividades(txtActividad.SelectedValue)
            .lbidpartida.Text = lbId.Text
            .modificar()

            ' Element 1 of the permission list controls whether the edit group and the accept
            ' button are available.
            Dim permisos() As String = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 7).Split({","}, System.StringSplitOptions.None)

            .gb1.Enabled = permisos(1)
            .btnAceptarPartida.Visible = permisos(1)

            .ShowDialog()
        End With

    End Sub

    Private Sub lvListado_Click(sender As Object, e As System.EventArgs) Handles lvListado.Click
        If Me.lvListado.SelectedItems.Count > 0 Then lbId.Text = Me.lvListado.SelectedItems(0).Text
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As System.EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    Private Sub btnEliminarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarPartida.Click
        If lbId.Text = "" Then
            MsgBox("Seleccione la partida que desea eliminar", vbInformation, "Aviso")
            Exit Sub
        End If

        If MsgBox("Seguro que desea eliminar la partida seleccionada", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
            ' Whatever the answer, the list is reloaded and lbId is cleared afterwards, so the
            ' next action needs a fresh selection.
            execSql("DELETE FROM ing_clientes_pendientes WHERE id=" & lbId.Text & "", bdEmpresaServer)
        End If

        cargarListaPartidas()

        lbId.Text = ""

    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtActividad.SelectedIndexChanged
        ' The Focused check makes only user changes reload the list. Assigning SelectedValue in
        ' cargarActividades does not reload it.
        If txtActividad.Focused Then
            cargarListaPartidas()
        End If
    End Sub

    Private Sub frmListadoPendientes_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load


        Dim permisos() As String = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 7).Split({","}, System.StringSplitOptions.None)

        ' The same element 1 hides the add and delete buttons.
        btnAñadirPartida.Visible = permisos(1)
        btnEliminarPartida.Visible = permisos(1)

    End Sub

    Private Sub lvListado_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvListado.ColumnClick
        ' The case numbers follow the order of the subitems: 1 is fecha, 3 is cliente and 4 is
        ' concepto. Clicks on other columns keep the current order and do not reload.
        Select Case e.Column

            Case 1
                sqlOrden = " ORDER BY p.fecha, p.id"
            Case 3
                sqlOrden = " ORDER BY concat(nombre, ' ', apellido1, ' ', apellido2), p.fecha"
            Case 4
                sqlOrden = " ORDER BY p.concepto, concat(nombre, ' ', apellido1, ' ', apellido2)"

            Case Else
                Exit Sub
        End Select
        cargarListaPartidas()

    End Sub
End Class
