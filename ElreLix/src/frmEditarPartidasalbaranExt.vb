Imports MySql.Data.MySqlClient
Public Class frmEditarPartidasalbaranExt
    ''' <summary>
    ''' Fills the VAT and withholding combos for the date shown in lbFecha, so lbFecha must hold a
    ''' parseable date first; the VAT loader gets the raw text and the withholding loader gets it
    ''' converted with CDate.
    ''' </summary>
    Friend Sub cargarIvasRetenciones()
        modFunciones_comunes.CargarComboIvas(txtIva, lbFecha.Text, "")
        modFunciones_comunes.CargarComboRetenciones(txtRet, CDate(lbFecha.Text))
    End Sub
    ''' <summary>
    ''' Recomputes subtotal and total from the quantity, price and discount boxes on every change to
    ''' them. For example, quantity 2, price 10 and discount 15 give a subtotal of 20 and a total of
    ''' 20 - 20*15/100 = 17.
    ''' </summary>
    Public Sub calcularPartida()
        Dim cantidad As Double
        If txtCantidad.Text <> "" Then
            ' TryParse leaves the value at 0 when the text is not a number, such as a lone "-"
            ' while typing, so partial input counts as zero instead of throwing.
            Double.TryParse(txtCantidad.Text, cantidad)
        End If
        Dim precio As Double
        If txtPrecio.Text <> "" Then
            Double.TryParse(txtPrecio.Text, precio)
        End If

        Dim subTotal, dto, total As Double
        If txtDto.Text <> "" Then
            Double.TryParse(txtDto.Text, dto)
        End If

        subTotal = cantidad * precio
        total = subTotal - (subTotal * dto / 100)
        ' A zero result is shown as an empty box instead of a formatted zero, and gravar reads an
        ' empty box back as zero.
        If subTotal <> 0 Then
            txtSubTotal.Text = FormatNumber(subTotal)
        Else
            txtSubTotal.Text = ""
        End If
        If total <> 0 Then
            txtTotal.Text = FormatNumber(total)
        Else
            txtTotal.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter saves the line. A typed period is swallowed and a comma is sent instead, so decimals
    ''' use the comma separator. Any other character outside digits, period, comma, minus and
    ''' backspace is replaced by Chr(0).
    ''' </summary>
    Private Sub txtCantidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' InStr returns 0 when the key is not in the allowed set. The period is in that set but
        ' has already been marked handled above.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar, 0) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Same key handling as the quantity box.
    ''' </summary>
    Private Sub txtPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar, 0) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Same key handling as the quantity box, applied to the discount.
    ''' </summary>
    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDto.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar, 0) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Looks up a product by exact reference and copies its data into the line. On no match it
    ''' clears the product fields and sets the product id to 0, but it keeps the reference text the
    ''' user typed.
    ''' </summary>
    Public Sub productoReferencia(referencia As String)
        ' The reference is escaped with MySqlHelper.EscapeString before it is placed inside the
        ' quoted SQL literal.
        Dim dt As DataTable = consultar("SELECT * FROM alm_productos WHERE referencia='" & MySqlHelper.EscapeString(referencia) & "'", bdEmpresaServer)
        If dt.Rows.Count > 0 Then
            lbIdProducto.Text = dt.Rows(0).Item("id")
            txtReferencia.Text = dt.Rows(0).Item("referencia")
            txtConcepto.Text = dt.Rows(0).Item("concepto")
            If Not IsDBNull(dt.Rows(0).Item("detalle")) Then
                txtDetalle.Text = dt.Rows(0).Item("detalle")
            End If
            ' The sale price comes from modAlmacen.PrecioVenta applied to the whole product row.
            txtPrecio.Text = FormatNumber(modAlmacen.PrecioVenta(dt.Rows(0)))
            ' A zero product discount leaves the discount empty.
            txtDto.Text = ""
            If dt.Rows(0).Item("dto") <> 0 Then
                txtDto.Text = dt.Rows(0).Item("dto")
            End If
            ' VAT and withholding values are resolved from the product's type codes as of the
            ' document date in lbFecha.
            txtIva.Text = ivaValor(dt.Rows(0).Item("tipoiva"), formatoFechaDb(CDate(lbFecha.Text)))
            If Not IsDBNull(dt.Rows(0).Item("tiporetencion")) Then
                txtRet.Text = retencionValor(dt.Rows(0).Item("tiporetencion"), formatoFechaDb(CDate(lbFecha.Text).ToShortDateString))
            Else
                txtRet.Text = ""
            End If

            ' Setting the quantity to 1 fires TextChanged, so calcularPartida fills in subtotal
            ' and total straight away.
            If txtCantidad.Text = "" Then
                txtCantidad.Text = 1
            End If
            ' Assigning Text moves the caret to the start, so while the user is still in the
            ' reference box the caret is put back at the end.
            If txtReferencia.Focused Then
                txtReferencia.SelectionStart = txtReferencia.Text.Length()
            End If
        Else
            lbIdProducto.Text = 0
            txtConcepto.Text = ""
            txtDetalle.Text = ""
            txtPrecio.Text = ""
            txtDto.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Keeps the VAT type label in step with the selected percentage, resolved for the document
    ''' date.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(CDate(lbFecha.Text).ToShortDateString))
    End Sub

    Private Sub txtRet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRet.SelectedIndexChanged
        lbTipoRetencion.Text = retencionTipo(txtRet.Text, formatoFechaDb(CDate(lbFecha.Text).ToShortDateString))
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        buscarPartida()
    End Sub
    ''' <summary>
    ''' Opens the product list modally, restricted to the product families the company has enabled;
    ''' for example, services plus machinery gives "tpServicios,tpMaquinaria". After the dialog
    ''' closes, the product is loaded from whatever reference is then in txtReferencia.
    ''' </summary>
    Private Sub buscarPartida()
        With frmListaProductos
            .lbDestino.Text = "editarPartidaAlbaranEx"
            Dim tipos As String = ""
            If RWEMPRESA("almServicios") Then
                tipos &= "tpServicios"
            End If

            If RWEMPRESA("almMateriales") Then
                ' A comma is added only when something is already in the list, so no leading
                ' separator appears.
                If tipos <> "" Then
                    tipos &= ","
                End If
                tipos &= "tpMateriales"
            End If
            If RWEMPRESA("almMaquinaria") Then
                If tipos <> "" Then
                    tipos &= ","
                End If
                tipos &= "tpMaquinaria"
            End If
            .tabActivos(tipos)
            .cargarListado()
            .ShowDialog()
        End With
        productoReferencia(txtReferencia.Text)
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
    ''' Enter moves focus to quantity. Any other key resets the counter in lbTiempoBusquedaProducto
    ''' to 0 and starts the timer, so the lookup waits until typing pauses.
    ''' </summary>
    Private Sub txtReferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferencia.KeyPress
        If e.KeyChar = Chr(13) Then
            txtCantidad.Focus()
            e.Handled = True
        Else
            lbTiempoBusquedaProducto.Text = 0
            tmBusqueda.Start()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' The label text serves as the counter; the text is converted implicitly, increased by one
        ' and written back.
        lbTiempoBusquedaProducto.Text += 1
    End Sub

    Private Sub lbTiempoBusquedaProducto_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusquedaProducto.TextChanged
        ' On the third tick the timer stops and the product is looked up once. Each new key press
        ' resets the count, so continuous typing keeps postponing the search.
        If lbTiempoBusquedaProducto.Text = 3 Then
            tmBusqueda.Stop()
            productoReferencia(txtReferencia.Text)
        End If
    End Sub
    ''' <summary>
    ''' Collects the line values and hands them to frmEditarAlbaranExt.mostarFila. Subtotal and
    ''' total are read from the displayed boxes, not recomputed. An empty lbFila means a new line,
    ''' so the form is cleared for the next entry; otherwise the form is disposed.
    ''' </summary>
    Private Sub gravar()
        Dim fila As String = lbFila.Text
        Dim idProducto As Integer = 0
        If lbIdProducto.Text <> "" Then
            idProducto = lbIdProducto.Text
        End If
        Dim referencia As String = txtReferencia.Text
        Dim concepto As String = txtConcepto.Text
        Dim detalle As String = txtDetalle.Text
        ' Stops the save unless cajasNumericas accepts the quantity, price and discount boxes,
        ' before those boxes are converted with CDbl below.
        If Not cajasNumericas(txtCantidad, txtPrecio, txtDto) Then Exit Sub
        Dim cantidad As Double
        If txtCantidad.Text <> "" Then
            cantidad = CDbl(txtCantidad.Text)
        End If
        Dim precio As Double
        If txtPrecio.Text <> "" Then
            precio = CDbl(txtPrecio.Text)
        End If
        Dim subTotal As Double
        If txtSubTotal.Text <> "" Then
            subTotal = CDbl(txtSubTotal.Text)
        End If
        Dim dto As Double
        If txtDto.Text <> "" Then
            dto = CDbl(txtDto.Text)
        End If
        Dim total As Double
        If txtTotal.Text <> "" Then
            total = CDbl(txtTotal.Text)
        End If
        Dim iva As Double
        If txtIva.Text <> "" Then
            iva = CDbl(txtIva.Text)
        End If
        Dim ret As Double
        If txtRet.Text <> "" Then
            ret = CDbl(txtRet.Text)
        End If

        frmEditarAlbaranExt.mostarFila(fila, referencia, concepto, detalle, cantidad, precio, subTotal, dto, total, iva, ret, idProducto)
        If fila = "" Then
            limpiar()
            txtReferencia.Focus()
        Else
            Me.Dispose()
        End If
    End Sub
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    ''' <summary>
    ''' Resets the inputs so the form can take another line. Clearing lbFila makes the next save
    ''' count as a new line.
    ''' </summary>
    Public Sub limpiar()
        lbFila.Text = ""
        lbIdProducto.Text = ""
        txtReferencia.Text = ""
        txtConcepto.Text = ""
        txtDetalle.Text = ""
        txtCantidad.Text = ""
        txtPrecio.Text = ""
        txtSubTotal.Text = ""
        txtDto.Text = ""
        txtTotal.Text = ""
        txtIva.Text = ""
        txtRet.Text = ""
        lbTipoRetencion.Text = ""
    End Sub
    ''' <summary>
    ''' The form is disposed rather than just hidden when it closes.
    ''' </summary>
    Private Sub frmEditarPartidasPresupuestoEx_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' A single handler for the three numeric boxes keeps subtotal and total live as any of them
    ''' changes.
    ''' </summary>
    Private Sub txtNumeros_TextChanged(sender As Object, e As EventArgs) Handles txtDto.TextChanged, txtCantidad.TextChanged, txtPrecio.TextChanged
        calcularPartida()
    End Sub
End Class
