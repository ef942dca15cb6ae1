''' <summary>
''' A dialog for entering or editing one recurring fee line for a client. A product reference can be
''' picked through frmListaProductos or typed in; after a typing pause, productoReferencia fills the
''' concept, price, discount and tax combos. Every change to quantity, price or discount is
''' recalculated live by calcularPartida. gravar checks the required fields, then writes the values
''' into frmEditarCliente.lvCuotas, adding a row when lbFila is empty and overwriting the selected
''' row otherwise. It then saves the product through modAlmacen and disposes the form.
''' </summary>
Public Class frmEditarCuota
    ''' <summary>
    ''' Activities table bound to txtActividad; the loop in cargarActividades reads its rows to find
    ''' the main activity.
    ''' </summary>
    Dim tbActividades As DataTable

    ''' <summary>
    ''' Binds the combo with "actividad" as display text and "id" as value, then selects a row
    ''' flagged "principal". With no flagged row, the combo keeps its default selection.
    ''' </summary>
    Friend Sub cargarActividades()
        tbActividades = modFunciones_comunes.cargarActividades(False)

        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        'buscar actividad principal y seleccionarla
        For I As Integer = 0 To tbActividades.Rows.Count - 1
            If tbActividades.Rows(I).Item("principal") Then
                txtActividad.SelectedValue = tbActividades.Rows(I).Item("id")
                ' Only the first principal row is selected, even if several are flagged.
                Exit For
            End If
        Next I
    End Sub

    Private Sub txtCantidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
    ' Enter saves at once. A dot is swallowed and a comma is sent in its place, so the field
    ' always receives a comma as separator. Any character outside digits, dot, comma, minus and
    ' backspace becomes Chr(0) and is not inserted.
    If e.KeyChar = Chr(Keys.Enter) Then gravar() : e.Handled = True
    If e.KeyChar = "." Then e.Handled = True : SendKeys.Send(",")
    If InStr(1, "0123456789.,-" + Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtCantidad_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCantidad.KeyUp
        ' Both KeyUp and TextChanged recalculate, so totals follow both typing and text set by
        ' code, such as the price filled by productoReferencia.
        calcularPartida()
    End Sub

    Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Example: cantidad 2, precio 10, dto 15 gives suma 20, Sub_total 20 and total 20 - 3 = 17. A
    ''' zero result blanks its box instead of showing 0.
    ''' </summary>
    Sub calcularPartida()
    Dim cant As Double, pre As Double, dto As Double, suma As Double, Sub_total As Double, total As Double


    ' An empty or non-numeric field counts as 0.
    If IsNumeric(txtCantidad.Text) Then cant = CDbl(txtCantidad.Text)
    If IsNumeric(txtPrecio.Text) Then pre = CDbl(txtPrecio.Text)
    If IsNumeric(txtDto.Text) Then dto = CDbl(txtDto.Text)

    suma = cant * pre
    Sub_total = suma
    ' dto is a percentage taken off the subtotal.
    total = Sub_total - ((Sub_total * dto) / 100)

        If suma <> 0 Then
            txtSubTotal.Text = FormatNumber(Sub_total)
        Else
            txtSubTotal.Text = ""
        End If

        ' A 100 discount makes total 0, so txtTotal goes blank while txtSubTotal still shows the
        ' amount.
        If total <> 0 Then
            txtTotal.Text = FormatNumber(total)
        Else
            txtTotal.Text = ""
        End If
    End Sub

    Private Sub txtPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecio.KeyPress
    If e.KeyChar = Chr(Keys.Enter) Then gravar() : e.Handled = True
    If e.KeyChar = "." Then e.Handled = True : SendKeys.Send(",")
    If InStr(1, "0123456789.,-" + Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtPrecio_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPrecio.KeyUp
        calcularPartida()
    End Sub

    Private Sub txtPrecio_TextChanged(sender As Object, e As EventArgs) Handles txtPrecio.TextChanged
        calcularPartida()
    End Sub


    Private Sub txtDto_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDto.KeyUp
        calcularPartida()
    End Sub

    Private Sub txtDto_TextChanged(sender As Object, e As EventArgs) Handles txtDto.TextChanged
        calcularPartida()

    End Sub


    Private Sub txtProximo_LostFocus(sender As Object, e As EventArgs) Handles txtProximo.LostFocus
        ' On leaving the field, its text is rewritten by formatoCortoFecha, with the current year
        ' as the second argument.
        txtProximo.Text = formatoCortoFecha(txtProximo.Text, Year(Date.Now))
    End Sub

    Private Sub txtFinVigencia_LostFocus(sender As Object, e As EventArgs) Handles txtFinVigencia.LostFocus
        If txtFinVigencia.Text <> "" Then
            If Not IsDate(txtFinVigencia.Text) Then
                ' Text that is not already a date is split as two, two and four characters with
                ' slashes between, so eight typed digits become a slashed date.
                txtFinVigencia.Text = Mid(txtFinVigencia.Text, 1, 2) & "/" & Mid(txtFinVigencia.Text, 3, 2) & "/" & Mid(txtFinVigencia.Text, 5, 4)
                ' If the rebuilt text is still invalid, the user is warned and focus returns to
                ' the field; the rewritten text stays.
                If Not IsDate(txtFinVigencia.Text) Then MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso") : txtFinVigencia.Focus()
            End If
        End If
    End Sub

    Private Sub txtFinVigencia_TextChanged(sender As Object, e As EventArgs) Handles txtFinVigencia.TextChanged

    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravar()
    End Sub

    Sub gravar()
        ' Checks stop at the first empty required field, show a message, focus that field and
        ' leave without saving or closing.
        If txtCantidad.Text = "" Then MsgBox("Ponga la cantidad", MsgBoxStyle.Information, "Aviso") : txtCantidad.Focus() : Exit Sub
        If txtPrecio.Text = "" Then MsgBox("Ponga el precio", MsgBoxStyle.Information, "Aviso") : txtPrecio.Focus() : Exit Sub
        If txtPeriodicidad.Text = "" Then MsgBox("Seleccione la periodicidad", MsgBoxStyle.Information, "Aviso") : txtPeriodicidad.Focus() : Exit Sub
        If txtProximo.Text = "" Then MsgBox("Ponga la fecha de la proxima emision", MsgBoxStyle.Information, "Aviso") : txtProximo.Focus() : Exit Sub

        ' Both branches must keep the same column order: 0 blank, 1 reference, 2 concept, 3
        ' quantity, 4 price, 5 discount, 6 periodicity, 7 next issue, 8 end date, 9 VAT type, 10
        ' retention type, 11 activity id.
        If lbFila.Text = "" Then
            With frmEditarCliente
                Dim fila = .lvCuotas.Items.Count
                .lvCuotas.Items.Add("")
                .lvCuotas.Items(fila).SubItems.Add(txtReferencia.Text)
                .lvCuotas.Items(fila).SubItems.Add(txtConcepto.Text)
                ' Quantity and price are stored formatted by FormatNumber, while the discount is
                ' stored as typed.
                .lvCuotas.Items(fila).SubItems.Add(FormatNumber(txtCantidad.Text))
                .lvCuotas.Items(fila).SubItems.Add(FormatNumber(txtPrecio.Text))
                .lvCuotas.Items(fila).SubItems.Add(txtDto.Text)
                .lvCuotas.Items(fila).SubItems.Add(txtPeriodicidad.Text)
                .lvCuotas.Items(fila).SubItems.Add(txtProximo.Text)
                .lvCuotas.Items(fila).SubItems.Add(txtFinVigencia.Text)
                .lvCuotas.Items(fila).SubItems.Add(lbtipoIva.Text)
                .lvCuotas.Items(fila).SubItems.Add(lbTipoRetencion.Text)
                .lvCuotas.Items(fila).SubItems.Add(txtActividad.SelectedValue)
            End With
        Else
            With frmEditarCliente
                ' Editing overwrites the first selected item of lvCuotas, so the client form needs
                ' a selected row when lbFila is set.
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(1).Text = txtReferencia.Text
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(2).Text = txtConcepto.Text
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(3).Text = FormatNumber(txtCantidad.Text)
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(4).Text = FormatNumber(txtPrecio.Text)
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(5).Text = txtDto.Text
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(6).Text = txtPeriodicidad.Text
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(7).Text = txtProximo.Text
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(8).Text = txtFinVigencia.Text
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(9).Text = lbtipoIva.Text
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(10).Text = lbTipoRetencion.Text
                .lvCuotas.Items(.lvCuotas.SelectedIndices(0)).SubItems(11).Text = txtActividad.SelectedValue
            End With
        End If

        'guardar en base de datos 
        modAlmacen.guardarProducto(txtReferencia.Text, txtConcepto.Text, "", txtPrecio.Text, lbtipoIva.Text, lbTipoRetencion.Text, Date.Now, "Servicio", "Uds.")

        ' Reached only after a successful save; failed validation exits earlier and leaves the
        ' form open.
        Dispose()
    End Sub

    Private Sub txtIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        ' The label holds the code ivaTipo returns for the chosen value at today's date. gravar
        ' stores this label, not the combo text.
        lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(Date.Now))
    End Sub

    Private Sub txtRet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRet.SelectedIndexChanged
        ' Same pattern as VAT: the retention type code goes to lbTipoRetencion, which gravar
        ' copies.
        lbTipoRetencion.Text = retencionTipo(txtRet.Text, formatoFechaDb(Date.Now))
    End Sub

    Private Sub frmEditarCuota_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dispose()
    End Sub

    ''' <summary>
    ''' An empty reference does nothing. Backslashes and single quotes are doubled before the
    ''' reference is embedded in the query. A match fills the concept, the formatted price (which
    ''' triggers recalculation) and the IVA and retention combos, derived from the stored type
    ''' codes. No match clears concept, price and discount.
    ''' </summary>
    Sub productoReferencia(referencia As String)
    Dim tbProducto As DataTable

    If referencia <> "" Then
        tbProducto = consultar("SELECT * FROM alm_productos WHERE referencia='" & referencia.Replace("\", "\\").Replace("'", "''") & "'", bdEmpresaServer)
            If tbProducto.Rows.Count > 0 Then
                txtConcepto.Text = tbProducto.Rows(0).Item("concepto")

                txtPrecio.Text = FormatNumber(tbProducto.Rows(0).Item("precio"))
                ' A zero stored discount leaves whatever discount is already typed.
                If tbProducto.Rows(0).Item("dto") <> 0 Then txtDto.Text = tbProducto.Rows(0).Item("dto")
                txtIva.Text = ivaValor(tbProducto.Rows(0).Item("tipoiva"), formatoFechaDb(Date.Now))
                txtRet.Text = retencionValor(tbProducto.Rows(0).Item("tiporetencion"), formatoFechaDb(Date.Now))

            Else
                txtConcepto.Text = ""
                txtPrecio.Text = ""
                txtDto.Text = ""
        End If

        End If
    End Sub

    Private Sub txtReferenciaPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferencia.KeyDown
    Select Case e.KeyCode
            ' F4 opens the product list in "editarCuota" mode. The tabs are the company's enabled
            ' stock kinds joined by commas; services and machinery enabled give
            ' "tpServicios,tpMaquinaria". After the modal list closes, focus goes to quantity if a
            ' concept was filled.
            Case Keys.F4
                With frmListaProductos
                    .lbDestino.Text = "editarCuota"

                    Dim tipoActivos As String = ""
                    If RWEMPRESA.Item("almServicios") Then tipoActivos = tipoActivos & "tpServicios"
                    If RWEMPRESA.Item("almMateriales") Then
                        If tipoActivos <> "" Then tipoActivos = tipoActivos & ","
                        tipoActivos = tipoActivos & "tpMateriales"
                    End If
                    If RWEMPRESA.Item("almMaquinaria") Then
                        If tipoActivos <> "" Then tipoActivos = tipoActivos & ","
                        tipoActivos = tipoActivos & "tpMaquinaria"
                    End If
                    .tabActivos(tipoActivos)

                    .cargarListado()
                    .ShowDialog()

                    If txtConcepto.Text <> "" Then txtCantidad.Focus() Else txtConcepto.Focus()
                End With
            End Select
    End Sub

    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferencia.KeyPress
    If e.KeyChar = Chr(Keys.Enter) Then
            ' With a concept already present, Enter moves to quantity. Otherwise it calls gravar,
            ' whose checks report the first missing field.
            If txtConcepto.Text <> "" Then txtCantidad.Focus() Else gravar()
                e.Handled = True
            Else
                ' Any other key resets the counter to 0 and restarts the timer, so the lookup
                ' waits until typing pauses.
                lbTiempoBusquedaProducto.Text = 0
                tmBusqueda.Start()
            End If
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
    With frmListaProductos
            ' This path uses destination "editarCuotacliente" and runs productoReferencia itself
            ' once the dialog closes.
            .lbDestino.Text = "editarCuotacliente"

            Dim tipoActivos As String = ""
            If RWEMPRESA.Item("almServicios") Then tipoActivos = tipoActivos & "tpServicios"
            If RWEMPRESA.Item("almMateriales") Then
                If tipoActivos <> "" Then tipoActivos = tipoActivos & ","
                tipoActivos = tipoActivos & "tpMateriales"
            End If
            If RWEMPRESA.Item("almMaquinaria") Then
                If tipoActivos <> "" Then tipoActivos = tipoActivos & ","
                tipoActivos = tipoActivos & "tpMaquinaria"
            End If
            .tabActivos(tipoActivos)

            .cargarListado()
            .ShowDialog()

            productoReferencia(txtReferencia.Text)
            If txtConcepto.Text <> "" Then txtCantidad.Focus() Else txtConcepto.Focus()
        End With
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
    ' The label text works as the tick counter; each tick adds one.
    lbTiempoBusquedaProducto.Text += 1
    End Sub

    Private Sub lbTiempoBusquedaProducto_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusquedaProducto.TextChanged
    ' At the third tick since the last keypress, the timer stops and the reference is looked up
    ' once.
    If lbTiempoBusquedaProducto.Text = 3 Then
            tmBusqueda.Stop()
            productoReferencia(txtReferencia.Text)
        End If
    End Sub

    Private Sub frmEditarCuota_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'bloqueos
    Dim bloqueos() As String = traducirPermiso(RWUSUARIOACTIVO.Item("permisoIngresos"), 0).Split(",")
    gb1.Enabled = bloqueos(1)
    txtActividad.Enabled = bloqueos(1)
    btnAceptarPartida.Visible = bloqueos(1)
    End Sub
End Class
