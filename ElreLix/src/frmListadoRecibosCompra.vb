''' <summary>
''' Lists rows of gast_recibos, joined to their gast_gastos and gast_proveedores rows, in a list
''' view with a running total of importe, and opens, deletes, prints or exports them. cargarListado
''' builds one SQL query from the year, the day/month range, payment form, situation, activity and a
''' search text matched on number, CIF or name. It stores the result in filtrado, which printing and
''' PDF export reuse. Filter handlers reload only after activarBusqueda is set by a mouse move over
''' GroupBox1, so events raised while the form is being set up run no query. Typing in the search
''' box goes through a tick counter, and the query runs after five ticks without a keystroke.
''' </summary>
Public Class frmListadoRecibosCompra

    ''' <summary>
    ''' Holds the result of the last cargarListado call, so printing and PDF output show what was
    ''' last loaded even if a filter control has changed since.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' Stays False until the mouse moves over GroupBox1, so control events raised during Load do
    ''' not each run a query.
    ''' </summary>
    Private activarBusqueda As Boolean = False

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value stays inside its quoted SQL literal; for
    ''' example, O'Neil becomes O''Neil. Percent and underscore are left as they are, so they still
    ''' act as LIKE wildcards. Nothing becomes "".
    ''' </summary>
    Private Function escaparSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    Sub cargarListado()
        Dim importes As Double = 0
        Dim lbOpFormaPago As String
        Dim lbOpSituacion As String
        Dim textoBuscar As String
        ' The text boxes hold day/month and the labels hold "/" plus the year set in
        ' udEjercicio_ValueChanged, so "dd/mm" + "/yyyy" forms a full date before formatoFechaDb
        ' converts it.
        Dim fechaDesde As String = escaparSql(formatoFechaDb(txtDesdeFecha.Text + lbDesdeEjercicio.Text))
        Dim fechaHasta As String = escaparSql(formatoFechaDb(txtHastaFecha.Text + lbHastaEjercicio.Text))

        ' "Todas" becomes "%" so the LIKE matches any payment form; any other choice must match
        ' the stored text.
        If txtFormaPago.Text = "Todas" Then
            lbOpFormaPago = "%"
        Else
            lbOpFormaPago = txtFormaPago.Text
        End If

        If txtSituacion.Text = "Todos" Then
            lbOpSituacion = "%"
        Else
            lbOpSituacion = txtSituacion.Text
        End If

        Dim filtroActividad As String
        ' A selected value of 0 adds no activity clause; any other id adds an equality test on
        ' gast_recibos.idactividad.
        If txtActividad.SelectedValue = 0 Then
            filtroActividad = ""
        Else
            filtroActividad = " AND gast_recibos.idactividad='" & txtActividad.SelectedValue & "'"
        End If

        ' These are three separate If blocks. If no option is checked, filtrado keeps the previous
        ' result. The queries differ only in the column compared with textoBuscar.
        If opNumero.Checked Then
            ' Number search matches the whole number; an empty box becomes "%", which lists every
            ' number.
            If txtBuscar.Text <> "" Then
                textoBuscar = txtBuscar.Text
            Else
                textoBuscar = "%"
            End If

            Me.filtrado = consultar("SELECT gast_recibos.Id, gast_recibos.vencimiento, gast_gastos.numero, gast_proveedores.cif, gast_recibos.importe, CONCAT(gast_proveedores.nombre, ' ', gast_proveedores.apellido1, ' ', gast_proveedores.apellido2) nombre, gast_gastos.formapago, gast_recibos.situacion, gast_recibos.fechapago FROM gast_proveedores INNER JOIN (gast_gastos INNER JOIN gast_recibos ON gast_gastos.Id = gast_recibos.idgasto) ON gast_proveedores.id = gast_gastos.idproveedor WHERE (((gast_recibos.vencimiento) Between '" & fechaDesde & "' AND '" & fechaHasta & "') AND ((gast_gastos.numero) Like '" & escaparSql(textoBuscar) & "') AND ((gast_gastos.formapago) LIKE '" & escaparSql(lbOpFormaPago) & "') AND ((gast_recibos.situacion) LIKE '" & escaparSql(lbOpSituacion) & "')" & filtroActividad & ") ORDER BY gast_recibos.vencimiento ", bdEmpresaServer)
        End If

        If opCif.Checked Then
            ' CIF search is a prefix match: "B12" becomes "B12%", and an empty box becomes "%",
            ' which matches all.
            textoBuscar = txtBuscar.Text & "%"

            Me.filtrado = consultar("SELECT gast_recibos.Id, gast_recibos.vencimiento, gast_gastos.numero, gast_proveedores.cif, gast_recibos.importe, CONCAT(gast_proveedores.nombre, ' ', gast_proveedores.apellido1, ' ', gast_proveedores.apellido2) nombre, gast_gastos.formapago, gast_recibos.situacion, gast_recibos.fechapago FROM gast_proveedores INNER JOIN (gast_gastos INNER JOIN gast_recibos ON gast_gastos.Id = gast_recibos.idgasto) ON gast_proveedores.id = gast_gastos.idproveedor WHERE (((gast_recibos.vencimiento) Between '" & fechaDesde & "' AND '" & fechaHasta & "') AND ((gast_proveedores.cif) Like '" & escaparSql(textoBuscar) & "') AND ((gast_gastos.formapago) LIKE '" & escaparSql(lbOpFormaPago) & "') AND ((gast_recibos.situacion) LIKE '" & escaparSql(lbOpSituacion) & "')" & filtroActividad & ") ORDER BY gast_recibos.vencimiento ", bdEmpresaServer)
        End If

        If opNombre.Checked Then
            ' "orden alfabetico" searches by prefix and "contenido" by substring. If neither is
            ' selected, textoBuscar stays Nothing, escaparSql turns it into "", and LIKE ''
            ' matches only empty names.
            If txtTipoBusqueda.Text = "orden alfabetico" Then
                textoBuscar = txtBuscar.Text + "%"
            End If

            If txtTipoBusqueda.Text = "contenido" Then
                textoBuscar = "%" + txtBuscar.Text + "%"
            End If

            ' The name is compared with the same CONCAT used for display, with single spaces
            ' between its parts, so a content search must use that spacing.
            Me.filtrado = consultar("SELECT gast_recibos.Id, gast_recibos.vencimiento, gast_gastos.numero, gast_proveedores.cif, gast_recibos.importe, CONCAT(gast_proveedores.nombre, ' ', gast_proveedores.apellido1, ' ', gast_proveedores.apellido2) nombre, gast_gastos.formapago, gast_recibos.situacion, gast_recibos.fechapago FROM gast_proveedores INNER JOIN (gast_gastos INNER JOIN gast_recibos ON gast_gastos.Id = gast_recibos.idgasto) ON gast_proveedores.id = gast_gastos.idproveedor WHERE (((gast_recibos.vencimiento) Between '" & fechaDesde & "' AND '" & fechaHasta & "') AND ((CONCAT(gast_proveedores.nombre, ' ', gast_proveedores.apellido1, ' ', gast_proveedores.apellido2)) Like '" & escaparSql(textoBuscar) & "') AND ((gast_gastos.formapago) LIKE '" & escaparSql(lbOpFormaPago) & "') AND ((gast_recibos.situacion) LIKE '" & escaparSql(lbOpSituacion) & "')" & filtroActividad & ") ORDER BY gast_recibos.vencimiento ", bdEmpresaServer)
        End If


        ' The list is rebuilt from scratch, so item index n always matches row n of filtrado.
        lvListado.Items.Clear()
        For n = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(n).Item("id"))
            lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("vencimiento"))
            lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("numero"))
            ' CIF and name share one column, separated by two spaces.
            lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("cif") & "  " & filtrado.Rows(n).Item("nombre"))
            lvListado.Items.Item(n).SubItems.Add(FormatNumber(filtrado.Rows(n).Item("importe")))
            lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("formapago"))
            lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("situacion").ToString)
            ' The payment date subitem is added only when it is not empty, so unpaid rows have one
            ' fewer subitem.
            If filtrado.Rows(n).Item("fechapago").ToString <> "" Then
                lvListado.Items.Item(n).SubItems.Add(filtrado.Rows(n).Item("fechapago"))
            End If

            ' The total covers every listed row, whether or not it is checked.
            importes = importes + filtrado.Rows(n).Item("importe")

            ' Each item copies the state of chTodos at load time. Its CheckedChanged handler is
            ' empty, so toggling it takes effect only on the next reload.
            lvListado.Items(n).Checked = chTodos.Checked

            importes = importes
        Next
        txtTotalImportes.Text = FormatNumber(importes)
    End Sub

    Private Sub frmListadoFacturas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The permission string is split on commas, and element 1, read as a Boolean, decides
        ' whether add and delete are shown. modificarRecibo and the Delete key use the same test.
        Dim permisos() As String = modLogin.traducirPermiso(CStr(RWUSUARIOACTIVO("permisoGastos")), 2).Split(",")

        Me.btnAñadir.Visible = CType(permisos(1), Boolean)
        Me.btnEliminar.Visible = CType(permisos(1), Boolean)

        ' When the value changes, ValueChanged fills the year labels. Because activarBusqueda is
        ' still False, that handler does not reload, and the explicit load below does.
        Me.udEjercicio.Value = Format(Date.Now, "yyyy")
        ' Activities are loaded first so the principal activity is already selected when the first
        ' query runs.
        cargarActividades()
        cargarListado()
        txtBuscar.Select()
    End Sub

    Friend Sub cargarActividades()
        Dim datos As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = datos
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        ' The first row whose principal flag is true becomes the selection. If no row has it, the
        ' combo box keeps the selection it got from binding.
        For n = 0 To datos.Rows.Count - 1
            If datos.Rows(n).Item("principal") Then
                txtActividad.SelectedValue = datos.Rows(n).Item("id")
                Exit For
            End If
        Next
    End Sub

    Private Sub lvListado_Click(sender As System.Object, e As System.EventArgs) Handles lvListado.Click
        ' A click that leaves nothing selected throws here, the exception is swallowed, and lbid
        ' keeps its previous id.
        Try
            lbid.Text = lvListado.SelectedItems.Item(0).Text
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click
        modificarRecibo()
    End Sub

    Sub modificarRecibo()
        ' This reads as (lbid.Text = "") = False, that is, an id has been chosen.
        If lbid.Text = "" = False Then
            ' The id is set before cargarRecibo, which reads it. ShowDialog blocks, and the list
            ' reloads afterwards to show any edits.
            With frmEditarReciboCompra
                .Text = "Modificar Recibo"
                .lbidRecibo.Text = lbid.Text

                .cargarRecibo()
                Dim permisos() As String = modLogin.traducirPermiso(CStr(RWUSUARIOACTIVO("permisoGastos")), 2).Split(",")

                .btnAñadirPago.Visible = CType(permisos(1), Boolean)
                .btnModificarPago.Visible = CType(permisos(1), Boolean)
                .btnEliminarPago.Visible = CType(permisos(1), Boolean)
                .lvPagos.Enabled = CType(permisos(1), Boolean)

                .ShowDialog()
                cargarListado()
            End With

        Else
            MsgBox("Seleccione el recibo que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub

    Sub eliminar()
        Dim id As String
        ' Deletion uses the selected item directly rather than lbid.
        If lvListado.SelectedItems.Count = 0 Then
            MsgBox("Seleccione el recibo que quiere eliminar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        id = lvListado.SelectedItems.Item(0).Text

        If MsgBox("¿Seguro que deseas eliminar el recibo seleccionado?", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
            ' Only the gast_recibos row is deleted, and the list reloads whether or not the user
            ' confirmed.
            execSql("DELETE FROM gast_recibos WHERE id=" & id & "", bdEmpresaServer)
            lbid.Text = ""
        End If
        cargarListado()
    End Sub

    Private Sub txtBuscar_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtBuscar.TextChanged
        ' Each keystroke resets the counter to 0 and restarts the timer. The tick handler
        ' increments it, and lbTiempoBusqueda_TextChanged runs the search at 5.
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    ''' <summary>
    ''' opCif also has a Click handler, so one click that checks it can reload the list twice.
    ''' </summary>
    Private Sub opCif_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opCif.CheckedChanged
        txtBuscar.Focus()
        If activarBusqueda Then cargarListado()
    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        txtBuscar.Focus()
        If activarBusqueda Then cargarListado()
    End Sub

    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As System.EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            ' Accepts "dd/mm" or four digits such as "0503", which becomes "05/03". An invalid
            ' value is reset to "01/01" without reloading, and an empty box is ignored.
            If IsDate(txtDesdeFecha.Text + lbDesdeEjercicio.Text) Then
                cargarListado()
            Else
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) + "/" + Mid(txtDesdeFecha.Text, 3, 2)
                If IsDate(txtDesdeFecha.Text + lbDesdeEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtDesdeFecha.Text = "01/01"
                End If
            End If
        End If
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As System.EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            If IsDate(txtHastaFecha.Text + lbHastaEjercicio.Text) Then
                cargarListado()
            Else
                ' Same rule as the start date, except that an invalid value is reset to "31/12".
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) + "/" + Mid(txtHastaFecha.Text, 3, 2)
                If IsDate(txtHastaFecha.Text + lbHastaEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtHastaFecha.Text = "31/12"
                End If
            End If
        End If
    End Sub

    Private Sub chTodos_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chTodos.CheckedChanged
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As System.EventArgs) Handles lvListado.DoubleClick
        modificarRecibo()
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As System.Object, e As System.EventArgs) Handles udEjercicio.ValueChanged
        ' Both range boxes share this one year, so the range always stays within a single year.
        lbDesdeEjercicio.Text = "/" & CStr(udEjercicio.Value)
        lbHastaEjercicio.Text = "/" & CStr(udEjercicio.Value)
        If activarBusqueda Then cargarListado()
    End Sub

    Private Sub txtFormaPago_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtFormaPago.SelectedIndexChanged
        If activarBusqueda Then cargarListado()
    End Sub

    Private Sub txtSituacion_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtSituacion.SelectedIndexChanged
        If activarBusqueda Then cargarListado()
    End Sub

    Private Sub opNumero_Click(sender As Object, e As System.EventArgs) Handles opNumero.Click
        txtBuscar.Focus()
        If activarBusqueda Then cargarListado()
    End Sub

    Private Sub opCif_Click(sender As Object, e As System.EventArgs) Handles opCif.Click
        txtBuscar.Focus()
        If activarBusqueda Then cargarListado()
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                Dim permisos() As String = modLogin.traducirPermiso(CStr(RWUSUARIOACTIVO("permisoGastos")), 2).Split(",")
                ' The Delete key checks the permission itself, because hiding btnEliminar does not
                ' block this path.
                If CType(permisos(1), Boolean) Then eliminar()
        End Select
    End Sub

    Private Sub btmImpListado_Click(sender As System.Object, e As System.EventArgs) Handles btmImpListado.Click
        ' Prints the cached filtrado with the two dates as displayed, in day/month/year form.
        modGastos.listadoRecibos(Me.filtrado, txtDesdeFecha.Text + lbDesdeEjercicio.Text, txtHastaFecha.Text + lbHastaEjercicio.Text)
    End Sub


    Private Sub frmListadoRecibos_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposes the form on close so the next opening gets a fresh form rather than this one.
        Me.Dispose()
    End Sub

    Private Sub GroupBox1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GroupBox1.MouseMove
        activarBusqueda = True
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As System.EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' VB compares the label text as a number, so "5" equals 5, and the timer stops before the
        ' search runs.
        If lbTiempoBusqueda.Text = 5 Then
            tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As System.EventArgs) Handles tmBusqueda.Tick
        ' The text is converted to a number, so "0" + 1 gives 1, not "01".
        lbTiempoBusqueda.Text = lbTiempoBusqueda.Text + 1
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As System.EventArgs) Handles btnGuardarPdf.Click
        Dim ruta As String = ""

        With sfdPdf
            .Filter = " archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            .FileName = Me.Text
            ' Cancelling the dialog exits without export; otherwise the chosen path goes to
            ' listadoRecibosPdf with the cached rows.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            If .FileName <> "" Then ruta = sfdPdf.FileName

        End With
        modGastos.listadoRecibosPdf(Me.filtrado, txtDesdeFecha.Text + lbDesdeEjercicio.Text, txtHastaFecha.Text + lbHastaEjercicio.Text, ruta)
    End Sub

    ''' <summary>
    ''' Like the other filter handlers, this reloads only after activarBusqueda has been set.
    ''' </summary>
    Private Sub txtActividad_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtActividad.SelectedIndexChanged
        If activarBusqueda Then cargarListado()
    End Sub
End Class
