''' <summary>
''' Lists the products in alm_productos in three tabs (services, materials and machinery), filtered
''' by search text, by group for materials, and by a sort order, and hands a chosen product to
''' whichever form opened the list. cargarListado is the central refresh, run after every add, edit,
''' delete, import, tab change, group change and paused search. It also puts the first row's id in
''' lbid, so a product is selected by default until a row click replaces it. enviarDatos reads
''' lbDestino: "principal" opens the editor, and any other known value copies fields of product lbid
''' into that caller and disposes this form. Materials can be reordered by hand inside one group,
''' and guardarOrden marks when that order still has to be written to the orden column.
''' </summary>
Public Class frmListaProductos

    ''' <summary>
    ''' Set by MoverSeleccion after a manual move in the materials list. Cleared once
    ''' guardarOdenMateriales writes the sequence, or when the column-2 header click wipes all
    ''' manual order. Group changes and closing check it first.
    ''' </summary>
    Private guardarOrden As Boolean = False
    ''' <summary>
    ''' Result of the last services query; the print and PDF buttons use this table.
    ''' </summary>
    Private filtradoServicios As DataTable
    ''' <summary>
    ''' Holds the last materials result and also the last machinery result, because the machinery
    ''' branch of cargarListado reuses it.
    ''' </summary>
    Private filtradoMateriales As DataTable
    Private filtradoExtintores As DataTable
    ''' <summary>
    ''' Body of the ORDER BY clause. The default sorts by the manual orden value first and by
    ''' concepto to break ties. Materials header clicks replace it with a single column, and an
    ''' empty string would drop the ORDER BY entirely.
    ''' </summary>
    Dim orden As String = "orden, concepto"

    ''' <summary>
    ''' Sets up the editor for the active tab with the VAT/retention choices and the default VAT
    ''' rate valid today for the main form's VAT type, then shows it modally. Materials also start
    ''' with unit "Uds." and the group list loaded. The reload after the dialog is skipped when
    ''' tabActivos left no tabs.
    ''' </summary>
    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click

        Select Case tcProductos.SelectedTab.Name
            Case "tpServicios"
                With frmEditarServicio
                    .cargarIvasRetenciones()
                    .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
                    .ShowDialog()
                End With

            Case "tpMateriales"
                With frmEditarMaterial
                    .txtCalculo.Text = "Uds."
                    .cargarIvasRetenciones()
                    .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
                    .cargarGrupos()
                    .ShowDialog()
                End With
            Case "tpMaquinaria"
                With frmEditarMaquinaria
                    .cargarIvasRetenciones()
                    .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
                    .ShowDialog()
                End With
        End Select
        If tcProductos.TabCount > 0 Then
            cargarListado()
        End If

    End Sub
    ''' <summary>
    ''' Runs one query for the active tab and rebuilds that tab's ListView row by row, adding
    ''' subitems in the same order as the columns. Errors are caught and ignored, so a failed query
    ''' leaves whatever the list showed at the point of failure.
    ''' </summary>
    Sub cargarListado()
        Dim ordenFiltro As String = ""
        If orden <> "" Then
            ordenFiltro = " ORDER BY " & orden
        End If
        Dim grupoFiltro As String = ""
        If txtGrupo.Text <> "Todos" Then
            grupoFiltro = " AND grupo='" & txtGrupo.Text.Replace("\", "\\").Replace("'", "''") & "'"
        End If
        ' Same escaping for the search text, which is placed between % wildcards in the LIKE
        ' patterns below.
        Dim busca As String = txtbusca.Text.Replace("\", "\\").Replace("'", "''")
        Try
            Select Case tcProductos.SelectedTab.Name
                Case "tpServicios"
                    ' Matches the search anywhere in "referencia concepto" joined by a space. With
                    ' referencia R1 and concepto Tubo, the search "1 Tu" matches. papelera=1 rows
                    ' are those soft-deleted by eliminar and are left out.
                    filtradoServicios = consultar("SELECT * FROM alm_productos WHERE CONCAT(referencia,' ',concepto) Like'%" & busca & "%' AND tipo='Servicio' AND papelera=0 " & ordenFiltro, bdEmpresaServer)
                    ' Preselects the first result. With no rows, lbid keeps the id from an earlier
                    ' load.
                    If filtradoServicios.Rows.Count <> 0 Then
                        lbid.Text = filtradoServicios.Rows(0).Item("id")
                    End If
                    lvServicios.Items.Clear()
                    For i As Integer = 0 To filtradoServicios.Rows.Count - 1
                        lvServicios.Items.Add(filtradoServicios.Rows(i).Item("id"))
                        lvServicios.Items(i).SubItems.Add(filtradoServicios.Rows(i).Item("referencia"))
                        lvServicios.Items(i).SubItems.Add(filtradoServicios.Rows(i).Item("concepto"))
                        ' A null detalle becomes an empty subitem, so the price and VAT values
                        ' stay under their own columns.
                        If Not IsDBNull(filtradoServicios.Rows(i).Item("detalle")) Then
                            lvServicios.Items(i).SubItems.Add(filtradoServicios.Rows(i).Item("detalle"))
                        Else
                            lvServicios.Items(i).SubItems.Add("")
                        End If
                        lvServicios.Items(i).SubItems.Add(FormatNumber(filtradoServicios.Rows(i).Item("precio")))
                        lvServicios.Items(i).SubItems.Add(filtradoServicios.Rows(i).Item("tipoiva"))
                        ' New rows take the state of the header checkbox, so a reload keeps an
                        ' "all checked" choice.
                        lvServicios.Items(i).Checked = chServicios.Checked
                    Next
                Case "tpMateriales"
                    ' Only the materials query applies the group filter, and it is inserted before
                    ' papelera=0.
                    filtradoMateriales = consultar("SELECT * FROM alm_productos WHERE CONCAT(referencia,' ',concepto) Like'%" & busca & "%' AND tipo='Material' " & grupoFiltro & " AND papelera=0 " & ordenFiltro, bdEmpresaServer)
                    If filtradoMateriales.Rows.Count <> 0 Then
                        lbid.Text = filtradoMateriales.Rows(0).Item("id")
                    End If

                    lvMateriales.Items.Clear()
                    For i As Integer = 0 To filtradoMateriales.Rows.Count - 1
                        lvMateriales.Items.Add(filtradoMateriales.Rows(i).Item("id"))
                        lvMateriales.Items(i).SubItems.Add(filtradoMateriales.Rows(i).Item("referencia"))
                        ' A null group is shown as an empty cell rather than failing the row.
                        Dim grupo As String = ""
                        If Not IsDBNull(filtradoMateriales.Rows(i).Item("grupo")) Then
                            grupo = filtradoMateriales.Rows(i).Item("grupo")
                        End If
                        lvMateriales.Items(i).SubItems.Add(grupo)
                        lvMateriales.Items(i).SubItems.Add(filtradoMateriales.Rows(i).Item("concepto"))
                        lvMateriales.Items(i).SubItems.Add(filtradoMateriales.Rows(i).Item("unidad"))
                        lvMateriales.Items(i).SubItems.Add(FormatNumber(filtradoMateriales.Rows(i).Item("precio")))
                        lvMateriales.Items(i).SubItems.Add(filtradoMateriales.Rows(i).Item("tipoiva"))
                        lvMateriales.Items(i).Checked = chMateriales.Checked
                    Next

                Case "tpMaquinaria"
                    ' Machinery rows are stored in filtradoMateriales too, replacing any materials
                    ' result held there.
                    filtradoMateriales = consultar("SELECT * FROM alm_productos WHERE CONCAT(referencia,' ',concepto) Like'%" & busca & "%' AND tipo='Maquina' AND papelera=0 " & ordenFiltro, bdEmpresaServer)
                    If filtradoMateriales.Rows.Count <> 0 Then
                        lbid.Text = filtradoMateriales.Rows(0).Item("id")
                    End If
                    lvMaquinaria.Items.Clear()
                    For i As Integer = 0 To filtradoMateriales.Rows.Count - 1
                        lvMaquinaria.Items.Add(filtradoMateriales.Rows(i).Item("id"))
                        lvMaquinaria.Items(i).SubItems.Add(filtradoMateriales.Rows(i).Item("referencia"))
                        lvMaquinaria.Items(i).SubItems.Add(filtradoMateriales.Rows(i).Item("concepto"))
                        ' Brand and model are joined with a space and trimmed, so a missing model
                        ' leaves no trailing space.
                        lvMaquinaria.Items(i).SubItems.Add((filtradoMateriales.Rows(i).Item("marca") & " " & filtradoMateriales.Rows(i).Item("modelo")).ToString.Trim)
                        lvMaquinaria.Items(i).SubItems.Add(FormatNumber(filtradoMateriales.Rows(i).Item("precio")))
                        lvMaquinaria.Items(i).SubItems.Add(filtradoMateriales.Rows(i).Item("tipoiva"))
                    Next
            End Select
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        eliminar()

    End Sub
    ''' <summary>
    ''' Soft delete: after confirmation it sets papelera=1, which every list query excludes, so the
    ''' row stays in the table. The list reloads whether the user answered Yes or No.
    ''' </summary>
    Public Sub eliminar()
        If lbid.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar la partida seleccionada?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                execSql("UPDATE alm_productos SET papelera=1 WHERE id=" & lbid.Text, bdEmpresaServer)
            End If
            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the tab strip from a comma-separated list of tab page names. All three pages are
    ''' removed, then re-added in the order the string gives. Unknown names are ignored, and an
    ''' empty string leaves no tabs, so SelectedTab becomes Nothing.
    ''' </summary>
    Friend Sub tabActivos(idTabs As String)
        tcProductos.TabPages.Remove(tpServicios)
        tcProductos.TabPages.Remove(tpMateriales)
        tcProductos.TabPages.Remove(tpMaquinaria)
        Dim tabsPermisos As String() = idTabs.Split(",")
        For i As Integer = 0 To tabsPermisos.Count - 1
            Dim idTab As String = tabsPermisos(i)
            Select Case idTab
                Case "tpServicios"
                    tcProductos.TabPages.Add(tpServicios)
                Case "tpMateriales"
                    tcProductos.TabPages.Add(tpMateriales)
                Case "tpMaquinaria"
                    tcProductos.TabPages.Add(tpMaquinaria)
                Case Else
            End Select
        Next
    End Sub
    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        modificar()
    End Sub
    ''' <summary>
    ''' Opens the editor matching the active tab for product lbid. The editor's combo lists are
    ''' filled before cargardatos loads the stored record, and the list reloads after the modal
    ''' dialog closes so edits show up.
    ''' </summary>
    Public Sub modificar()
        If lbid.Text <> "" Then
            Select Case tcProductos.SelectedTab.Name
                Case "tpServicios"
                    With frmEditarServicio
                        .lbId.Text = lbid.Text
                        .cargarIvasRetenciones()
                        .cargardatos()
                        .ShowDialog()
                    End With
                Case "tpMateriales"
                    With frmEditarMaterial
                        .lbId.Text = lbid.Text
                        .cargarIvasRetenciones()
                        .cargarGrupos()
                        .cargardatos()
                        .ShowDialog()
                    End With
                Case "tpMaquinaria"
                    With frmEditarMaquinaria
                        .lbId.Text = lbid.Text
                        .cargarIvasRetenciones()
                        .cargardatos()
                        .ShowDialog()
                    End With
            End Select
            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' Enter sends the current lbid to the caller. If the search timer has not fired yet, lbid
    ''' still holds the first row of the previous search.
    ''' </summary>
    Private Sub txtbusca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbusca.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                enviarDatos()
        End Select


    End Sub
    Private Sub opNombre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        txtbusca.Focus()
    End Sub
    ''' <summary>
    ''' Clicking empty space leaves SelectedItems empty, so index 0 throws; the exception is
    ''' swallowed and lbid keeps its value.
    ''' </summary>
    Private Sub lvListado_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lvServicios.Click
        Try
            lbid.Text = lvServicios.SelectedItems(0).Text
        Catch ex As Exception

        End Try
    End Sub
    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvServicios.DoubleClick
        enviarDatos()
    End Sub
    ''' <summary>
    ''' Every branch re-reads product lbid from the database, so callers get stored values rather
    ''' than the text shown in the list. After filling the caller, Me.Dispose closes the picker. An
    ''' empty or unknown id makes Rows(0) throw, which is caught, so nothing is copied and the form
    ''' stays open.
    ''' </summary>
    Public Sub enviarDatos()
        Try
            Select Case lbDestino.Text
                Case "principal"
                    modificar()

                Case "editarProyecto_material"
                    ' A project task receives reference, concept and the formatted price.
                    Dim tbMaterial As DataRow = consultar("SELECT * FROM alm_productos  WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)
                    With frmProyectoEditarTarea
                        .txtReferenciaMaterial.Text = tbMaterial("referencia")
                        .txtConceptoMaterial.Text = tbMaterial("concepto")
                        .txtPrecioMaterial.Text = FormatNumber(tbMaterial("precio"))
                    End With
                    Me.Dispose()
                Case "editarOrdenTrabajoOrdenMecanica"
                    Dim tbProducto As DataRow = consultar("SELECT * FROM alm_productos  WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)
                    With frmEditarOrdenTrabajoMecanica
                        .txtReferenciaOrden.Text = tbProducto("referencia")
                        .txtConceptoOrden.Text = tbProducto("concepto")
                        ' The quantity defaults to 1.
                        .txtCantidadOrden.Text = 1
                        .txtPrecioOrden.Text = FormatNumber(tbProducto("precio"))
                        ' The VAT rate is looked up for the product's tipoiva on the date parsed
                        ' from the caller's txtFecha text followed by its lbejercicio text. This
                        ' gives the rate valid on the document's date instead of today's rate.
                        .txtIvaOrden.Text = ivaValor(tbProducto("tipoiva"), formatoFechaDb(CDate(.txtFecha.Text & .lbejercicio.Text)))
                    End With

                    Me.Dispose()
                Case "editarAlbaranMecanica"
                    Dim tbProducto As DataRow = consultar("SELECT * FROM alm_productos  WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)
                    With frmEditarAlbaranMecanica
                        .txtReferenciaPartida.Text = tbProducto("referencia")
                        .txtConceptoPartida.Text = tbProducto("concepto")
                        .txtCantidadPartida.Text = 1
                        .txtPrecioPartida.Text = FormatNumber(tbProducto("precio"))
                        .txtIvaPartida.Text = ivaValor(tbProducto("tipoiva"), formatoFechaDb(CDate(.txtFecha.Text & .lbejercicio.Text)))
                    End With

                    Me.Dispose()
                Case "editarcliente"
                    ' From here on, most callers receive only the reference text.
                    frmEditarCliente.txtReferenciaProducto.Text = consultar("SELECT * FROM alm_productos  WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarCuotacliente"
                    frmEditarCuota.txtReferencia.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarpresupuesto"
                    frmEditarPresupuesto.txtReferenciaPartida.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarPartidaServicioPresupuestoEx"
                    frmEditarPartidasPresupuestoEx.txtReferencia.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarPartidaMateriaPresupuestoEx"
                    frmEditarPartidasPresupuestoEx.txtReferenciaMaterial.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarMaterialParteTrabajo"
                    frmEditarParteTrabajo.txtReferenciaMaterial.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarProforma"
                    frmEditarProforma.txtReferenciaPartida.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarfactura"
                    frmEditarFactura.txtReferenciaPartida.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarPartidaFacturaEx"
                    frmEditarPartidasFacturaExt.txtReferencia.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarPartidaProformaEx"
                    frmEditarPartidasproformaExt.txtReferencia.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarpedido"
                    frmEditarPedido.txtReferenciaPartida.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    frmEditarPedido.txtReferenciaPartida.Text = frmEditarPedido.txtReferenciaPartida.Text
                    ' After the order form gets its reference, its productoReferencia routine runs
                    ' with that value.
                    frmEditarPedido.productoReferencia()
                    Me.Dispose()
                Case "editaralbaran"
                    frmEditarAlbaran.txtReferenciaPartida.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarPartidaAlbaranEx"
                    frmEditarPartidasalbaranExt.txtReferencia.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarpendientes"
                    frmEditarPendiente.txtReferenciaPartida.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarPartidaComraProducto"
                    frmEditarPartidaCompraProducto.txtReferencia.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "regularizacionAlmacen"
                    ' A reference can hold several codes separated by ";", and only the first goes
                    ' to the stock adjustment; "A1;A2" gives "A1".
                    Dim referencias As String() = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia").ToString.Split(";")
                    frmRegularizacionAlmacen.txtReferencia.Text = referencias(0)
                    Me.Dispose()
                Case "editarParteTrabajo"
                    frmEditarParteTrabajo.txtReferenciaMaquina.Text = consultar("SELECT * FROM alm_productos WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)("referencia")
                    Me.Dispose()
                Case "editarreserva"
                    ' Reservations receive reference, concept and the raw price, not passed
                    ' through FormatNumber.
                    Dim tbPriducto As DataRow = consultar("SELECT * FROM alm_productos  WHERE id=" & lbid.Text, bdEmpresaServer).Rows(0)
                    With frmEditarReserva
                        .txtReferenciaPartida.Text = tbPriducto("referencia")
                        .txtConceptoPartida.Text = tbPriducto("concepto")
                        .txtPrecioPartida.Text = tbPriducto("precio")
                    End With

                    Me.Dispose()

            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Delete on the services list soft-deletes the selected product after confirmation.
    ''' </summary>
    Private Sub lvListado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvServicios.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete
                eliminar()

        End Select


    End Sub

    ''' <summary>
    ''' Prints the last services result.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        listadoProductosPrint(filtradoServicios)
    End Sub

    ''' <summary>
    ''' Asks for a PDF path, suggesting the form caption as the file name. Cancelling stops here,
    ''' and otherwise the services result is written to that path.
    ''' </summary>
    Private Sub btnPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPdf.Click
        Dim ubicacion As String = ""
        With sfdPdf
            .Filter = "Archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            .FileName = Me.Text
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        End With
        If sfdPdf.FileName <> "" Then
            ubicacion = sfdPdf.FileName
        End If
        modAlmacen.listadoProductosPdf(filtradoServicios, ubicacion)
    End Sub

    ''' <summary>
    ''' Pending manual material order is written before the form is disposed, so moves made without
    ''' changing group are not lost.
    ''' </summary>
    Private Sub frmListaProductos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If guardarOrden Then
            guardarOdenMateriales()
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The Focused check limits reloads to changes the user makes; cargarGrupos setting Text from
    ''' code does not reload. Pending order is saved before the reload replaces the rows it is read
    ''' from.
    ''' </summary>
    Private Sub txtGrupo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtGrupo.SelectedIndexChanged
        If txtGrupo.Focused Then
            If guardarOrden Then
                guardarOdenMateriales()
            End If
            cargarListado()
            txtbusca.Select()
        End If
    End Sub

    ''' <summary>
    ''' One-shot: stopping inside Tick means each pause in typing runs a single query.
    ''' </summary>
    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        tmBusqueda.Stop()
        cargarListado()
    End Sub

    ''' <summary>
    ''' Each tab keeps its own list, so switching tabs reloads the newly visible one.
    ''' </summary>
    Private Sub tcProductos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tcProductos.SelectedIndexChanged
        cargarListado()
    End Sub

    ''' <summary>
    ''' Restarting the timer on every keystroke defers the query until typing pauses for the timer
    ''' interval.
    ''' </summary>
    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        tmBusqueda.Stop()
        tmBusqueda.Start()
    End Sub

    Private Sub lvMateriales_DoubleClick(sender As Object, e As EventArgs) Handles lvMateriales.DoubleClick
        enviarDatos()
    End Sub

    ''' <summary>
    ''' Only changes the selection when a row was actually clicked.
    ''' </summary>
    Private Sub lvMateriales_Click(sender As Object, e As EventArgs) Handles lvMateriales.Click
        If lvMateriales.SelectedItems.Count <> 0 Then
            lbid.Text = lvMateriales.SelectedItems(0).Text

        End If
    End Sub

    Private Sub lvMaquinaria_Click(sender As Object, e As EventArgs) Handles lvMaquinaria.Click
        If lvMaquinaria.SelectedItems.Count > 0 Then lbid.Text = lvMaquinaria.SelectedItems(0).Text

    End Sub

    ''' <summary>
    ''' Opens the Excel import with the VAT choices loaded, then reloads to show the imported
    ''' products.
    ''' </summary>
    Private Sub btnImportarExcel_Click(sender As Object, e As EventArgs) Handles btnImportarExcel.Click
        With frmImportarProductosExcel
            .cargarIvasRetenciones()
            .ShowDialog()
            cargarListado()
        End With

    End Sub

    ''' <summary>
    ''' The header checkbox sets the check mark of every materials row.
    ''' </summary>
    Private Sub chMateriales_Click(sender As Object, e As EventArgs) Handles chMateriales.Click
        For i As Integer = 0 To lvMateriales.Items.Count - 1
            lvMateriales.Items(i).Checked = chMateriales.Checked
        Next
    End Sub

    Private Sub chServicios_Click(sender As Object, e As EventArgs) Handles chServicios.Click
        For i As Integer = 0 To lvServicios.Items.Count - 1
            lvServicios.Items(i).Checked = chServicios.Checked
        Next
    End Sub

    ''' <summary>
    ''' Hands the active tab's ListView itself to the price editor, with "Euros" preselected as the
    ''' type, and reloads afterward so new prices appear.
    ''' </summary>
    Private Sub btnActualizarPrecios_Click(sender As Object, e As EventArgs) Handles btnActualizarPrecios.Click

        With frmEditarProductoPrecios
            Select Case tcProductos.SelectedTab.Name
                Case "tpServicios"
                    .lvProducto = lvServicios
                Case "tpMateriales"
                    .lvProducto = lvMateriales
                Case "tpMaquinaria"
                    .lvProducto = lvMaquinaria
            End Select
            .cbTipo.Text = "Euros"
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvMaquinaria_DoubleClick(sender As Object, e As EventArgs) Handles lvMaquinaria.DoubleClick
        enviarDatos()
    End Sub

    ''' <summary>
    ''' Maps a header index to the sort column and reloads. Column 0 keeps the previous order.
    ''' Column 2 also sets orden=0 with a sync timestamp on every product and drops pending moves,
    ''' which cancels all manual ordering.
    ''' </summary>
    Private Sub lvMateriales_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvMateriales.ColumnClick
        Select Case e.Column
            Case 1
                orden = "referencia"
            Case 2
                execSql("UPDATE alm_productos SET orden=0, sincronizado='" & formatoFechaHoraDb(Date.Now) & "'", bdEmpresaServer)
                guardarOrden = False
                orden = "concepto"
            Case 3
                orden = "unidad"
            Case 4
                orden = "precio"
            Case 5
                orden = "tipoiva"
        End Select
        cargarListado()

    End Sub

    ''' <summary>
    ''' Only acts when the list has more than one row; this applies to Delete as well. Moving rows
    ''' requires a single group, because the saved 1..n sequence is written only for the rows
    ''' currently listed.
    ''' </summary>
    Private Sub lvMateriales_KeyDown(sender As Object, e As KeyEventArgs) Handles lvMateriales.KeyDown
        If lvMateriales.Items.Count > 1 Then
            Select Case e.KeyData
                Case Keys.Delete
                    eliminar()
                Case Keys.Control Or Keys.Up
                    If txtGrupo.Text <> "Todos" Then
                        ' Up: the edge test is index 0 and the target is index-1.
                        MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
                    Else
                        MsgBox("Para ordenar productos debe seleccionar un grupo", vbInformation, "Aviso")
                    End If

                Case Keys.Control Or Keys.Down
                    If txtGrupo.Text <> "Todos" Then
                        ' Down: the edge test is the last index and the target is index+1.
                        MoverSeleccion(Function(index) index = (lvMateriales.Items.Count - 1), Function(index) index + 1)
                    Else
                        MsgBox("Para ordenar productos debe seleccionar un grupo", vbInformation, "Aviso")
                    End If
                Case Else

            End Select
        End If

    End Sub
    ''' <summary>
    ''' validacion tells whether the selected row is already at the edge, and operacion gives its
    ''' new index. The item is removed and then re-inserted: moving index 3 down in five rows
    ''' removes it (four rows left) and Insert(4) appends it as last. guardarOrden is set even when
    ''' nothing moves. Refocusing and reselecting lets repeated keystrokes keep moving the same row.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        guardarOrden = True
        If lvMateriales.SelectedItems.Count = 0 Then Return
        Dim listItem As ListViewItem = lvMateriales.SelectedItems(0)
        If Not validacion(listItem.Index) Then
            Dim btX As Integer = operacion(listItem.Index)
            lvMateriales.Items.RemoveAt(listItem.Index)
            lvMateriales.Items.Insert(btX, listItem)
            lvMateriales.Focus()
            lvMateriales.Items(btX).Selected = True
        End If
    End Sub
    Private Sub btnAsignarGrupo_Click(sender As Object, e As EventArgs) Handles btnAsignarGrupo.Click
        With frmAsignarGrupoProducto
            .lvListado = lvMateriales
            .cargarGrupos()
            .ShowDialog()
        End With
        cargarGrupos()
        cargarListado()


    End Sub

    Private Sub lvServicios_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvServicios.SelectedIndexChanged

    End Sub

    Private Sub frmListaProductos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub lvMateriales_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvMateriales.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Writes orden 1..n in the current list order, one UPDATE per row with a sync timestamp, while
    ''' the progress form counts them. Rows listed as ids 7, 4, 9 get orden 1, 2, 3. The local orden
    ''' counter hides the field of the same name, so the sort string is not changed.
    ''' </summary>
    Private Sub guardarOdenMateriales()
        If lvMateriales.Items.Count > 0 Then
            frmProgreso.Show()
            Dim numero As Integer = lvMateriales.Items.Count
            frmProgreso.pbProceso.Maximum = numero
            Dim cont As Integer = 0
            Dim orden As Integer = 1
            For i As Integer = 0 To numero - 1
                execSql("UPDATE alm_productos SET orden=" & orden & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lvMateriales.Items.Item(i).Text, bdEmpresaServer)
                orden += 1
                cont += 1
                frmProgreso.progreso(cont)
            Next
            guardarOrden = False
            frmProgreso.Close()
        End If
    End Sub
    Friend Sub cargarGrupos()
        txtGrupo.Items.Clear()
        Dim ltGrupos As DataTable = consultar("SELECT grupo FROM alm_productos GROUP BY grupo ORDER BY grupo", bdEmpresaServer)
        For i As Integer = 0 To ltGrupos.Rows.Count - 1
            txtGrupo.Items.Add(ltGrupos.Rows(i)("grupo"))
        Next
        txtGrupo.Items.Add("Todos")
        txtGrupo.Text = "Todos"
    End Sub
End Class
