''' <summary>
''' Lists suppliers that are not in the bin and match a search, then either edits the chosen one or
''' hands it back to the form that opened the list. enviarDatos finds the selected row in filtrado
''' and branches on destino.Text. "principal" opens frmEditarProveedor, reloads and stays open. Each
''' other known destination gets the supplier's cif, or its id and name, written into its controls,
''' and then this list is disposed. Every keystroke in the search box runs a new query, and Enter
''' there does the same as a double-click.
''' </summary>
Public Class frmListadoProveedores
    Dim filtrado As DataTable

    Private Sub frmListadoProveedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
        txtbusca.Select()
    End Sub

    Public Sub cargarListado()
        ' The search covers cif, name parts and trade name. IFNULL keeps suppliers without a trade
        ' name from turning the whole CONCAT into NULL and dropping out.
        filtrado = consultar("SELECT id, cif, TRIM(CONCAT(nombre,' ',apellido1,' ',apellido2)) nombre, nombrecomercial, telefono, email FROM gast_proveedores " &
            "WHERE papelera=False AND CONCAT(cif,' ',nombre,' ',apellido1,' ',apellido2,' ',IFNULL(nombrecomercial,'')) LIKE @p0 ORDER BY nombre", bdEmpresaServer, "%" & txtbusca.Text & "%")
        llenarListado(lvListado, filtrado, "nombre", "cif", "nombrecomercial", "telefono", "email")
    End Sub

    ''' <summary>
    ''' Devuelve el proveedor elegido al formulario que abrió el listado; desde el menú principal
    ''' lo abre para editarlo.
    ''' </summary>
    Public Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        ' The selected id is in filtrado because the list was filled from it. nombre here is the
        ' trimmed name built in the query.
        Dim fila As DataRow = filtrado.Select("id=" & id)(0)
        Select Case destino.Text
            Case "principal"
                With frmEditarProveedor
                    .cargarVias()
                    .cargarPaises()
                    .lbid.Text = id
                    .cargarProveedor()
                    .ShowDialog()
                End With
                cargarListado()
                ' Only this branch keeps the list open. Every other case, including an unknown
                ' destination that writes nothing, ends in Me.Dispose.
                Exit Sub
            Case "editar_compra_mecanica"
                frmEditarCompraMecanica.txtCif.Text = fila("cif")
            Case "editar_compra_producto"
                frmEditarCompraProductos.txtCif.Text = fila("cif")
            Case "editarcompra"
                frmEditarGasto.txtCif.Text = fila("cif")
            Case "editarLocalEmpresa"
                frmEditarLocalEmpresa.txtCif.Text = fila("cif")
            Case "editarcuenta_contabilidad"
                frmEditarSubCuenta.txtCifOrigen.Text = fila("cif")
            Case "editarGastoIndirecto"
                ' The indirect-expense forms take the supplier id and name, not its cif.
                frmEditarGastoIndirecto.lbIdSujeto.Text = id
                frmEditarGastoIndirecto.txtConcepto.Text = fila("nombre")
            Case "editarEjecucioGastoIndirecto"
                frmEditarEjecutarGastoIndirecto.lbIdSujeto.Text = id
                frmEditarEjecutarGastoIndirecto.txtConcepto.Text = fila("nombre")
        End Select
        Me.Dispose()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarProveedor
            .cargarVias()
            .cargarPaises()
            ' New suppliers start with cash payment and Spain as defaults.
            .txtFormaPago.Text = "EFECTIVO"
            .txtPais.Text = "ESPAÑA"
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick, btnModificar.Click
        enviarDatos()
    End Sub

    Private Sub txtbusca_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyDown
        ' Enter acts on the row currently selected in lvListado, not on the typed text.
        If e.KeyCode = Keys.Enter Then enviarDatos()
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        cargarListado()
    End Sub

    Private Sub frmListadoProveedores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
