''' <summary>
''' A form for entering or editing one line of the proforma shown in frmEditarProformaExt. A product
''' reference is looked up in alm_productos, either after a pause in typing (timed with tmBusqueda
''' and a counter label) or after picking from the frmListaProductos dialog, and the result fills
''' the line's fields. Quantity, price and discount boxes recalculate the subtotal and total on
''' every change. Enter in a numeric box, or the Accept button, hands the line to
''' frmEditarProformaExt.mostarFila. lbFecha must hold a valid date before the VAT and withholding
''' combos or lookups are used.
''' </summary>
Public Class frmEditarPartidasproformaExt

    ''' <summary>
    ''' Loads the VAT and withholding choices valid on the date in lbFecha; CDate throws if that
    ''' label does not hold a date.
    ''' </summary>
    Friend Sub cargarIvasRetenciones()
        CargarComboIvas(txtIva, lbFecha.Text, "")
        CargarComboRetenciones(txtRet, CDate(lbFecha.Text))
    End Sub

    Private Sub txtCantidad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantidad.TextChanged
        calcularPartida()
    End Sub
    ''' <summary>
    ''' Computes subtotal as quantity times price and total as subtotal less dto percent, e.g. 2 ×
    ''' 10 with dto 15 gives 20 and 20 − 3 = 17. Blank boxes count as zero and zero results are
    ''' shown blank. Text that cannot convert, such as a lone "-" while typing, throws and is
    ''' swallowed, leaving the previous figures on screen.
    ''' </summary>
    Public Sub calcularPartida()
        Dim cantidad, precio, subTotal, dto As Double
        Try
            If txtCantidad.Text <> "" Then cantidad = txtCantidad.Text
            If txtPrecio.Text <> "" Then precio = txtPrecio.Text
            If txtDto.Text <> "" Then dto = txtDto.Text
            subTotal = cantidad * precio
            Dim Total As Double = subTotal - ((subTotal * dto) / 100)
            If subTotal <> 0 Then
                txtSubTotal.Text = FormatNumber(subTotal)
            Else
                txtSubTotal.Text = ""
            End If
            If Total <> 0 Then
                txtTotal.Text = FormatNumber(Total)
            Else
                txtTotal.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtPrecio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrecio.TextChanged
        calcularPartida()
    End Sub

    Private Sub txtDto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDto.TextChanged
        calcularPartida()
    End Sub

    ''' <summary>
    ''' Enter saves the line. A period is swallowed and a comma is sent in its place, so decimals
    ''' are typed with a comma. Any other character outside digits, comma, minus and backspace is
    ''' blanked. Chr(13) is not in that list either, so it is also blanked after saving.
    ''' </summary>
    Private Sub txtCantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Same key rules as the quantity box: Enter saves, period becomes comma, other characters are
    ''' blanked.
    ''' </summary>
    Private Sub txtPrecio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same key rules as the quantity box, applied to the discount.
    ''' </summary>
    Private Sub txtDtoPartida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDto.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Exact-match lookup, with single quotes doubled so the literal stays intact. A hit fills the
    ''' line and sets quantity to 1 only if it is empty. A miss clears the descriptive and price
    ''' fields but keeps reference, quantity, VAT and withholding.
    ''' </summary>
    Public Sub productoReferencia(ByVal referencia As String)
        Dim sTabla As DataTable
        sTabla = consultar("SELECT * FROM alm_productos WHERE referencia='" & Replace(referencia, "'", "''") & "'", bdEmpresaServer)
        If sTabla.Rows.Count > 0 Then
            txtReferencia.Text = sTabla.Rows(0)("referencia")
            txtConcepto.Text = sTabla.Rows(0)("concepto")
            If Not IsDBNull(sTabla.Rows(0)("detalle")) Then txtDetalle.Text = sTabla.Rows(0)("detalle") Else txtDetalle.Text = ""
            txtPrecio.Text = FormatNumber(sTabla.Rows(0)("precio"))
            txtDto.Text = ""
            ' A zero discount leaves the box blank rather than showing 0.
            If sTabla.Rows(0)("dto") <> 0 Then txtDto.Text = sTabla.Rows(0)("dto")
            txtIva.Text = ivaValor(sTabla.Rows(0)("tipoiva"), formatoFechaDb(CDate(lbFecha.Text)))
            txtRet.Text = retencionValor(sTabla.Rows(0)("tiporetencion"), formatoFechaDb(CDate(lbFecha.Text).ToShortDateString))
            If txtCantidad.Text = "" Then
                txtCantidad.Text = 1
            End If
            ' Setting Text moves the caret, so while the user is still typing the reference it is
            ' put back at the end and further keystrokes append.
            If txtReferencia.Focused = True Then
                txtReferencia.SelectionStart = txtReferencia.Text.Length
            End If
        Else
            txtConcepto.Text = ""
            txtDetalle.Text = ""
            txtPrecio.Text = ""
            txtDto.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Shows the VAT type that matches the chosen rate on the document date.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIva.SelectedIndexChanged
        lbtipoIva.Text = (ivaTipo(txtIva.Text, formatoFechaDb(CDate(lbFecha.Text).ToShortDateString)))
    End Sub

    ''' <summary>
    ''' Shows the withholding type that matches the chosen value on the document date.
    ''' </summary>
    Private Sub txtRet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRet.SelectedIndexChanged
        lbTipoRetencion.Text = retencionTipo(txtRet.Text, formatoFechaDb(CDate(lbFecha.Text).ToShortDateString))
    End Sub

    Private Sub btnBuscarPartida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarPartida.Click
        buscarPartida()
    End Sub

    ''' <summary>
    ''' Opens the product list modally, tagged with this form as destination. The enabled tabs are a
    ''' comma-separated list built from the company flags, e.g. services and machinery only gives
    ''' "tpServicios,tpMaquinaria". Once the dialog closes, the lookup runs again on whatever
    ''' reference txtReferencia then holds.
    ''' </summary>
    Private Sub buscarPartida()
        With frmListaProductos
            .lbDestino.Text = "editarPartidaProformaEx"
            Dim tabActFinal As String = ""
            If CBool(RWEMPRESA("almServicios")) Then tabActFinal += "tpServicios"
            If CBool(RWEMPRESA("almMateriales")) Then
                If tabActFinal <> "" Then tabActFinal += ","
                tabActFinal += "tpMateriales"
            End If
            If CBool(RWEMPRESA("almMaquinaria")) Then
                If tabActFinal <> "" Then tabActFinal += ","
                tabActFinal += "tpMaquinaria"
            End If
            .tabActivos(tabActFinal)
            .cargarListado()
            .ShowDialog()
            productoReferencia(txtReferencia.Text)
        End With
    End Sub
    ''' <summary>
    ''' F4 in the reference or concept box opens the same product search.
    ''' </summary>
    Private Sub txtReferencia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtReferencia.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarPartida()
        End Select
    End Sub

    Private Sub txtConcepto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarPartida()
        End Select
    End Sub

    ''' <summary>
    ''' Enter jumps to quantity. Any other key resets the counter to 0 and (re)starts the timer, so
    ''' the lookup waits for three ticks with no further typing.
    ''' </summary>
    Private Sub txtReferencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtReferencia.KeyPress
        If e.KeyChar = Chr(13) Then
            txtCantidad.Focus()
            e.Handled = True
        Else
            lbTiempoBusquedaProducto.Text = 0
            tmBusqueda.Start()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmBusqueda.Tick
        ' The label text is both counter and trigger; the string is converted to a number,
        ' incremented, and written back, which raises TextChanged.
        lbTiempoBusquedaProducto.Text = lbTiempoBusquedaProducto.Text + 1
    End Sub

    Private Sub lbTiempoBusquedaProducto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTiempoBusquedaProducto.TextChanged
        ' At the third tick the timer stops and the reference is looked up once.
        If lbTiempoBusquedaProducto.Text = 3 Then
            tmBusqueda.Stop()
            productoReferencia(txtReferencia.Text)
        End If
    End Sub

    ''' <summary>
    ''' Reads the line from the boxes, treating blanks as zero. Subtotal and total are taken as
    ''' displayed, so they rely on calcularPartida having run. Returns without saving when
    ''' cajasNumericas returns false.
    ''' </summary>
    Private Sub gravar()
        Dim fila, referencia, concepto, detalle As String
        Dim cantidad, precio, subTotal, dto, total, iva, ret As Double
        fila = lbFila.Text
        referencia = txtReferencia.Text
        concepto = txtConcepto.Text
        detalle = txtDetalle.Text
        If Not cajasNumericas(txtCantidad, txtPrecio, txtDto) Then Exit Sub
        If txtCantidad.Text <> "" Then cantidad = txtCantidad.Text
        If txtPrecio.Text <> "" Then precio = txtPrecio.Text
        If txtSubTotal.Text <> "" Then subTotal = txtSubTotal.Text
        If txtDto.Text <> "" Then dto = txtDto.Text
        If txtTotal.Text <> "" Then total = txtTotal.Text
        If txtIva.Text <> "" Then iva = txtIva.Text
        If txtRet.Text <> "" Then ret = txtRet.Text
        ' A zero VAT on a line with a concept, while the proforma still has no exemption mention,
        ' opens the exemption-reason dialog modally before the row is sent.
        If iva = 0 And frmEditarProformaExt.lbMencion.Text = "" And concepto <> "" Then
            With frmMotivosExencionIva
                .lbDestino.Text = "proformaExt"
                .cargarDatos()
                .ShowDialog()
            End With
        End If

        frmEditarProformaExt.mostarFila(fila, referencia, concepto, detalle, cantidad, precio, subTotal, dto, total, iva, ret)
        ' A blank lbFila means a new line, so the form is cleared and refocused for the next
        ' entry; otherwise an existing row was edited and the form is disposed.
        If fila = "" Then
            limpiar()
            txtReferencia.Focus()
        Else
            Me.Dispose()
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    ''' <summary>
    ''' Empties the line fields and lbFila, which returns the form to new-line mode for gravar.
    ''' </summary>
    Public Sub limpiar()
        lbFila.Text = ""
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
    ''' The form is disposed on close.
    ''' </summary>
    Private Sub frmEditarPartidasPresupuestoEx_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub lbTiempoBusquedaProducto_Click(sender As Object, e As EventArgs) Handles lbTiempoBusquedaProducto.Click

    End Sub

End Class
