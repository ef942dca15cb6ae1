''' <summary>
''' Records a stock adjustment for one product. Each edit of the counted quantity shows the counted
''' amount minus the current stock. On accept, that difference is saved as a purchase with a single
''' product line, `inventario("Compra")` is called and the form is disposed.
''' </summary>
Public Class frmRegularizarProductoAlmacen

    Private Sub txtCantidad_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        calcularRegularizacion()
    End Sub

    Private Sub calcularRegularizacion()
        Dim importe As Double
        ' Text that does not parse leaves the count at 0, so the difference becomes minus the
        ' stock.
        If txtCantidad.Text <> "" Then Double.TryParse(txtCantidad.Text, importe)
        Dim stock As Double
        If txtStock.Text <> "" Then stock = txtStock.Text
        ' Example: counted 12 with stock 15 shows -3. `gravar` stores this value as the line
        ' quantity.
        txtRegularizacion.Text = FormatNumber(importe - stock)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    Private Sub gravar()
        Dim fecha As String = formatoFechaDb(CDate(lbFecha.Text))
        Dim numero As String = 0
        Dim idCliente As Integer = 0 'valor por defecto de la empresa
        Dim idActividad As Integer = 0
        ' The purchase is filed under the first value `actividadPredefinida` returns for the
        ' company id.
        idActividad = actividadPredefinida(RWEMPRESA("id"))(0)

        execSql("INSERT INTO gast_compras (idtipocompra, fecha, numero, serie, idproveedor,  sincronizado) VALUES " &
     "(0, '" & fecha & "', '" & numero & "', '', " & idCliente & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

        ' The highest id in the table is taken as the id of the header inserted just above.
        Dim idCompra As Integer = consultar("SELECT Max(id) AS Maxid FROM gast_compras", bdEmpresaServer).Rows(0)("Maxid")
        Dim idProducto As Integer = lbIdProducto.Text
        ' The quantity is the displayed difference, so it is negative when fewer units were
        ' counted than were in stock.
        Dim cantidad As Double = txtRegularizacion.Text

        execSql("INSERT INTO gast_compras_productos (orden, idcompra, idproducto, cantidad) VALUES " &
            "(0, " & idCompra & ", " & idProducto & ",  '" & formatoDecimalDb(cantidad) & "')", bdEmpresaServer)

        inventario("Compra")
        Me.Dispose()
    End Sub
End Class
