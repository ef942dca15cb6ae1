' Edits one product line of a mechanical purchase. Typing a reference looks the product up, fills
' concept, quantity 1, the last price paid to this supplier and the VAT rate, and recalculates the
' line totals whenever quantity, price or discount change. Saving hands the values to
' frmEditarCompraMecanica.mostarFila, then clears the form for another new line or closes it when
' an existing row was edited. An unknown reference can open frmEditarMaterial to create the
' product, and F4 or the search button open frmListadoAlmacen. After either dialog closes, the
' lookup runs again on txtReferencia. lbIdProveedor must hold a number and lbFecha a date before
' any lookup.
Imports System.Data.OleDb

Public Class frmEditarCompraMecanicaProducto

    Friend Sub productoReferencia(referencia As String)

        If referencia <> "" Then
            Dim idProveedor As Integer = lbIdProveedor.Text
            ' Doubles backslashes and single quotes so the reference fits inside the quoted SQL
            ' literal, e.g. O'Brien becomes O''Brien.
            Dim referenciaSql As String = referencia.Replace("\", "\\").Replace("'", "''")

            ' The supplier test sits in the second join's ON clause, not in WHERE, so a product
            ' never bought from this supplier still returns one row. IF() blanks prices from other
            ' suppliers' purchases, and ordering by newest date with LIMIT 1 keeps a single line.
            Dim tRef As DataTable = consultar("SELECT alm_productos.id, alm_productos.referencia, alm_productos.concepto, alm_productos.tipoiva, IF(gast_compras.id IS NULL, NULL, gast_compras_productos.precio) AS precio, gast_compras_productos.uds_conversion, gast_compras.idproveedor FROM alm_productos" &
            " LEFT JOIN gast_compras_productos ON alm_productos.id=gast_compras_productos.idproducto" &
            " LEFT JOIN gast_compras ON gast_compras_productos.idcompra=gast_compras.id And gast_compras.idproveedor=" & idProveedor &
            " WHERE alm_productos.referencia='" & referenciaSql & "' AND alm_productos.papelera=0" &
            " ORDER BY gast_compras.fecha DESC" &
            " LIMIT 1", bdEmpresaServer)

            If tRef.Rows.Count > 0 Then
                lbIdProducto.Text = tRef.Rows(0)("id")
                txtConcepto.Text = tRef.Rows(0)("concepto")
                txtCantidad.Text = "1"
                ' With no earlier purchase from this supplier, the price box keeps whatever it
                ' already held.
                If Not IsDBNull(tRef.Rows(0)("precio")) Then txtPrecio.Text = FormatNumber(tRef.Rows(0)("precio"))
                ' The VAT percentage depends on both the product's tax type and the purchase date.
                txtIva.Text = ivaValor(tRef.Rows(0)("tipoiva"), formatoFechaDb(lbFecha.Text))

                calcularProducto()

                ' Keeps the caret at the end if the lookup ran while the user was still in the
                ' reference box; otherwise moves on to quantity.
                If txtReferencia.Focused Then
                    txtReferencia.SelectionStart = txtReferencia.Text.Length
                Else
                    txtCantidad.Focus()
                End If
            Else
                ' An empty product id is what the LostFocus handler uses to offer creation, and
                ' what makes gravar refuse to save.
                lbIdProducto.Text = ""
                txtConcepto.Text = ""
                txtDto.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty or unparsable boxes count as zero. Example: quantity 3, price 10 and discount 15 give
    ''' subtotal 30 and total 30 - 4.5 = 25.5. A zero result blanks the box instead of showing 0.
    ''' </summary>
    Friend Sub calcularProducto()
        Dim cantidad As Double
        If txtCantidad.Text <> "" Then Double.TryParse(txtCantidad.Text, cantidad)

        Dim precio As Double
        If txtPrecio.Text <> "" Then Double.TryParse(txtPrecio.Text, precio)

        Dim dto As Double
        If txtDto.Text <> "" Then Double.TryParse(txtDto.Text, dto)

        Dim subtotal, total As Double

        subtotal = cantidad * precio
        total = subtotal - (subtotal * dto / 100)

        If subtotal <> 0 Then
            txtSubTotal.Text = FormatNumber(subtotal)
        Else
            txtSubTotal.Text = ""
        End If

        If total <> 0 Then
            txtTotal.Text = FormatNumber(total)
        Else
            txtTotal.Text = ""
        End If

    End Sub

    Friend Sub cargarIvas()
        CargarComboIvas(txtIva, lbFecha.Text, "")
    End Sub
    ''' <summary>
    ''' Runs the lookup every time focus leaves, even if the text is unchanged.
    ''' </summary>
    Private Sub txtReferencia_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtReferencia.LostFocus
        productoReferencia(txtReferencia.Text)

        If txtReferencia.Text <> "" AndAlso lbIdProducto.Text = "" Then
            Dim respuesta As MsgBoxResult = MsgBox("Producto no encontrado, ¿Desea crearlo?", MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso")

            If respuesta = MsgBoxResult.Yes Then
                ' Uses the default instance. lbDestino tells the material form where to send its
                ' result, and the lookup after ShowDialog picks up the newly created product.
                With frmEditarMaterial
                    .lbDestino.Text = "editarCompraMecanica"
                    .txtReferencia.Text = txtReferencia.Text
                    .txtCalculo.Text = "Uds."

                    .cargarIvasRetenciones()
                    .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))

                    .cargarGrupos()
                    .ShowDialog()

                    productoReferencia(txtReferencia.Text)

                    txtCantidad.Select()
                End With
            Else
                ' Declining wipes the reference and keeps focus there, so no unknown product is
                ' left in the line.
                txtReferencia.Text = ""
                txtReferencia.Select()
            End If
        Else
            txtCantidad.Select()
        End If
    End Sub

    Private Sub btnBuscarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarPartida.Click
        buscarPartida()
    End Sub

    ''' <summary>
    ''' The lookup after ShowDialog reads txtReferencia, so its value when the list closes decides
    ''' the product.
    ''' </summary>
    Private Sub buscarPartida()
        Dim frm As New frmListadoAlmacen

        With frm
            .lbDestino.Text = "EditarCompraMecanica"
            .txtEscasos.Text = "Todos"

            cargarComboAlmacenes(.txtAlmacen)

            .cargarGrupos()
            .cargarListado()
            .ShowDialog()

            productoReferencia(txtReferencia.Text)
        End With
    End Sub

    Private Sub txtReferencia_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtReferencia.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape discards the line without saving.
                Me.Dispose()
            Case Keys.F4
                buscarPartida()
        End Select
    End Sub

    Private Sub txtConcepto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarPartida()
        End Select
    End Sub

    ''' <summary>
    ''' One handler for all three boxes keeps subtotal and total current on every keystroke.
    ''' </summary>
    Private Sub txtCantidad_TextChanged(sender As Object, e As System.EventArgs) Handles txtCantidad.TextChanged, txtPrecio.TextChanged, txtDto.TextChanged
        calcularProducto()
    End Sub

    Private Sub txtCantidad_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress, txtPrecio.KeyPress, txtDto.KeyPress
        ' Enter saves the line.
        If e.KeyChar = ChrW(13) Then
            gravar()
            e.Handled = True
        End If

        ' A typed dot is swallowed and a comma is sent instead. That comma comes back through this
        ' handler and passes the filter below.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any character other than digits, separators, minus or backspace (Chr 8) is cancelled by
        ' replacing it with Chr(0).
        If (InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0) Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until a product has been found.
    ''' </summary>
    Friend Sub gravar()
        If lbIdProducto.Text <> "" Then
            Dim fila As String = lbFila.Text
            Dim idProducto As Integer = lbIdProducto.Text
            Dim referencia As String = txtReferencia.Text
            Dim concepto As String = txtConcepto.Text
            Dim cantidad, precio, subtotal, dto, total, iva As Double
            ' Implicit text-to-Double conversions. Subtotal and total are read back from their
            ' formatted boxes rather than recomputed.
            If txtCantidad.Text <> "" Then cantidad = txtCantidad.Text
            If txtPrecio.Text <> "" Then precio = txtPrecio.Text
            If txtSubTotal.Text <> "" Then subtotal = txtSubTotal.Text
            If txtDto.Text <> "" Then dto = txtDto.Text
            If txtTotal.Text <> "" Then total = txtTotal.Text
            If txtIva.Text <> "" Then iva = txtIva.Text
            frmEditarCompraMecanica.mostarFila(fila, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, idProducto)

            ' An empty row marker means a new line, so the form resets for the next entry;
            ' otherwise an existing row was edited and the form closes.
            If fila = "" Then
                limpiar()
                txtReferencia.Focus()
            Else
                Me.Dispose()
            End If
        End If
    End Sub

    Private Sub limpiar()
        lbFila.Text = ""
        txtReferencia.Text = ""
        txtConcepto.Text = ""
        txtCantidad.Text = ""
        txtPrecio.Text = ""
        txtSubTotal.Text = ""
        txtDto.Text = ""
        txtTotal.Text = ""
        txtIva.Text = ""
        lbIdProducto.Text = ""
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Disposes the form on close so that no state carries over to the next time it opens.
    ''' </summary>
    Private Sub frmEditarCompraMecanicaProducto_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtReferencia_TextChanged(sender As Object, e As EventArgs) Handles txtReferencia.TextChanged

    End Sub

End Class
