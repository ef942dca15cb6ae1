' Shows a product's movement history. It looks up the product by the reference already in
' lbReferencia, merges purchases, delivery-note sales and project consumption into one
' date-ordered list, and keeps a running stock total. Double-clicking a row opens that document's
' edit form, and the regularize button opens an adjustment dialog. After either dialog closes,
' cargarDatos runs again so the list and totals reflect any change. Callers must fill
' lbReferencia, and lbDestino for edit routing, before calling cargarDatos.
Imports MySql.Data.MySqlClient
Public Class frmHistorialProducto

    Friend Sub cargarDatos()
        ' Requires lbReferencia to hold an existing reference: with no matching row, Rows(0)
        ' throws. The labels are then rewritten with the stored values.
        Dim drConsulta As DataRow = consultar("SELECT * FROM alm_productos  WHERE referencia='" & MySqlHelper.EscapeString(Me.lbReferencia.Text) & "'", bdEmpresaServer).Rows(0)
        Me.lbIdProducto.Text = drConsulta.Item("id")
        Me.lbReferencia.Text = drConsulta.Item("referencia")
        Me.lbConcepto.Text = drConsulta.Item("concepto")

        Dim dtComprasVentas As DataTable
        ' Three UNION ALL branches share one column layout, tagged by the literal fuente. Purchase
        ' rows convert units: cantidad 24 with uds_conversion 12 becomes 2, and precio 1.5 becomes
        ' 18. The supplier LEFT JOIN keeps purchases without a supplier, but MySQL CONCAT then
        ' returns NULL, which the loop shows as REGULARIZACIÓN. Sales use an inner join, so sales
        ' without a local client are left out. Rows in the bin (papelera) are excluded. Sorting by
        ' fecha, then sincronizado, fixes the order the running stock follows.
        dtComprasVentas = consultar("SELECT gast_compras.id, 'entrada' fuente, gast_compras.fecha, CONCAT('Compra Fact/Alb. ',gast_compras.numero,' a ',gast_proveedores.nombrecomercial) descripcion, (gast_compras_productos.cantidad/gast_compras_productos.uds_conversion) cantidad, (gast_compras_productos.precio*gast_compras_productos.uds_conversion) precio, gast_compras_productos.dto, gast_compras_productos.caducidad, gast_compras_productos.lote, gast_compras.sincronizado" &
                        " FROM gast_compras_productos JOIN alm_productos ON gast_compras_productos.idproducto=alm_productos.id JOIN gast_compras ON gast_compras_productos.idcompra=gast_compras.id LEFT JOIN gast_proveedores ON gast_compras.idproveedor=gast_proveedores.id WHERE gast_compras_productos.idproducto=" & drConsulta.Item("id") & " " &
                        " AND gast_compras.papelera=0" &
                        " UNION ALL" &
                        " SELECT ing_albaranes.id, 'venta' fuente, ing_albaranes.fecha, CONCAT('Venta Alb. ', ing_albaranes.numero, ' a ', ing_clientes_locales.nombrecomercial) descripcion, ing_albaranespartidas.cantidad, ing_albaranespartidas.precio, ing_albaranespartidas.dto,ing_albaranespartidas.caducidad, ing_albaranespartidas.lote, ing_albaranes.sincronizado" &
                        " FROM ing_albaranespartidas JOIN ing_albaranes ON ing_albaranespartidas.idalbaran=ing_albaranes.id" &
                        " JOIN ing_clientes_locales ON ing_albaranes.idclientelocal=ing_clientes_locales.id WHERE ing_albaranespartidas.idproducto=" & drConsulta.Item("id") & " " &
                        " AND ing_albaranes.papelera=0" &
                        " UNION ALL" &
                        " SELECT pyt_ejecucion_proyectos.id, 'proyecto' fuente, pyt_ejecucion_proyectos.fecha, CONCAT('Consumo proyecto. ', pyt_ejecucion_proyectos.numero, ' de ', pyt_ejecucion_proyectos.nombre) descripcion, pyt_ejecucion_proyectos_tareas_Materiales.uds cantidad, pyt_ejecucion_proyectos_tareas_Materiales.precio, 0 dto, Null caducidad, Null lote, pyt_ejecucion_proyectos.sincronizado" &
                        " FROM pyt_ejecucion_proyectos_tareas_Materiales JOIN pyt_ejecucion_proyectos_tareas ON pyt_ejecucion_proyectos_tareas_Materiales.idproyectoejecucionTarea=pyt_ejecucion_proyectos_tareas.id JOIN pyt_ejecucion_proyectos ON pyt_ejecucion_proyectos_tareas.idproyectoejecucion=pyt_ejecucion_proyectos.id" &
                        " WHERE pyt_ejecucion_proyectos_tareas_Materiales.idMaterial=" & drConsulta.Item("id") & " And pyt_ejecucion_proyectos.papelera=0" &
                        " ORDER BY fecha, sincronizado", bdEmpresaServer)

        ' Sub-items are added in this order: id, fuente, fecha, descripcion, lote, caducidad,
        ' inbound, outbound, stock. The double-click handler reads fuente at index 1, so this
        ' order must hold.
        lvListado.Items.Clear()
        Dim stock As Double = 0
        ' Holds only the current row's quantity, not a sum.
        Dim total As Decimal
        Dim totalEntradas As Decimal
        Dim totalSalidas As Decimal
        For i = 0 To dtComprasVentas.Rows.Count - 1
            lvListado.Items.Add(dtComprasVentas.Rows(i).Item("id"))
            lvListado.Items(i).SubItems.Add(dtComprasVentas.Rows(i).Item("fuente"))
            If Not IsDBNull(dtComprasVentas.Rows(i).Item("fecha")) Then
                lvListado.Items(i).SubItems.Add(dtComprasVentas.Rows(i).Item("fecha"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If Not IsDBNull(dtComprasVentas.Rows(i).Item("descripcion")) Then
                lvListado.Items(i).SubItems.Add(dtComprasVentas.Rows(i).Item("descripcion"))
            Else
                lvListado.Items(i).SubItems.Add("REGULARIZACIÓN")
            End If
            If Not IsDBNull(dtComprasVentas.Rows(i).Item("lote")) Then
                lvListado.Items(i).SubItems.Add(dtComprasVentas.Rows(i).Item("lote"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If Not IsDBNull(dtComprasVentas.Rows(i).Item("caducidad")) Then
                lvListado.Items(i).SubItems.Add(dtComprasVentas.Rows(i).Item("caducidad"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            ' A NULL cantidad would fail this conversion. Every branch of the query supplies a
            ' quantity column.
            total = dtComprasVentas.Rows(i).Item("cantidad")
            ' These literals must match the fuente strings in the query. Sales and project
            ' consumption both subtract from stock and count as outputs, and only purchases add.
            Select Case dtComprasVentas.Rows(i).Item("fuente")
                Case "venta"
                    lvListado.Items(i).SubItems.Add("")
                    ' Example: entrada 10, venta 3, proyecto 2 gives stock 10, 7, 5, with
                    ' totalEntradas 10 and totalSalidas 5.
                    lvListado.Items(i).SubItems.Add(FormatNumber(total))
                    lvListado.Items(i).ForeColor = Color.Green
                    stock -= total
                    totalSalidas += total
                Case "proyecto"
                    lvListado.Items(i).SubItems.Add("")
                    lvListado.Items(i).SubItems.Add(FormatNumber(total))
                    lvListado.Items(i).ForeColor = Color.Blue
                    stock -= total
                    totalSalidas += total
                Case "entrada"
                    lvListado.Items(i).SubItems.Add(FormatNumber(total))
                    lvListado.Items(i).SubItems.Add("")
                    lvListado.Items(i).ForeColor = Color.Red
                    stock += total
                    totalEntradas += total
            End Select
            ' The balance after this row, so the last row's value equals lbTotalStock.
            lvListado.Items(i).SubItems.Add(FormatNumber(stock))
        Next
        lbTotalEntradas.Text = FormatNumber(totalEntradas)
        lbTotalSalidas.Text = FormatNumber(totalSalidas)
        lbTotalStock.Text = FormatNumber(stock)
    End Sub

    ''' <summary>
    ''' Seeds the default instance of the regularization form with this product's data, then reloads
    ''' after the modal dialog closes so the new movement shows up.
    ''' </summary>
    Private Sub btnRegularizar_Click(sender As Object, e As EventArgs) Handles btnRegularizar.Click
        With frmRegularizarProductoAlmacen
            .lbIdProducto.Text = Me.lbIdProducto.Text
            .txtReferencia.Text = Me.lbReferencia.Text
            .txtConcepto.Text = Me.lbConcepto.Text
            .lbFecha.Text = DateTime.Now.ToShortDateString
            ' Passes the formatted display text, not a raw number, as the current stock.
            .txtStock.Text = lbTotalStock.Text
            .ShowDialog()
        End With
        cargarDatos()
    End Sub

    ''' <summary>
    ''' Opens the source document of the selected row in its editor, chosen by fuente and by
    ''' lbDestino, then reloads the history.
    ''' </summary>
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        If lvListado.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim i As Integer
        Dim id As Integer
        i = lvListado.SelectedIndices(0)
        ' The row text is the document id from the query's first column, converted implicitly from
        ' string to Integer.
        id = lvListado.Items(i).Text
        Select Case lvListado.Items(i).SubItems(1).Text
            Case "entrada"
                ' A lbDestino of "mecanica" picks the workshop editors, and any other value picks
                ' the general ones.
                If Me.lbDestino.Text = "mecanica" Then
                    With frmEditarCompraMecanica
                        .Text = "Editar compra"
                        .lbTitulo.Text = "Modificar compra"
                        .cargarActividades(0)
                        ' The id must be set before cargarCompra, which loads the document for
                        ' that id.
                        .lbId.Text = id
                        .chBloqueo.Checked = True
                        .cargarCompra()
                        .ShowDialog()
                    End With
                Else
                    With frmEditarCompraProductos
                        .Text = "Modificar compra"
                        .cargarActividades(0)
                        .lbId.Text = id
                        .chBloqueo.Checked = True
                        .tcInterprete.Visible = True
                        .btnEliminarDocumento.Enabled = False
                        .cargarCompra()
                        .ShowDialog()
                    End With
                End If
            Case "venta"
                If Me.lbDestino.Text = "mecanica" Then
                    With frmEditarAlbaranMecanica
                        .Text = "Modificar albaran"
                        .lbid.Text = id
                        .cargarActividades(0)
                        ' Fills the line VAT combo using the current date before the albarán is
                        ' loaded.
                        Call CargarComboIvas(.txtIvaPartida, Date.Now, "")
                        .chBloqueo.Visible = True
                        .chBloqueo.Checked = True
                        .cargarDatos()
                        .ShowDialog()
                    End With
                Else
                    With frmEditarAlbaran
                        .Text = "Modificar Albaran"
                        .lbidAlbaran.Text = id
                        .cargarActividades(0)
                        ' When serieIquierda returns True for this series setting, the screen
                        ' positions of the number and series boxes are swapped.
                        If serieIquierda(0, "seriealbaran") = True Then
                            Dim x As Integer = .txtNumero.Left
                            Dim s As Integer = .txtSerie.Left
                            .txtNumero.Left = s
                            .txtSerie.Left = x
                        End If
                        .chBloqueo.Checked = True
                        .cargarAlbaran()
                        .ShowDialog()
                    End With
                End If
            Case "proyecto"
                With frmEditarEjecucionProyecto
                    .cargarActividades(0)
                    ' The id is set before cargarProyecto. Here the lock box is checked after
                    ' loading, not before.
                    .lbid.Text = id
                    .cargarProyecto()
                    .chBloqueo.Checked = True
                    .ShowDialog()
                End With
            ' Unknown sources leave without reloading.
            Case Else
                Exit Sub
        End Select
        ' Reloads so edits made in the dialog are reflected in the running stock and totals.
        cargarDatos()
    End Sub

    Private Sub frmHistorialProducto_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
