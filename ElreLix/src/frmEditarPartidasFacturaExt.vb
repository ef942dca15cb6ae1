''' <summary>
''' Edits one line of a document, holding a reference, concept, detail, quantity, price, discount,
''' VAT and retention, and hands the result back to frmEditarFacturaExt. Typing in the reference box
''' restarts a tick counter, and when it reaches 3 the product is looked up and its data fills the
''' line. Changes to quantity, price or discount recompute the subtotal and net total. Enter in a
''' numeric box or the accept button saves the line through gravar. An empty lbFila means a new
''' line, so the form clears for the next one; otherwise the form is disposed after saving.
''' </summary>
Public Class frmEditarPartidasFacturaExt

    ''' <summary>
    ''' Fills the VAT and retention combos for the date in lbFecha, which must hold a parsable date
    ''' because the retention call converts it with CDate.
    ''' </summary>
    Friend Sub cargarIvasRetenciones(ByVal tipoOperacion As String)
        CargarComboIvas(Me.txtIva, Me.lbFecha.Text, tipoOperacion)
        CargarComboRetenciones(Me.txtRet, CDate(Me.lbFecha.Text))
    End Sub

    Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Subtotal is quantity times price, and net is subtotal less the percentage discount. For
    ''' example, 2 × 10 with a 15 discount gives a subtotal of 20 and a net of 17. A zero result
    ''' leaves its box empty rather than showing 0.
    ''' </summary>
    Public Sub calcularPartida()
        Dim cantidad As Double
        Dim precio As Double
        Dim importe As Double
        Dim dto As Double

        Try
            ' Implicit text-to-Double conversion throws on partial input such as a lone "-". The
            ' empty Catch then leaves the previous subtotal and total on screen.
            If txtCantidad.Text <> "" Then cantidad = txtCantidad.Text
            If txtPrecio.Text <> "" Then precio = txtPrecio.Text
            If txtDto.Text <> "" Then dto = txtDto.Text

            importe = cantidad * precio
            Dim neto As Double = importe - (importe * dto / 100)

            If importe <> 0 Then
                txtSubTotal.Text = FormatNumber(importe)
            Else
                txtSubTotal.Text = ""
            End If
            If neto <> 0 Then
                txtTotal.Text = FormatNumber(neto)
            Else
                txtTotal.Text = ""
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtPrecio_TextChanged(sender As Object, e As EventArgs) Handles txtPrecio.TextChanged
        calcularPartida()
    End Sub
    Private Sub txtDto_TextChanged(sender As Object, e As EventArgs) Handles txtDto.TextChanged
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Enter saves the line. A typed period is swallowed and a comma is sent in its place, which
    ''' raises KeyPress again with ",". Any character outside digits, separators, minus and
    ''' backspace is blanked so it is not inserted.
    ''' </summary>
    Private Sub txtCantidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If (e.KeyChar = ".") Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(",")
        End If
        If (InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0) Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        ' "+" replaces the price with the value cambiarPrecioSinIva returns for the current price,
        ' VAT and retention rates. Writing the price box raises TextChanged, which recomputes the
        ' totals.
        If (e.KeyChar = "+") Then
            e.Handled = True
            Dim precio As Double = 0
            If txtPrecio.Text <> "" Then precio = txtPrecio.Text
            Dim ivaPartida As Double = 0
            If txtIva.Text <> "" Then ivaPartida = txtIva.Text
            Dim retPartida As Double = 0
            If txtRet.Text <> "" Then retPartida = txtRet.Text
            txtPrecio.Text = FormatNumber(cambiarPrecioSinIva(precio, ivaPartida, retPartida))
        End If

        If (e.KeyChar = ".") Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(",")
        End If
        If (InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0) Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDto.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If (e.KeyChar = ".") Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send(",")
        End If
        If (InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0) Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Backslashes and single quotes are doubled before being placed in the SQL literal. When no
    ''' product matches, only the concept, detail, price and discount are cleared, so the reference,
    ''' quantity, VAT and retention keep their values.
    ''' </summary>
    Public Sub productoReferencia(ByVal referencia As String)
        Dim rwProducto As DataTable = consultar("SELECT * FROM alm_productos WHERE referencia='" & referencia.Replace("\", "\\").Replace("'", "''") & "'", bdEmpresaServer)
        If rwProducto.Rows.Count > 0 Then
            Me.txtReferencia.Text = rwProducto.Rows(0).Item("referencia")
            Me.txtConcepto.Text = rwProducto.Rows(0).Item("concepto")

            If IsDBNull(rwProducto.Rows(0).Item("detalle")) = False Then
                Me.txtDetalle.Text = rwProducto.Rows(0).Item("detalle")
            End If

            Me.txtPrecio.Text = FormatNumber(PrecioVenta(rwProducto.Rows(0)))

            Me.txtPrecio.Text = FormatNumber(PrecioVenta(rwProducto.Rows(0)))

            ' The product discount is copied only when nonzero; otherwise the box is left empty.
            Me.txtDto.Text = ""
            If rwProducto.Rows(0).Item("dto") <> 0 Then
                Me.txtDto.Text = rwProducto.Rows(0).Item("dto")
            End If

            ' VAT and retention values are resolved for the line's date, so the same product can
            ' yield different rates on different dates.
            Me.txtIva.Text = ivaValor(rwProducto.Rows(0).Item("tipoiva"), formatoFechaDb(CDate(Me.lbFecha.Text)))
            Me.txtRet.Text = retencionValor(rwProducto.Rows(0).Item("tiporetencion"), formatoFechaDb(CDate(CDate(Me.lbFecha.Text).ToShortDateString)))

            ' Quantity defaults to 1 only when empty, so a quantity typed before the lookup is
            ' kept. Setting it triggers a recalculation.
            If Me.txtCantidad.Text = "" Then
                Me.txtCantidad.Text = 1
            End If
            ' Writing txtReferencia.Text moves the caret, so it is put back at the end while the
            ' user is still typing there.
            If Me.txtReferencia.Focused = True Then
                Me.txtReferencia.SelectionStart = Me.txtReferencia.Text.Length
            End If
        Else
            Me.txtConcepto.Text = ""
            Me.txtDetalle.Text = ""
            Me.txtPrecio.Text = ""
            Me.txtDto.Text = ""
        End If

    End Sub

    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        ' Shows the type matching the selected VAT value at the line's date.
        lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(CDate(CDate(lbFecha.Text).ToShortDateString)))
    End Sub

    Private Sub txtRet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRet.SelectedIndexChanged
        lbTipoRetencion.Text = retencionTipo(txtRet.Text, formatoFechaDb(CDate(CDate(lbFecha.Text).ToShortDateString)))
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        buscarPartida()
    End Sub
    ''' <summary>
    ''' Enabled tabs are joined with commas from the company flags. For example, with services and
    ''' machinery enabled it passes "tpServicios,tpMaquinaria". The list is shown modally, so the
    ''' reload below waits until it closes.
    ''' </summary>
    Private Sub buscarPartida()
        With frmListaProductos
            .lbDestino.Text = "editarPartidaFacturaEx"

            Dim tp As String = ""
            If RWEMPRESA!almServicios Then
                tp &= "tpServicios"
            End If
            If RWEMPRESA!almMateriales Then
                If tp <> "" Then tp &= ","
                tp &= "tpMateriales"
            End If
            If RWEMPRESA!almMaquinaria Then
                If tp <> "" Then tp &= ","
                tp &= "tpMaquinaria"
            End If
            .tabActivos(tp)
            .cargarListado()
            .ShowDialog()
        End With
        ' After the list closes, the line is reloaded from whatever reference txtReferencia then
        ' holds, if it holds one.
        If txtReferencia.Text <> "" Then productoReferencia(txtReferencia.Text)
    End Sub

    Private Sub txtReferencia_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferencia.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarPartida()
        End Select
    End Sub

    Private Sub txtConcepto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarPartida()
        End Select
    End Sub

    ''' <summary>
    ''' Enter jumps to quantity without a lookup. Any other key resets the counter to 0 and starts
    ''' the timer, so the lookup waits for a pause in typing.
    ''' </summary>
    Private Sub txtReferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferencia.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.txtCantidad.Focus()
            e.Handled = True
        Else
            Me.lbTiempoBusquedaProducto.Text = 0
            Me.tmBusqueda.Start()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        Me.lbTiempoBusquedaProducto.Text = Me.lbTiempoBusquedaProducto.Text + 1
    End Sub

    Private Sub lbTiempoBusquedaProducto_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusquedaProducto.TextChanged
        ' The timer is stopped before the lookup, so it runs once per pause rather than on every
        ' later tick.
        If Me.lbTiempoBusquedaProducto.Text = 3 Then
            Me.tmBusqueda.Stop()
            productoReferencia(Me.txtReferencia.Text)
        End If
    End Sub

    ''' <summary>
    ''' Subtotal and total are read from their boxes as calcularPartida last wrote them, not
    ''' recomputed here.
    ''' </summary>
    Private Sub gravar()
        Dim fila As String = Me.lbFila.Text
        Dim referencia As String = Me.txtReferencia.Text
        Dim concepto As String = Me.txtConcepto.Text
        Dim detalle As String = Me.txtDetalle.Text

        ' Saving is abandoned when cajasNumericas returns False for the quantity, price or
        ' discount boxes.
        If Not cajasNumericas(txtCantidad, txtPrecio, txtDto) Then Exit Sub

        Dim cantidad As Double
        If txtCantidad.Text <> "" Then cantidad = txtCantidad.Text

        Dim precio As Double
        If txtPrecio.Text <> "" Then precio = txtPrecio.Text

        Dim subTotal As Double
        If txtSubTotal.Text <> "" Then subTotal = txtSubTotal.Text

        Dim dto As Double
        If txtDto.Text <> "" Then dto = txtDto.Text

        Dim total As Double
        If txtTotal.Text <> "" Then total = txtTotal.Text

        Dim iva As Double
        If txtIva.Text <> "" Then iva = txtIva.Text

        Dim ret As Double
        If txtRet.Text <> "" Then ret = txtRet.Text
        ' A zero VAT on a line with a concept opens the exemption-reason dialog modally before the
        ' line is sent, unless the parent form's lbMencion already has text.
        If iva = 0 And frmEditarFacturaExt.lbMencion.Text = "" And concepto <> "" Then
            With frmMotivosExencionIva
                .lbDestino.Text = "facturaExt"
                .cargarDatos()
                .ShowDialog()
            End With
        End If
        frmEditarFacturaExt.mostarFila(fila, referencia, concepto, detalle, cantidad, precio, subTotal, dto, total, iva, ret)

        ' An empty row number means a new line, so the form is cleared and kept open for the next
        ' entry. An existing row is replaced and the form closes.
        If fila = "" Then
            limpiar()
            Me.txtReferencia.Focus()
        Else
            Me.Dispose()
        End If

    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Clearing lbFila makes the next save add a new line instead of replacing one.
    ''' </summary>
    Public Sub limpiar()
        Me.lbFila.Text = ""
        Me.txtReferencia.Text = ""
        Me.txtConcepto.Text = ""
        Me.txtDetalle.Text = ""
        Me.txtCantidad.Text = ""
        Me.txtPrecio.Text = ""
        Me.txtSubTotal.Text = ""
        Me.txtDto.Text = ""
        Me.txtTotal.Text = ""
        Me.txtIva.Text = ""
        Me.txtRet.Text = ""
        Me.lbTipoRetencion.Text = ""
    End Sub

    ''' <summary>
    ''' The form is disposed whenever it closes, so its field values do not carry over to the next
    ''' time it is shown.
    ''' </summary>
    Private Sub frmEditarPartidasPresupuestoEx_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmEditarPartidasFacturaExt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtReferencia_TextChanged(sender As Object, e As EventArgs) Handles txtReferencia.TextChanged

    End Sub
End Class
