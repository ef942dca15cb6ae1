''' <summary>
''' Lists records from rrhh_comerciales that are not in the bin, filtered by the search box, and
''' sends the chosen one to the form named in destino. cargarListado refreshes the shared filtrado
''' table. enviarDatos reads it to copy the name or CIF into the calling form. The "principal"
''' destination instead opens the editor and keeps this list open.
''' </summary>
Public Class frmListadoComerciales
    Dim filtrado As DataTable

    Private Sub frmListadoComerciales_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
        txtbusca.Select()
    End Sub

    Public Sub cargarListado()
        ' The pattern is matched against CIF and the three name parts joined by spaces, so a
        ' partial surname or CIF finds the row.
        filtrado = consultar("SELECT id, cif, TRIM(CONCAT(nombre,' ',apellido1,' ',apellido2)) nombre, poblacion FROM rrhh_comerciales " &
            "WHERE papelera=False AND CONCAT(cif,' ',nombre,' ',apellido1,' ',apellido2) LIKE @p0 ORDER BY nombre", bdEmpresaServer, "%" & txtbusca.Text & "%")
        llenarListado(lvListado, filtrado, "nombre", "cif", "poblacion")
    End Sub

    Public Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        If id = "" Then Exit Sub
        ' The row is taken from filtrado before branching; index 0 holds because the list view was
        ' filled from the same table.
        Dim fila As DataRow = filtrado.Select("id=" & id)(0)
        Select Case destino.Text
            Case "principal"
                With frmEditarComercial
                    .cargarVias()
                    .cargarPaises()
                    .lbid.Text = id
                    .cargarDatos()
                    .ShowDialog()
                End With
                ' The list reloads after editing, and Exit Sub skips the Dispose below.
                cargarListado()
                Exit Sub
            Case "editarCliente"
                frmEditarCliente.lbIdComercial.Text = id
                ' The name copied here is the trimmed concatenation built by the query.
                frmEditarCliente.lbNombreComercial.Text = fila("nombre")
            Case "editarFactura"
                ' The invoice form receives the CIF, not the id.
                frmEditarFacturaComercial.txtCifComercial.Text = fila("cif")
        End Select
        Me.Dispose()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarComercial
            .cargarVias()
            .cargarPaises()
            ' These are the defaults for a new comercial.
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
        If e.KeyCode = Keys.Enter Then enviarDatos()
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        ' Every keystroke requeries.
        cargarListado()
    End Sub

    Private Sub frmListadoComerciales_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
