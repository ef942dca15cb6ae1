Public Class frmListadoAlmacen
    ''' <summary>
    ''' Holds the last query result; cargarListado replaces it on every call, and its row i matches
    ''' list item i.
    ''' </summary>
    Dim filtrado As DataTable

    ''' <summary>
    ''' Doubles backslashes and single quotes so typed text can sit inside a single-quoted SQL
    ''' literal, e.g. O'Neil\x becomes O''Neil\\x.
    ''' </summary>
    Private Function escaparTexto(texto As String) As String
        Return texto.Replace("\", "\\").Replace("'", "''")
    End Function

    Public Sub cargarListado()
        Dim agotados As String = ""
        ' Compares the combo text literally: "Excasos" keeps products whose stock (compras minus
        ' ventas) is below avisoEscaso, ">Escasos" keeps those at or above it, and any other text
        ' adds no stock condition.
        Select Case txtEscasos.Text
            Case "Excasos"
                agotados = " AND (alm_inventario.compras-alm_inventario.ventas)<alm_productos.avisoEscaso "
            Case ">Escasos"
                agotados = " AND (alm_inventario.compras-alm_inventario.ventas)>=alm_productos.avisoEscaso "
        End Select

        ' 20-06-2023* Añadido el grupo
        Dim grupo As String = ""
        If txtGrupo.Text <> "Todos" Then
            grupo = " AND alm_productos.grupo='" & escaparTexto(txtGrupo.Text) & "' "
        End If
        ' precioCompra is the purchase price less its discount percentage, e.g. 100 with dtoCompra
        ' 10 gives 90; precioVenta adds margen to the undiscounted price, e.g. 100 with margen 25
        ' gives 125. The LEFT JOIN keeps products with no inventory row, whose compras, ventas and
        ' prices come back NULL. The search term is matched against referencia and concepto joined
        ' by a space, so it can span both fields.
        filtrado = consultar("SELECT alm_productos.id, alm_productos.referencia, alm_productos.grupo, alm_productos.concepto, " _
                             & "alm_inventario.compras, alm_inventario.ventas, (alm_inventario.precioCompra-(alm_inventario.precioCompra*alm_inventario.dtoCompra/100)) precioCompra, " _
                             & "(alm_inventario.precioCompra+(alm_inventario.precioCompra*alm_productos.margen/100)) precioVenta, alm_productos.avisoEscaso, alm_productos.tipoiva " _
                             & "FROM alm_productos LEFT JOIN alm_inventario ON alm_productos.id=alm_inventario.idproducto " _
                             & "WHERE CONCAT (alm_productos.referencia,' ', alm_productos.concepto) LIKE '%" & escaparTexto(txtbusca.Text) & "%' AND alm_productos.tipo='Material' " _
                             & agotados & " " & grupo _
                             & " AND alm_productos.papelera=0 ORDER BY alm_productos.concepto", bdEmpresaServer)

        lvListado.Items.Clear()
        ' Defaulting lbid to the first row lets enviarDatos look a product up even when no row was
        ' clicked; with no rows lbid is cleared.
        If filtrado.Rows.Count > 0 Then
            lbid.Text = filtrado.Rows(0).Item("id")
        Else
            lbid.Text = ""
        End If
        Dim dbCompras As Decimal
        Dim dbVentas As Double
        Dim dbStock As Double
        Dim avisoEscaso As Double
        Dim dbPrecioCompra, dbPrecioVenta As Decimal
        ' Subitem positions are 0 id, 1 referencia, 2 grupo, 3 concepto, 4 compras, 5
        ' precioCompra, 6 ventas, 7 precioVenta, 8 stock, 9 tipoiva; enviarDatos and the history
        ' dialog read positions 1, 3 and 7, so reordering these adds changes what they receive.
        For i As Integer = 0 To filtrado.Rows.Count - 1

            dbCompras = 0
            ' A NULL comes from a product without an inventory row and counts as 0.
            If Not IsDBNull(filtrado.Rows(i).Item("compras")) Then dbCompras = filtrado.Rows(i).Item("compras")

            dbVentas = 0
            If Not IsDBNull(filtrado.Rows(i).Item("ventas")) Then dbVentas = filtrado.Rows(i).Item("ventas")

            ' For example, 12 bought and 5 sold gives a stock of 7.
            dbStock = dbCompras - dbVentas

            avisoEscaso = filtrado.Rows(i).Item("avisoEscaso")

            lvListado.Items.Add(filtrado.Rows(i).Item("id"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("referencia"))
            Dim grupoItem As String = ""
            If Not IsDBNull(filtrado.Rows(i).Item("grupo")) Then grupoItem = filtrado.Rows(i).Item("grupo")

            lvListado.Items(i).SubItems.Add(grupoItem)
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("concepto"))
            lvListado.Items(i).SubItems.Add(FormatNumber(dbCompras))

            dbPrecioCompra = 0
            If Not IsDBNull(filtrado.Rows(i).Item("precioCompra")) Then dbPrecioCompra = filtrado.Rows(i).Item("precioCompra")

            lvListado.Items(i).SubItems.Add(FormatNumber(dbPrecioCompra))
            lvListado.Items(i).SubItems.Add(FormatNumber(dbVentas))

            dbPrecioVenta = 0
            If Not IsDBNull(filtrado.Rows(i).Item("precioVenta")) Then dbPrecioVenta = filtrado.Rows(i).Item("precioVenta")
            lvListado.Items(i).SubItems.Add(FormatNumber(dbPrecioVenta))

            lvListado.Items(i).SubItems.Add(FormatNumber(dbStock))

            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("tipoiva"))

            ' Uses the same comparison as the "Excasos" filter: stock 7 with avisoEscaso 10 is
            ' shown orange-red, stock 10 or more dark green, both in bold.
            If dbStock < avisoEscaso Then
                lvListado.Items(i).ForeColor = Color.OrangeRed
                lvListado.Items(i).Font = New Font(lvListado.Font, FontStyle.Bold)
            Else
                lvListado.Items(i).ForeColor = Color.DarkGreen
                lvListado.Items(i).Font = New Font(lvListado.Font, FontStyle.Bold)
            End If

        Next
    End Sub

    ''' <summary>
    ''' The Delete button and the Delete key in the list both go through eliminar.
    ''' </summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub
    Public Sub eliminar()
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        ' With nothing selected, the first item is selected so that SelectedIndices(0) exists.
        If lvListado.Items.Count <> 0 Then
            If lvListado.SelectedItems.Count = 0 Then
                lvListado.Items(0).Selected = True
            End If
            With frmHistorialProducto
                ' Passes the referencia in subitem 1, not the id, together with this form's
                ' destination.
                .lbReferencia.Text = lvListado.Items(lvListado.SelectedIndices(0)).SubItems(1).Text
                .lbDestino.Text = lbDestino.Text
                .cargarDatos()
                .ShowDialog()
                ' Reloads after the modal dialog closes so changes made there show in the list.
                cargarListado()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the Modificar button; enviarDatos falls back to it for destinations it does
    ''' not handle.
    ''' </summary>
    Public Sub modificar()
        If lvListado.Items.Count <> 0 Then
            If lvListado.SelectedItems.Count = 0 Then
                lvListado.Items(0).Selected = True
            End If
            With frmHistorialProducto
                .lbReferencia.Text = lvListado.Items(lvListado.SelectedIndices(0)).SubItems(1).Text
                .lbDestino.Text = lbDestino.Text
                .cargarDatos()
                .ShowDialog()
                cargarListado()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Enter sends the selected row, or the first row, just as a double-click does.
    ''' </summary>
    Private Sub txtbusca_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                enviarDatos()
        End Select
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged

    End Sub

    Private Sub opNombre_Click(sender As Object, e As EventArgs)
        txtbusca.Focus()
    End Sub

    Private Sub opCif_Click(sender As Object, e As EventArgs)
        txtbusca.Focus()
    End Sub

    ''' <summary>
    ''' Keeps lbid in step with the clicked row, since two destinations in enviarDatos look the
    ''' product up by lbid.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        lbid.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminar()
        End Select

    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

    End Sub

    Private Sub btnPdf_Click(sender As Object, e As EventArgs) Handles btnPdf.Click

    End Sub

    Private Sub frmListaProductos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub
    ''' <summary>
    ''' n is the selected index, or 0 when nothing is selected, so the first row is sent by default.
    ''' </summary>
    Public Sub enviarDatos()
        ' El doble click selecciona el registro y lo envia al formulario emisor
        Dim n As Integer = 0
        If lvListado.SelectedItems.Count > 0 Then
            n = lvListado.SelectedIndices(0)
        End If

        ' Stops before any Items(n) access when the list is empty.
        If lvListado.Items.Count = 0 Then Exit Sub

        Select Case lbDestino.Text
            Case "editarProyecto_material"
                With frmProyectoEditarTarea
                    .txtReferenciaMaterial.Text = lvListado.Items(n).SubItems(1).Text
                    .txtConceptoMaterial.Text = lvListado.Items(n).SubItems(3).Text
                    ' Subitem 7 is the sales price text as formatted for display.
                    .txtPrecioMaterial.Text = lvListado.Items(n).SubItems(7).Text
                End With
                Me.Dispose()
            Case "editarOrdenTrabajoMaterialMecanica"

                ' Looks the product up again by lbid and computes the sales price from the raw
                ' precioCompra and margen, e.g. 80 with margen 50 gives 120, with quantity
                ' defaulting to 1.
                Dim datos As DataTable = consultar("SELECT alm_productos.id, alm_productos.referencia, alm_productos.concepto, alm_inventario.precioCompra, alm_productos.margen, alm_productos.tipoiva" & vbCrLf _
                                                   & "FROM alm_productos LEFT JOIN alm_inventario ON alm_productos.id=alm_inventario.idproducto" & vbCrLf _
                                                   & "WHERE alm_productos.id=" & lbid.Text & " AND alm_productos.tipo='Material'", bdEmpresaServer)
                If datos.Rows.Count > 0 Then
                    With frmEditarOrdenTrabajoMecanica
                        .lbIdProducto.Text = datos.Rows(0).Item("id")
                        .txtReferenciaMaterial.Text = datos.Rows(0).Item("referencia")
                        .txtConceptoMaterial.Text = datos.Rows(0).Item("concepto")
                        .txtCantidadMaterial.Text = 1

                        Dim dbCompra As Decimal = 0
                        If Not IsDBNull(datos.Rows(0).Item("precioCompra")) Then dbCompra = datos.Rows(0).Item("precioCompra")
                        Dim margen As Decimal = datos.Rows(0).Item("margen")
                        Dim precioVenta As Decimal = dbCompra + (dbCompra * margen / 100)
                        .txtPrecioMaterial.Text = FormatNumber(precioVenta)

                        ' The VAT percentage depends on tipoiva and on a date made from the
                        ' caller's dd/MM text joined with its "/year" label, the same two parts
                        ' btnAñadir_Click fills.
                        .txtIvaMaterial.Text = ivaValor(datos.Rows(0).Item("tipoiva"), formatoFechaDb(.txtFecha.Text & .lbejercicio.Text))
                    End With
                End If
                Me.Dispose()
            Case "editarAlbaranMecanica"

                ' Same lookup as the previous case, filling the delivery-note line fields instead.
                Dim datos As DataTable = consultar("SELECT alm_productos.id, alm_productos.referencia, alm_productos.concepto, alm_inventario.precioCompra, alm_productos.margen, alm_productos.tipoiva" & vbCrLf _
                                                   & "FROM alm_productos LEFT JOIN alm_inventario ON alm_productos.id=alm_inventario.idproducto" & vbCrLf _
                                                   & "WHERE alm_productos.id=" & lbid.Text & " AND alm_productos.tipo='Material'", bdEmpresaServer)
                If datos.Rows.Count > 0 Then
                    With frmEditarAlbaranMecanica
                        .lbIdProducto.Text = datos.Rows(0).Item("id")
                        .txtReferenciaPartida.Text = datos.Rows(0).Item("referencia")
                        .txtConceptoPartida.Text = datos.Rows(0).Item("concepto")
                        .txtCantidadPartida.Text = 1

                        Dim dbCompra As Decimal = 0
                        If Not IsDBNull(datos.Rows(0).Item("precioCompra")) Then dbCompra = datos.Rows(0).Item("precioCompra")
                        Dim margen As Decimal = datos.Rows(0).Item("margen")
                        Dim precioVenta As Decimal = dbCompra + (dbCompra * margen / 100)
                        .txtPrecioPartida.Text = FormatNumber(precioVenta)

                        .txtIvaPartida.Text = ivaValor(datos.Rows(0).Item("tipoiva"), formatoFechaDb(.txtFecha.Text & .lbejercicio.Text))
                    End With
                End If
                Me.Dispose()
            Case "editarEjecucionProyecto_material"
                ' si viene de Editar tareas en proyectos - Ejecuciones
                With frmEjecucionProyectoEditarTarea
                    ' Besides the text fields, this destination also receives the product id from
                    ' the item's first column.
                    .lbIdMaterial.Text = lvListado.Items(n).Text
                    .txtReferenciaMaterial.Text = lvListado.Items(n).SubItems(1).Text
                    .txtConceptoMaterial.Text = lvListado.Items(n).SubItems(3).Text
                    .txtPrecioMaterial.Text = lvListado.Items(n).SubItems(7).Text
                End With
                Me.Dispose()
            ' Only the referencia is passed; the purchase form works from that alone.
            Case "EditarCompraProducto"
                ' si viene de Editar partidas en compras de productos
                With frmEditarPartidaCompraProducto
                    .txtReferencia.Text = lvListado.Items(n).SubItems(1).Text
                End With
                Me.Dispose()
            Case "EditarCompraMecanica"
                ' si viene de Editar partidas en compras de mecanica
                With frmEditarCompraMecanicaProducto
                    .txtReferencia.Text = lvListado.Items(n).SubItems(1).Text
                End With
                Me.Dispose()
            ' Any other destination, including an empty one, opens the product history.
            Case Else
                modificar()
        End Select

    End Sub

    ''' <summary>
    ''' Stopping first makes the timer fire once, so the list reloads once per pause in typing.
    ''' </summary>
    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        tmBusqueda.Stop()
        cargarListado()
    End Sub

    ''' <summary>
    ''' Also handles txtAlmacen changes, but reloads only while txtEscasos has focus, so changes
    ''' made in code trigger no query.
    ''' </summary>
    Private Sub txtEscasos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtEscasos.SelectedIndexChanged, txtAlmacen.SelectedIndexChanged
        If txtEscasos.Focused Then
            cargarListado()
            txtbusca.Focus()
        End If
    End Sub
    Friend Sub cargarGrupos()
        Dim grupos As DataTable = consultar("SELECT grupo " &
                                        "FROM ( " &
                                        "SELECT DISTINCT grupo, 0 AS orden FROM alm_productos " &
                                        "UNION ALL " &
                                        "SELECT 'Todos' AS grupo, 1 AS orden " &
                                        ") AS subquery " &
                                        "ORDER BY orden, grupo", bdEmpresaServer)

        txtGrupo.DataSource = grupos
        txtGrupo.DisplayMember = "grupo"
        txtGrupo.ValueMember = "grupo"
        ' Setting the text does not reload the list, because the group handler reacts only while
        ' the combo has focus.
        txtGrupo.Text = "Todos"

    End Sub

    Private Sub txtGrupo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtGrupo.SelectedIndexChanged
        ' The focus check keeps data binding and the default selection in cargarGrupos from
        ' starting a query.
        If txtGrupo.Focused Then
            cargarListado()
            txtbusca.Focus()
        End If
    End Sub

    Private Sub txtbusca_KeyUp(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyUp
        ' Restarting on each key-up resets the countdown, so the query waits until typing pauses.
        tmBusqueda.Stop()
        tmBusqueda.Start()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        ' The form opened depends on the caller. Afterwards the list reloads so newly bought stock
        ' or new products appear.
        Select Case lbDestino.Text
            Case "mecanica", "editarOrdenTrabajoMaterialMecanica"
                With frmEditarCompraMecanica
                    .Text = "Nueva Compra"
                    ' The year label "/year" and the dd/MM text together form the date that
                    ' ivaValor lookups read back.
                    .lbejercicio.Text = "/" & Date.Now.Year
                    .txtFecha.Text = Format(Date.Now, "dd/MM")
                    .cargarActividades(0)
                    .ShowDialog()
                End With

            Case "EditarCompraMecanica"
                With frmEditarMaterial
                    .txtCalculo.Text = "Uds."
                    .cargarIvasRetenciones()
                    ' Starts the new material with the main form's default VAT type at today's
                    ' rate.
                    .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
                    .cargarGrupos()
                    .ShowDialog()
                End With
            Case Else
                With frmEditarCompraProductos
                    .Text = "Nueva Compra"
                    .lbejercicio.Text = "/" & Date.Now.Year
                    .txtFecha.Text = Format(Date.Now, "dd/MM")
                    .cargarActividades(0)
                    .tcInterprete.Visible = True
                    .cargarBuzon()
                    .ShowDialog()
                End With
        End Select
        cargarListado()
    End Sub

    Private Sub frmListadoAlmacen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
