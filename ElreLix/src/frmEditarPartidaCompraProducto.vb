''' <summary>
''' Edits one product line of a purchase in a form, from looking up the product by reference to
''' handing the finished line to frmEditarCompraProductos.mostarFila. Typing in txtReferencia
''' restarts the tmBusqueda timer, and its tick runs productoReferencia. That lookup fills the
''' concept, last price, IVA and unit-conversion factor, then calls calcularProducto to derive the
''' totals and the warehouse quantity and price. Edits made in the numeric boxes feed back into
''' calcularProducto. An empty lbFila marks a new line: after saving, the form clears itself for the
''' next entry, while an existing line closes the form. The preguntandoCrear flag coordinates the
''' Enter and lost-focus handlers of the reference box so the user is asked only once whether to
''' create a missing product.
''' </summary>
Public Class frmEditarPartidaCompraProducto
    ' True while the Enter handler of the reference box runs, so its lost-focus handler does not prompt as well.
    Private preguntandoCrear As Boolean
    Friend Sub cargarIvas()
        ' The IVA choices depend on the purchase date shown in lbFecha.
        modFunciones_comunes.CargarComboIvas(Me.txtIva, Me.lbFecha.Text, "")
    End Sub
    ''' <summary>
    ''' txt is the box the user is editing, or Nothing after a lookup. It decides which of the
    ''' purchase-unit and warehouse-unit values are recomputed from the others. Empty boxes count as
    ''' 0.
    ''' </summary>
    Friend Sub calcularProducto(ByVal txt As TextBox)
        Dim cantidad, precio, dcto As Double
        If Me.txtCantidad.Text <> "" Then cantidad = CDbl(Me.txtCantidad.Text)
        If Me.txtPrecio.Text <> "" Then precio = CDbl(Me.txtPrecio.Text)
        If Me.txtDto.Text <> "" Then dcto = CDbl(Me.txtDto.Text)
        Dim subTotal = cantidad * precio
        ' The discount is a percentage: quantity 10, price 2 and discount 5 give subtotal 20 and
        ' total 20 - 1 = 19. Zero results are shown as empty boxes.
        Dim total = subTotal - (subTotal * dcto / 100)
        If subTotal <> 0 Then
            Me.txtSubTotal.Text = FormatNumber(subTotal)
        Else
            Me.txtSubTotal.Text = ""
        End If
        If total <> 0 Then
            Me.txtTotal.Text = FormatNumber(total)
        Else
            Me.txtTotal.Text = ""
        End If
        ' After a lookup, both warehouse values come from the conversion factor. With factor 12,
        ' quantity 10 and price 2, the warehouse quantity is 10 / 12 ≈ 0,83 and the warehouse
        ' price is 2 × 12 = 24.
        If IsNothing(txt) Then
            Dim conversion As Double = CDbl(Me.lbConversionUds.Text)
            Dim cant As Double = cantidad / conversion
            Dim precioA As Double = precio * conversion
            Me.txtCantAlmacen.Text = FormatNumber(cant)
            Me.txtPrecioAlmacen.Text = FormatNumber(precioA)
        Else
            Select Case txt.Name
                ' Editing the warehouse quantity recomputes the factor instead: quantity 24 with
                ' warehouse quantity 2 gives a factor of 12, and the warehouse price becomes price
                ' × 12.
                Case "txtCantAlmacen"
                    If Me.txtCantAlmacen.Text <> "" Then
                        Dim cant As Double = CDbl(Me.txtCantAlmacen.Text)
                        Dim conversion As Double = cantidad / cant
                        Dim precioA As Double = precio * conversion
                        Me.lbConversionUds.Text = FormatNumber(conversion, 3)
                        Me.txtPrecioAlmacen.Text = FormatNumber(precioA)
                    Else
                        Me.txtPrecioAlmacen.Text = FormatNumber(0)
                    End If
                Case "txtCantidad"
                    Dim conversion As Double = CDbl(Me.lbConversionUds.Text)
                    Dim cant As Double = cantidad / conversion
                    Me.txtCantAlmacen.Text = FormatNumber(cant)
                Case "txtPrecio"
                    Dim conversion As Double = CDbl(Me.lbConversionUds.Text)
                    Dim precioA As Double = precio * conversion
                    Me.txtPrecioAlmacen.Text = FormatNumber(precioA)
            End Select
        End If
    End Sub



    ''' <summary>
    ''' Normalises the typed expiry date, passing the current year to the formatter.
    ''' </summary>
    Private Sub txtCaducidad_LostFocus(sender As Object, e As EventArgs) Handles txtCaducidad.LostFocus
        Me.txtCaducidad.Text = formatoCortoFecha(Me.txtCaducidad.Text, Date.Now.Year)
    End Sub

    ''' <summary>
    ''' An empty reference does nothing. A match fills the line and moves the focus, and no match
    ''' clears only the product id, concept and discount.
    ''' </summary>
    Friend Sub productoReferencia(ByVal referencia As String)
        If referencia <> "" Then
            Dim idProveedor As Integer = CInt(Me.lbIdProveedor.Text)
            ' Doubles backslashes and single quotes so the reference can sit inside the quoted SQL
            ' literal.
            Dim referenciaSql As String = referencia.Replace("\", "\\").Replace("'", "''")
            ' The supplier filter sits in the join condition, so it only decides which purchase
            ' rows get a date. Product rows are not filtered by supplier. ORDER BY fecha DESC
            ' LIMIT 1 keeps one row, preferring the latest dated purchase.
            Dim dt As DataTable = consultar("SELECT alm_productos.id, alm_productos.referencia, alm_productos.concepto, alm_productos.tipoiva, gast_compras_productos.precio, gast_compras_productos.uds_conversion, gast_compras.idproveedor FROM alm_productos LEFT JOIN gast_compras_productos ON alm_productos.id=gast_compras_productos.idproducto LEFT JOIN gast_compras ON gast_compras_productos.idcompra=gast_compras.id And gast_compras.idproveedor=" & idProveedor & " WHERE alm_productos.referencia='" & referenciaSql & "' AND alm_productos.papelera=0 ORDER BY gast_compras.fecha DESC LIMIT 1", bdEmpresaServer)
            If dt.Rows.Count > 0 Then
                Me.lbIdProducto.Text = dt.Rows(0).Item("id")
                Me.txtConcepto.Text = dt.Rows(0).Item("concepto")
                Me.txtCantidad.Text = "1"
                ' The price comes from the chosen purchase line, and it is left empty when the
                ' product has never been bought.
                If Not IsDBNull(dt.Rows(0).Item("precio")) Then Me.txtPrecio.Text = FormatNumber(dt.Rows(0).Item("precio")) Else Me.txtPrecio.Text = ""
                Me.txtIva.Text = ivaValor(dt.Rows(0).Item("tipoiva"), formatoFechaDb(CDate(Me.lbFecha.Text)))
                ' Si la linea proveedor no tiene unidades de conversion de producto, se buscan en su nombre
                If Not IsDBNull(dt.Rows(0).Item("uds_conversion")) Then
                    Me.lbConversionUds.Text = FormatNumber(dt.Rows(0).Item("uds_conversion"), 3)
                Else
                    Dim conversion As Integer = 1
                    Dim conversionTxt As String = Me.txtConcepto.Text


                    ' Takes the word just before "UDS." in the concept. "CAJA 12UDS." gives 12,
                    ' but "CAJA 12 UDS." leaves an empty last piece after the split, so the factor
                    ' stays 1.
                    Dim pos = conversionTxt.IndexOf("UDS.")
                    If pos > -1 Then
                        Dim conversionArray() As String = conversionTxt.Substring(0, pos).Split(" ")
                        conversionTxt = conversionArray(conversionArray.Length - 1)
                        If IsNumeric(conversionTxt) Then conversion = CInt(conversionTxt)
                    End If
                    Me.lbConversionUds.Text = conversion
                End If
                If Me.txtCantidad.Text = "" Then Me.txtCantidad.Text = 1
                ' Passing Nothing makes calcularProducto recompute both warehouse values from the
                ' new factor.
                Call calcularProducto(Nothing)
                ' A timer-driven lookup while the user is still typing keeps the cursor at the end
                ' of the reference. Otherwise the user is moved on to the quantity.
                If Me.txtReferencia.Focused Then
                    Me.txtReferencia.SelectionStart = Me.txtReferencia.Text.Length
                Else
                    Me.txtCantidad.Focus()
                End If
            Else
                Me.lbIdProducto.Text = ""
                Me.txtConcepto.Text = ""
                Me.txtDto.Text = ""
            End If
        End If
    End Sub
    Private Sub txtCalculo_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged, txtPrecio.TextChanged, txtDto.TextChanged, txtCantAlmacen.TextChanged, txtPrecioAlmacen.TextChanged
        Dim txt As TextBox = CType(sender, TextBox)
        ' Only user edits trigger a recalculation. The values calcularProducto writes into the
        ' other boxes happen while those boxes are unfocused, so they do not cascade back into it.
        If txt.Focused Then
            Call calcularProducto(txt)
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Call gravar()
    End Sub

    ''' <summary>
    ''' Does nothing until a product is resolved. Subtotal and total are taken from their boxes as
    ''' displayed rather than recomputed here.
    ''' </summary>
    Friend Sub gravar()
        If Me.lbIdProducto.Text <> "" Then
            Dim fila As String = Me.lbFila.Text
            Dim idproducto As Integer = CInt(Me.lbIdProducto.Text)
            Dim referencia As String = Me.txtReferencia.Text
            Dim concepto As String = Me.txtConcepto.Text
            Dim caducidad As String = Me.txtCaducidad.Text
            Dim lote As String = Me.txtLote.Text
            Dim cantidad, precio, subTotal, dcto, total, iva As Double
            If Me.txtCantidad.Text <> "" Then cantidad = CDbl(Me.txtCantidad.Text)
            If Me.txtPrecio.Text <> "" Then precio = CDbl(Me.txtPrecio.Text)
            If Me.txtSubTotal.Text <> "" Then subTotal = CDbl(Me.txtSubTotal.Text)
            If Me.txtDto.Text <> "" Then dcto = CDbl(Me.txtDto.Text)
            If Me.txtTotal.Text <> "" Then total = CDbl(Me.txtTotal.Text)
            If Me.txtIva.Text <> "" Then iva = CDbl(Me.txtIva.Text)
            Dim conversion As Double = CDbl(Me.lbConversionUds.Text)
            frmEditarCompraProductos.mostarFila(fila, referencia, concepto, caducidad, lote, cantidad, precio, subTotal, dcto, total, iva, idproducto, "", Nothing, conversion)

            ' A new line clears the form and returns to the reference box for the next product,
            ' while editing an existing row closes the form.
            If fila = "" Then
                Call limpiar()
                Me.txtReferencia.Focus()
            Else
                Me.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' lbConversionUds is not reset here. The next productoReferencia overwrites it.
    ''' </summary>
    Sub limpiar()
        Me.lbFila.Text = ""
        Me.txtReferencia.Text = ""
        Me.txtConcepto.Text = ""
        Me.txtCaducidad.Text = ""
        Me.txtLote.Text = ""
        Me.txtCantidad.Text = ""
        Me.txtPrecio.Text = ""
        Me.txtSubTotal.Text = ""
        Me.txtDto.Text = ""
        Me.txtTotal.Text = ""
        Me.txtIva.Text = ""
        Me.txtCantAlmacen.Text = ""
        Me.txtPrecioAlmacen.Text = ""
        Me.lbIdProducto.Text = ""
    End Sub

    Private Sub txtgravar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress, txtCantAlmacen.KeyPress, txtPrecioAlmacen.KeyPress, txtPrecio.KeyPress, txtSubTotal.KeyPress, txtTotal.KeyPress, txtDto.KeyPress
        ' Enter saves the line from any numeric box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Call gravar()
            e.Handled = True
        End If
        ' A typed period is swallowed and a comma is sent in its place, so decimals are entered
        ' with a comma.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' validar solo numeros, punto y coma
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub


    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        Call buscarPartida()
    End Sub
    Private Sub buscarPartida()
        With frmListadoAlmacen
            .lbDestino.Text = "EditarCompraProducto"
            .txtEscasos.Text = "Todos"
            Call cargarComboAlmacenes(.txtAlmacen)
            Call .cargarGrupos()
            Call .cargarListado()
            .ShowDialog()
        End With
    End Sub

    Private Sub txtReferencia_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferencia.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Dispose()
            Case Keys.F4
                Call buscarPartida()
        End Select
    End Sub

    Private Sub txtConcepto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                Call buscarPartida()
        End Select
    End Sub

    Private Sub frmEditarPartidaCompraProducto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmEditarPartidaCompraProducto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When pbInterprete is visible on the purchase form, this form shifts left by half that
        ' control's width.
        If frmEditarCompraProductos.pbInterprete.Visible Then Me.Left = Me.Left - (frmEditarCompraProductos.pbInterprete.Width / 2)
    End Sub

    Private Sub txtReferencia_TextChanged(sender As Object, e As EventArgs) Handles txtReferencia.TextChanged
        ' Lookup while typing is only for new lines. The timer is restarted on every keystroke, so
        ' the search runs once typing pauses.
        If Me.lbFila.Text = "" Then
            Me.tmBusqueda.Stop()
            Me.tmBusqueda.Start()
        End If
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' Stopped first so a single pause triggers exactly one lookup.
        Me.tmBusqueda.Stop()
        Call productoReferencia(Me.txtReferencia.Text)
    End Sub

    Private Sub txtReferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferencia.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            ' Set before anything can take the focus away, so txtReferencia_LostFocus skips its
            ' own prompt while this handler shows message boxes or dialogs.
            preguntandoCrear = True

            Call productoReferencia(Me.txtReferencia.Text)
            If Me.lbIdProducto.Text = "" Then
                Dim mensaje As MsgBoxResult = MsgBox("Producto no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aivso")
                If mensaje = MsgBoxResult.Yes Then
                    With frmEditarMaterial
                        .txtCalculo.Text = "Uds."
                        Call .cargarIvasRetenciones()
                        .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
                        Call .cargarGrupos()
                        .lbDestino.Text = "editarCompra"
                        .txtReferencia.Text = Me.txtReferencia.Text
                        .ShowDialog()
                    End With
                End If
            End If
            ' Repaints and waits briefly so the filled values are visible before the line may be
            ' saved automatically.
            Me.Refresh()
            Threading.Thread.Sleep(300)
            ' Saves straight away only when a price other than "0,00" is present. Otherwise the
            ' user is left in the price box to type one.
            If Me.txtPrecio.Text <> "" And Me.txtPrecio.Text <> "0,00" Then
                Call Me.gravar()
            Else
                Me.txtPrecio.Select()
            End If
            preguntandoCrear = False
        End If
    End Sub

    Private Sub txtReferencia_LostFocus(sender As Object, e As EventArgs) Handles txtReferencia.LostFocus
        ' The Enter handler already handles the missing-product prompt.
        If preguntandoCrear Then Exit Sub
        If Me.txtReferencia.Text <> "" And Me.lbIdProducto.Text = "" Then
            Dim mensaje As MsgBoxResult = MsgBox("Producto no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
            If mensaje = MsgBoxResult.Yes Then
                With frmEditarMaterial
                    .lbDestino.Text = "editarCompra"
                    .txtReferencia.Text = Me.txtReferencia.Text
                    .txtCalculo.Text = "Uds."
                    Call .cargarIvasRetenciones()
                    .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
                    Call .cargarGrupos()
                    .ShowDialog()
                    ' After the creation dialog closes, the reference is looked up again so a
                    ' newly created product fills the line.
                    Call productoReferencia(Me.txtReferencia.Text)
                    Me.txtCantidad.Select()
                End With
            Else
                ' Declining creation clears the reference and keeps the user in the reference box.
                Me.txtReferencia.Text = ""
                Me.txtReferencia.Select()
            End If
        Else
            Me.txtCantidad.Select()
        End If

    End Sub

End Class
