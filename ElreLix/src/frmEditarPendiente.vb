''' <summary>
''' Edits one pending client charge line, loading an existing row when lbidpartida holds an id or
''' starting blank otherwise. The client name comes from the CIF, and product data comes from the
''' reference. Subtotal and total are recalculated whenever quantity, price or discount change.
''' gravar validates the input, then inserts or updates the row, refreshes an open pending list and
''' disposes the form. Every VAT and withholding lookup here uses today's date, not the line's own
''' date.
''' </summary>
Public Class frmEditarPendiente
    ''' <summary>
    ''' Activity table bound to txtActividad and scanned by cargarActividades to choose the first
    ''' selection.
    ''' </summary>
    Dim tbActividades As DataTable

    Friend Sub cargarActividades(idActividad As Integer)
        tbActividades = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        ' Sin actividad concreta (0, "todas") se toma la principal.
        For Each fila As DataRow In tbActividades.Rows
            ' The first matching row wins. When a nonzero id matches no row, the selection is left
            ' as the binding set it.
            If fila("id") = idActividad OrElse (idActividad = 0 AndAlso fila("principal")) Then
                txtActividad.SelectedValue = fila("id")
                Exit For
            End If
        Next
    End Sub

    Friend Sub cargarIvasRetenciones()
        ' Each loader gets the combo and returns it, and the result is assigned back. The rates
        ' are those valid today.
        txtIva = modFunciones_comunes.CargarComboIvas(txtIva, Date.Now, "")
        txtRet = modFunciones_comunes.CargarComboRetenciones(txtRet, Date.Now)
    End Sub

    ''' <summary>
    ''' Carga la partida pendiente de lbidpartida para modificarla.
    ''' </summary>
    Friend Sub modificar()
        ' The inner join on the client means a pending row without a matching client returns no
        ' rows, and Rows(0) then fails.
        Dim fila As DataRow = consultar("SELECT p.*, c.cif FROM ing_clientes_pendientes p JOIN ing_clientes c ON p.idcliente=c.id WHERE p.id=@p0", bdEmpresaServer, lbidpartida.Text).Rows(0)
        cargarIvasRetenciones()
        txtActividad.SelectedValue = fila("idactividad")
        txtFecha.Text = Format(fila("fecha"), "dd/MM/yyyy")
        txtCif.Text = fila("cif")
        ' Turns the stored CIF back into the client id and display name.
        cargarCliente()
        txtReferenciaPartida.Text = fila("referencia").ToString
        txtConcepto.Text = fila("concepto").ToString
        txtCantidad.Text = FormatNumber(fila("cantidad"))
        txtPrecio.Text = FormatNumber(fila("precio"))
        ' A zero discount is shown as empty, the same way calcularPartida blanks zero results.
        txtDto.Text = If(fila("dto") <> 0, fila("dto").ToString, "")
        txtIva.Text = ivaValor(fila("iva"), formatoFechaDb(Date.Now))
        txtRet.Text = retencionValor(fila("retencion"), formatoFechaDb(Date.Now))
        ' These labels are set after the combo texts. Changing those texts can raise
        ' SelectedIndexChanged, which rewrites the labels from a lookup, so assigning the stored
        ' types last keeps the saved ones.
        lbtipoIva.Text = fila("iva")
        lbTipoRetencion.Text = fila("retencion")
        calcularPartida()
    End Sub

    Sub cargarCliente()
        lbidcliente.Text = ""
        txtNombre.Text = ""
        If txtCif.Text = "" Then Exit Sub
        Dim dt As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif=@p0", bdEmpresaServer, txtCif.Text)
        If dt.Rows.Count > 0 Then
            lbidcliente.Text = dt.Rows(0)("id")
            txtNombre.Text = (dt.Rows(0)("nombre") & " " & dt.Rows(0)("apellido1") & " " & dt.Rows(0)("apellido2")).ToString.Trim
        End If
    End Sub

    Sub calcularPartida()
        Dim cant As Double, pre As Double, dto As Double
        ' Empty or non-numeric boxes count as 0. For example, 2 × 15 with a 25% discount gives a
        ' subtotal of 30 and a total of 22,5.
        If IsNumeric(txtCantidad.Text) Then cant = CDbl(txtCantidad.Text)
        If IsNumeric(txtPrecio.Text) Then pre = CDbl(txtPrecio.Text)
        If IsNumeric(txtDto.Text) Then dto = CDbl(txtDto.Text)
        Dim subtotal As Double = cant * pre
        Dim total As Double = subtotal - subtotal * dto / 100
        txtSubTotal.Text = If(subtotal <> 0, FormatNumber(subtotal), "")
        txtTotal.Text = If(total <> 0, FormatNumber(total), "")
    End Sub

    Sub productoReferencia(referencia As String)
        ' Both an empty reference and a reference with no product leave every field as it was.
        If referencia = "" Then Exit Sub
        Dim tbProducto As DataTable = consultar("SELECT * FROM alm_productos WHERE referencia=@p0", bdEmpresaServer, referencia)
        If tbProducto.Rows.Count > 0 Then
            txtConcepto.Text = tbProducto.Rows(0).Item("concepto")
            txtPrecio.Text = FormatNumber(tbProducto.Rows(0).Item("precio"))
            txtDto.Text = ""
            If tbProducto.Rows(0).Item("dto") <> 0 Then txtDto.Text = tbProducto.Rows(0).Item("dto")
            txtIva.Text = ivaValor(tbProducto.Rows(0).Item("tipoiva"), formatoFechaDb(Date.Now))
            txtRet.Text = retencionValor(tbProducto.Rows(0).Item("tiporetencion"), formatoFechaDb(Date.Now))
            calcularPartida()
        End If
    End Sub

    Sub gravar()
        cargarCliente()
        ' The client is looked up again from the current CIF, so the saved id matches the text
        ' even if LostFocus never fired.
        If lbidcliente.Text = "" Then MsgBox("Seleccione el cliente", MsgBoxStyle.Information, "Aviso") : txtCif.Focus() : Exit Sub
        If Not IsDate(txtFecha.Text) Then MsgBox("Ponga la fecha", MsgBoxStyle.Information, "Aviso") : txtFecha.Focus() : Exit Sub
        If txtCantidad.Text = "" Then MsgBox("Ponga la cantidad", MsgBoxStyle.Information, "Aviso") : txtCantidad.Focus() : Exit Sub
        If txtPrecio.Text = "" Then MsgBox("Ponga el precio", MsgBoxStyle.Information, "Aviso") : txtPrecio.Focus() : Exit Sub
        ' Only emptiness is checked for quantity and price. A discount that is not numeric is
        ' taken as 0.
        Dim cant As Double = CDbl(txtCantidad.Text), pre As Double = CDbl(txtPrecio.Text), dto As Double = If(IsNumeric(txtDto.Text), CDbl(txtDto.Text), 0)
        ' Positions map to @p0 to @p12. INSERT uses only @p0 to @p11, so lbidpartida at position
        ' 12 serves only the UPDATE. Subtotal and total are recomputed here rather than read from
        ' the boxes: 4 × 2,5 with a 10% discount stores 10 and 9. An empty VAT type is stored as
        ' "EXENTO".
        Dim valores() As Object = {CDate(txtFecha.Text), lbidcliente.Text, txtActividad.SelectedValue, txtReferenciaPartida.Text, txtConcepto.Text,
            cant, pre, cant * pre, dto, cant * pre - cant * pre * dto / 100, If(lbtipoIva.Text = "", "EXENTO", lbtipoIva.Text), lbTipoRetencion.Text, lbidpartida.Text}
        If lbidpartida.Text = "" Then
            execSql("INSERT INTO ing_clientes_pendientes (fecha, idcliente, idactividad, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, retencion) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)", bdEmpresaServer, valores)
        Else
            execSql("UPDATE ing_clientes_pendientes SET fecha=@p0, idcliente=@p1, idactividad=@p2, referencia=@p3, concepto=@p4, cantidad=@p5, precio=@p6, subtotal=@p7, dto=@p8, total=@p9, iva=@p10, retencion=@p11 WHERE id=@p12", bdEmpresaServer, valores)
        End If
        ' The pending list reloads only when one is open.
        If Application.OpenForms.OfType(Of frmListadoPendientes).Any Then frmListadoPendientes.cargarListaPartidas()
        Dispose()
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravar()
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        With frmListadoClientes
            .lbDestino.Text = "editarpendiente"
            .ShowDialog()
        End With
        ' After the dialog closes, the client is looked up from whatever CIF is then in txtCif.
        cargarCliente()
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        With frmListaProductos
            .lbDestino.Text = "editarpendientes"
            .cargarListado()
            .ShowDialog()
        End With
        productoReferencia(txtReferenciaPartida.Text)
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente()
    End Sub

    Private Sub txtReferenciaPartida_LostFocus(sender As Object, e As EventArgs) Handles txtReferenciaPartida.LostFocus
        productoReferencia(txtReferenciaPartida.Text)
    End Sub

    ''' <summary>
    ''' One handler covers all three amount boxes, so each keystroke in any of them recalculates.
    ''' </summary>
    Private Sub importes_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged, txtPrecio.TextChanged, txtDto.TextChanged
        calcularPartida()
    End Sub

    Private Sub txtIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        ' The type is resolved from the chosen rate value and today's date.
        lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(Date.Now))
    End Sub

    Private Sub txtRet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRet.SelectedIndexChanged
        lbTipoRetencion.Text = retencionTipo(txtRet.Text, formatoFechaDb(Date.Now))
    End Sub

    Private Sub frmEditarPendiente_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dispose()
    End Sub
End Class
