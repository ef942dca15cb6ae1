''' <summary>
''' Lists customers not in the bin together with their vehicles, and hands the selected one to the
''' form named in lbDestino or opens it in the customer editor. cargarListado runs on load, on every
''' change of the search box and after each editor dialog closes. It refills filtrado, which
''' enviarDatos later reads to find the client-local id, so the list must be loaded before a
''' selection is sent. Enter in the search box, a double-click or the modify button all send the
''' selection.
''' </summary>
Public Class frmListadoClientesMecanica
    ''' <summary>
    ''' Last query result; enviarDatos looks rows up in it by id.
    ''' </summary>
    Dim filtrado As DataTable

    Private Sub frmListadoClientesMecanica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarListado()
        txtbusca.Select()
    End Sub

    ''' <summary>
    ''' Clientes con sus vehículos: se busca también por matrícula, marca y modelo.
    ''' </summary>
    Sub cargarListado()
        ' The vehicle LEFT JOIN gives one row per vehicle, so the pattern can match any single
        ' vehicle, and GROUP BY c.id folds the rows back to one per customer; for example, typing
        ' 1234 finds a customer whose second vehicle has plate 1234ABC. Because WHERE filters
        ' before grouping, the vehicles column then lists only the vehicles that matched. IFNULL
        ' keeps customers without vehicles searchable, since CONCAT with a NULL yields NULL. MIN
        ' picks the lowest local id when a customer has several.
        filtrado = consultar("SELECT c.id, c.cif, TRIM(CONCAT(c.nombre,' ',c.apellido1,' ',c.apellido2)) nombre, c.telefono, " &
            "GROUP_CONCAT(CONCAT(v.matricula,' ',v.marca,' ',v.modelo) SEPARATOR ', ') vehiculos, MIN(l.id) idClienteLocal " &
            "FROM ing_clientes c LEFT JOIN ing_clientes_vehiculos v ON v.idcliente=c.id AND v.papelera=0 LEFT JOIN ing_clientes_locales l ON l.idcliente=c.id " &
            "WHERE c.papelera=0 AND CONCAT(c.cif,' ',c.nombre,' ',c.apellido1,' ',c.apellido2,' ',IFNULL(v.matricula,''),' ',IFNULL(v.marca,''),' ',IFNULL(v.modelo,'')) LIKE @p0 " &
            "GROUP BY c.id ORDER BY nombre", bdEmpresaServer, "%" & txtbusca.Text & "%")
        llenarListado(lvListado, filtrado, "nombre", "cif", "telefono", "vehiculos")
    End Sub

    ''' <summary>
    ''' Devuelve el cliente elegido al documento de taller que abrió el listado; sin destino lo
    ''' abre para editarlo.
    ''' </summary>
    Sub enviarDatos()
        Dim id As String = idSeleccionado(lvListado)
        ' With no row selected, nothing happens.
        If id = "" Then Exit Sub
        Select Case lbDestino.Text
            ' With no destination, the editor opens modally, the list reloads afterwards, and Exit
            ' Sub keeps this form open.
            Case ""
                With frmEditarCliente
                    .cargarVias()
                    .cargarPaises()
                    .cargarRepresentantes()
                    .lbid.Text = id
                    .cargarcliente()
                    .ShowDialog()
                End With
                cargarListado()
                Exit Sub
            Case "editarAlbaranMecanica"
                frmEditarAlbaranMecanica.lbidcliente.Text = id
                frmEditarAlbaranMecanica.cargarDatosCliente("id")
            Case "editarOrdenTrabajo"
                frmEditarOrdenTrabajoMecanica.lbidcliente.Text = id
                frmEditarOrdenTrabajoMecanica.cargarDatosCliente("id")
            Case "editarFactura"
                frmEditarFactura.lbidcliente.Text = id
            Case "editarpresupuesto"
                ' Budgets receive the client-local id rather than the customer id; a customer with
                ' no locals gives DBNull, whose ToString is an empty string.
                frmEditarPresupuesto.lbIdClienteLocal.Text = filtrado.Select("id=" & id)(0)("idClienteLocal").ToString
        End Select
        ' Disposing ends the picker once the value is handed over.
        Me.Dispose()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarCliente
            ' A new customer starts with these default document type, payment method and country
            ' values.
            .txtTipoDocumento.Text = "NIF"
            .cargarVias()
            .cargarPaises()
            .cargarRepresentantes()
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

    ''' <summary>
    ''' Each keystroke runs the query again.
    ''' </summary>
    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        cargarListado()
    End Sub

    ''' <summary>
    ''' Disposing on close means the next use of the default instance gets a fresh form.
    ''' </summary>
    Private Sub frmListadoClientesMecanica_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
