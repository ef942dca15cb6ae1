''' <summary>
''' Dialog for entering or editing one line of the sale note kept in frmEditarTpv.lvNota. Any change
''' to quantity, price or discount runs calcularTotal, which refills subtotal, discounted total and
''' grand total with VAT. gravarPartida, reached by the accept button or Enter, either appends a new
''' row or overwrites the numeric columns of the row whose index is in lbFila, then disposes the
''' form. The delete button removes the row selected in the main list instead.
''' </summary>
Public Class frmEditarProductoTpv

    Private Sub txtNumero(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.Click
    End Sub

    Private Sub txtCantidad_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.TextChanged
        Call calcularTotal()
    End Sub
    ''' <summary>
    ''' Discount and VAT are percentages: quantity 2, price 10, discount 5 and VAT 21 give subtotal
    ''' 20, total 19, VAT 3.99 and grand total 22.99.
    ''' </summary>
    Friend Sub calcularTotal()
        Dim cantidad As Double
        ' An empty box or text that TryParse rejects leaves the value at 0, so partial input never
        ' stops the recalculation.
        If txtCantidad.Text <> "" Then
            Double.TryParse(txtCantidad.Text, cantidad)
        End If
        Dim precio As Double
        If txtPrecio.Text <> "" Then
            Double.TryParse(txtPrecio.Text, precio)
        End If
        Dim subtotal As Double = cantidad * precio
        Dim dto As Double
        If txtDto.Text <> "" Then
            Double.TryParse(txtDto.Text, dto)
        End If
        Dim total As Double = subtotal - (subtotal * dto / 100)
        Dim iva As Double
        If txtIva.Text <> "" Then
            iva = txtIva.Text
        End If
        Dim importeIva As Double = total * (iva / 100)
        Dim grantotal As Double = total + importeIva

        ' A zero result is shown as an empty box rather than a formatted 0.
        If subtotal <> 0 Then
            txtSubtotal.Text = FormatNumber(subtotal)
        Else
            txtSubtotal.Text = ""
        End If
        If total <> 0 Then
            txtTotal.Text = FormatNumber(total)
        Else
            txtTotal.Text = ""
        End If
        If grantotal <> 0 Then
            txtGrantotal.Text = FormatNumber(grantotal)
        Else
            txtGrantotal.Text = ""
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Call gravarPartida()
    End Sub
    Private Sub gravarPartida()
        'Calcula el iva del total
        Dim total As Double = 0
        ' The total is read back from its formatted box, so the VAT stored in the row is computed
        ' from the same figure the user sees.
        If txtTotal.Text <> "" Then total = CDbl(txtTotal.Text)
        Dim iva = CDbl(txtIva.Text)
        Dim importeIva As Double = total * (iva / 100)

        ' lbFila is empty for a new line and holds a row index of lvNota when editing an existing
        ' one.
        If lbFila.Text = "" Then            'Si es una partida nueva
            With frmEditarTpv.lvNota
                ' Column order is 0 product id, 1 quantity, 2 reference, 3 concept, 4 price, 5
                ' subtotal, 6 discount, 7 total, 8 VAT %, 9 VAT amount, 10 grand total; the edit
                ' branch writes the same indices.
                .Items.Add(lbIdProducto.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtCantidad.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtReferencia.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtConcepto.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtPrecio.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtSubtotal.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtDto.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtTotal.Text)
                .Items(.Items.Count - 1).SubItems.Add(txtIva.Text)
                .Items(.Items.Count - 1).SubItems.Add(FormatNumber(importeIva))
                .Items(.Items.Count - 1).SubItems.Add(txtGrantotal.Text)
            End With
        Else                             'Si es una partida existente
            Dim fila As Integer = CInt(Me.lbFila.Text)
            With frmEditarTpv.lvNota
                ' Columns 0, 2 and 3 (id, reference, concept) are left as they were.
                .Items(fila).SubItems.Item(1).Text = txtCantidad.Text
                .Items(fila).SubItems.Item(4).Text = txtPrecio.Text
                .Items(fila).SubItems.Item(5).Text = txtSubtotal.Text
                .Items(fila).SubItems.Item(6).Text = txtDto.Text
                .Items(fila).SubItems.Item(7).Text = txtTotal.Text
                .Items(fila).SubItems.Item(8).Text = txtIva.Text
                .Items(fila).SubItems.Item(9).Text = FormatNumber(importeIva)
                .Items(fila).SubItems.Item(10).Text = txtGrantotal.Text
            End With
        End If
        Me.Dispose()

    End Sub
    Private Sub frmCantidadProducto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCantidad.Select()
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress, txtPrecio.KeyPress, txtDto.KeyPress
        ' Enter saves the line and is marked handled so the box does not process it.
        If e.KeyChar = Chr(13) Then
            Call gravarPartida()
            e.Handled = True
        End If
        ' "+" replaces the box value with the result of cambiarPrecioSinIva, passing the current
        ' VAT and a surcharge of 0.
        If e.KeyChar = "+" Then
            Dim caja As TextBox = CType(sender, TextBox)
            e.Handled = True
            Dim valor As Double = 0
            If caja.Text <> "" Then
                valor = caja.Text
            End If
            Dim iva As Double = 0
            If txtIva.Text <> "" Then
                iva = txtIva.Text
            End If
            Dim recargoEquivalencia As Double = 0
            caja.Text = FormatNumber(cambiarPrecioSinIva(valor, iva, recargoEquivalencia))
        End If
        ' A typed period is swallowed and a comma sent in its place, so decimals are entered with
        ' a comma.
        If e.KeyChar = "." Then e.Handled = True : SendKeys.Send(",")
        ' Any character other than digits, period, comma, minus or backspace is blanked out,
        ' including the "+" handled above.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""

    End Sub
    Private Sub txtPrecio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecio.TextChanged
        Call calcularTotal()
    End Sub
    Private Sub txtDto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDto.TextChanged
        Call calcularTotal()
    End Sub

    Private Sub txtConcepto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReferencia.Click, txtConcepto.Click
    End Sub

    Private Sub txtPrecio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecio.Click, txtDto.Click
    End Sub

   
    Private Sub btnBorrarLinea_Click(sender As Object, e As EventArgs) Handles btnBorrarLinea.Click
        ' The line removed is the first selected row of the main list, so a row must be selected
        ' there.
        Dim fila As Integer = frmEditarTpv.lvNota.SelectedIndices(0)
        Dim msgBoxResult As MsgBoxResult
        msgBoxResult = MsgBox("¿Seguro que quiere borrar la linea seleccionada?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso")
        If msgBoxResult = MsgBoxResult.Yes Then
            Call frmEditarTpv.borrarLinea(fila)
            ' The dialog closes only after a confirmed deletion.
            Me.Dispose()
        End If
    End Sub
End Class
