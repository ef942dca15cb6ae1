' Client picker and maintenance window. It lists clients joined with their premises, filters them
' through a delayed search box, and hands the chosen client back to whichever form opened it, as
' named by lbDestino. cargarListado fills the shared filtrado table and lvListado, and preloads
' lbid and lbIdLocal from the first row; clicks and enviarDatos then overwrite them from the
' selection. Add, edit and delete either open frmEditarCliente modally or mark the client as
' deleted, then reload the list. Print, PDF and Excel export all work from filtrado, so they
' reflect the current search.
Imports Newtonsoft.Json
Imports OfficeOpenXml
Imports Renci.SshNet
Public Class frmListadoClientes
    ''' <summary>
    ''' Result of the last cargarListado query, one row per client and premises pair; printing, the
    ''' PDF and the Excel export worker read it again.
    ''' </summary>
    Dim filtrado As DataTable
    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        ' frmEditarCliente is used through its default instance. Defaults are set and lookup lists
        ' loaded before ShowDialog, so the blank form opens ready for a new client.
        With frmEditarCliente
            .txtTipoDocumento.Text = "NIF"
            .lbDestino.Text = lbDestino.Text
            .cargarVias()
            .cargarPaises()
            .cargarRepresentantes()
            .txtFormaPago.Text = "EFECTIVO"
            .txtPais.Text = "ESPAÑA"
            ' lbDestino is set by the form that opened this list; only the hotel guest flow shows
            ' the extra identity document panel.
            If lbDestino.Text = "editarreservahuesped" Then
                .pnOtrosDni.Visible = True
            End If
            .ShowDialog()
        End With

        ' Runs after the modal editor closes, so a newly saved client appears; the selection goes
        ' back to the first row.
        cargarListado(0)
    End Sub
    Private Sub frmListadoEmpresas_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.cargarListado(0)
    End Sub
    Sub cargarListado(filaSeleccion As Integer)
        Dim I As Integer
        ' The LEFT JOIN gives one row per premises of each client. The search text is matched
        ' against the commercial name, tax id and full name, and clients with papelera other than
        ' 0 are left out. escaparSql doubles backslashes and quotes before the text goes into the
        ' literal. Rows are sorted by commercial name, then full name.
        filtrado = consultar("SELECT ing_clientes.id idcliente, CONCAT(ing_clientes.nombre, ' ', ing_clientes.apellido1, ' ', ing_clientes.apellido2) nombre, ing_clientes.cif, ing_clientes.telefono, ing_clientes.email, (ing_clientes_locales.id) idClienteLocal, ing_clientes_locales.* FROM ing_clientes LEFT JOIN ing_clientes_locales ON ing_clientes.id=ing_clientes_locales.idcliente WHERE  CONCAT(ing_clientes_locales.nombrecomercial,' ',ing_clientes.cif,' ',ing_clientes.nombre,' ',ing_clientes.apellido1, ' ', ing_clientes.apellido2) Like'%" & escaparSql(txtbusca.Text) & "%' AND ing_clientes.papelera=0  /*AND ing_clientes_locales.papelera=0*/ ORDER BY ing_clientes_locales.nombrecomercial, CONCAT(ing_clientes.nombre, ' ', ing_clientes.apellido1, ' ', ing_clientes.apellido2)", bdEmpresaServer)
        ' Preloads the ids from the first row so that Enter in the search box or eliminar works
        ' without a click; with no rows the labels keep their previous values.
        If filtrado.Rows.Count > 0 Then
            lbid.Text = filtrado.Rows(0)("idcliente")
            If Not IsDBNull(filtrado.Rows(0)("idClienteLocal")) Then
                lbIdLocal.Text = filtrado.Rows(0)("idClienteLocal")
            End If
        End If

        lvListado.Items.Clear()
        ' The rest of the form indexes columns by position: item text is the client id,
        ' SubItems(1) the premises id or empty, SubItems(2) the commercial name or, when null, the
        ' full name, SubItems(3) the trimmed name, SubItems(4) the tax id or empty, SubItems(5)
        ' the name again. For example, a client with no commercial name shows its full name in
        ' both columns 2 and 3.
        For I = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(I)("idcliente"))
            If Not IsDBNull(filtrado.Rows(I)("idClienteLocal")) Then
                lvListado.Items(I).SubItems.Add(filtrado.Rows(I)("idClienteLocal"))
            Else
                lvListado.Items(I).SubItems.Add("")
            End If
            If Not IsDBNull(filtrado.Rows(I)("nombrecomercial")) Then
                lvListado.Items(I).SubItems.Add(filtrado.Rows(I)("nombrecomercial"))
            Else
                lvListado.Items(I).SubItems.Add(filtrado.Rows(I)("nombre").ToString.Trim)
            End If
            lvListado.Items(I).SubItems.Add(filtrado.Rows(I)("nombre").ToString.Trim)
            If Not IsDBNull(filtrado.Rows(I)("cif")) Then
                lvListado.Items(I).SubItems.Add(filtrado.Rows(I)("cif"))
            Else
                lvListado.Items(I).SubItems.Add("")
            End If
            If Not IsDBNull(filtrado.Rows(I)("nombre")) Then
                lvListado.Items(I).SubItems.Add(filtrado.Rows(I)("nombre"))
            Else
                lvListado.Items(I).SubItems.Add("")
            End If
        Next
        lvListado.HideSelection = True

        ' filaSeleccion is limited to the last row of the reloaded list. modificar passes the old
        ' index, and the list may have shrunk.
        If lvListado.Items.Count > 0 Then
            lvListado.Items(Math.Min(filaSeleccion, lvListado.Items.Count - 1)).Selected = True
        End If

    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub
    Sub eliminar()
        ' Soft delete: papelera=1 hides the client from the listing query instead of removing the
        ' row.
        If lbid.Text <> "" Then

            ' The name in the prompt comes from a fresh read of ing_clientes by lbid.
            If MsgBox("¿Seguro que desea eliminar el cliente " & consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("nombre") & "?", vbQuestion + vbYesNo, "Pregunta") = vbYes Then

                execSql("UPDATE ing_clientes SET papelera=1 WHERE id=" & lbid.Text & "", bdEmpresaServer)
            End If
            ' Reloads whether or not the user confirmed, resetting the selection to the first row.
            cargarListado(0)
        End If
    End Sub
    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        modificar()
    End Sub

    Private Sub txtbusca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbusca.KeyPress
        ' Enter confirms the choice like a double click; setting Handled stops the key from
        ' reaching the text box.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then

            enviarDatos()
            e.Handled = True
        End If
    End Sub

    Private Sub lvListado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count = 0 Then
            Return
        End If
        Dim i As Integer = lvListado.SelectedIndices(0)
        ' Rows whose column 2 reads CLIENTES cannot be edited or deleted: the ids are cleared and
        ' both buttons hidden.
        If lvListado.Items(i).SubItems(2).Text <> "CLIENTES" Then
            lbid.Text = lvListado.Items(i).Text
            lbIdLocal.Text = lvListado.Items(i).SubItems(1).Text
            btnModificar.Visible = True
            btnEliminar.Visible = True
        Else
            lbid.Text = ""
            lbIdLocal.Text = ""
            btnModificar.Visible = False
            btnEliminar.Visible = False
        End If
    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub
    ''' <summary>
    ''' Copies the selected row into lbid and lbIdLocal, passes the client to the opener named by
    ''' lbDestino, then disposes this form. Without a selection, the ids preloaded by cargarListado
    ''' or set by a previous click are used. A value of lbDestino with no matching case changes
    ''' nothing and leaves the form open.
    ''' </summary>
    Sub enviarDatos()
        If lvListado.SelectedItems.Count > 0 Then
            lbid.Text = lvListado.SelectedItems(0).Text
            lbIdLocal.Text = lvListado.SelectedItems(0).SubItems(1).Text
        End If
        Select Case lbDestino.Text
            ' Depending on the case, the target receives the client id in one of its own labels,
            ' or the tax id read from ing_clientes by lbid is written into its txtCif.
            Case "editarreserva"
                frmEditarReserva.lbidcliente.Text = lbid.Text
                Me.Dispose()
            Case "editarreservahuesped"
                frmEditarHuesped.lbId.Text = lbid.Text
                Me.Dispose()
            Case "PresupuestoEjecucionProyecto"
                ' These branches read SelectedIndices(0) directly and need a selected row; the tax
                ' id and display name come from columns 4 and 2.
                Dim i As Integer = lvListado.SelectedIndices(0)
                With frmPresupuestoEjecucionProyecto
                    .lbIdCliente.Text = lvListado.Items(i).Text
                    .txtCifCliente.Text = lvListado.Items(i).SubItems(4).Text
                    .txtNombreCliente.Text = lvListado.Items(i).SubItems(2).Text
                End With
                Me.Dispose()
            Case "editarEjecucionProyecto"
                Dim i As Integer = lvListado.SelectedIndices(0)
                With frmEditarEjecucionProyecto
                    .lbIdCliente.Text = lvListado.Items(i).Text
                    .txtCifCliente.Text = lvListado.Items(i).SubItems(4).Text
                    .txtNombreCliente.Text = lvListado.Items(i).SubItems(2).Text
                End With
                Me.Dispose()
            Case "editarpresupuesto"
                ' With no selection SelectedIndices(0) throws, and the first row's premises id is
                ' used instead.
                Try
                    frmEditarPresupuesto.lbIdClienteLocal.Text = lvListado.Items(lvListado.SelectedIndices(0)).SubItems(1).Text

                Catch ex As Exception
                    frmEditarPresupuesto.lbIdClienteLocal.Text = lvListado.Items(0).SubItems(1).Text
                End Try

                Me.Dispose()
            Case "presupuesto_GenerarDocumento"
                ' Stores the premises id in the shared idclientelocal; CInt fails if the row has
                ' no premises and column 1 is empty.
                idclientelocal = CInt(lvListado.SelectedItems(0).SubItems(1).Text)
                Me.Dispose()

            Case "editarpresupuestoEx"
                Try
                    frmEditarPresupuestoEx.lbIdClienteLocal.Text = lvListado.Items(lvListado.SelectedIndices(0)).SubItems(1).Text

                Catch ex As Exception
                    frmEditarPresupuestoEx.lbIdClienteLocal.Text = lvListado.Items(0).SubItems(1).Text
                End Try

                Me.Dispose()
            Case "editarProyectoPresupuestoEx"
                ' Same first-row fallback as editarpresupuesto, but tested up front instead of
                ' through an exception.
                If lvListado.SelectedItems.Count > 0 Then
                    frmProyectoPresupuesto.lbIdClienteLocal.Text = lvListado.Items(lvListado.SelectedIndices(0)).SubItems(1).Text

                Else
                    frmProyectoPresupuesto.lbIdClienteLocal.Text = lvListado.Items(0).SubItems(1).Text

                End If

                Me.Dispose()

            Case "editarparte"
                frmEditarParteTrabajo.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarparteExtintor"
                frmExtintoresEditarParteTrabajo.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarcontratomantenimiento_extintores"
                frmEditarContratoMantenimiento.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarpedido"
                ' Looks up by premises id, so lbIdLocal must hold one. The premises' commercial
                ' name comes back as nombreLocal next to the client's own columns. txtCif is set
                ' before cargarCliente is called, and the name after it.
                Dim fila As DataRow = consultar("SELECT (ing_clientes_locales.nombrecomercial) nombreLocal, ing_clientes.* FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.id=" & lbIdLocal.Text & "", bdEmpresaServer).Rows(0)
                With frmEditarPedido
                    .txtCif.Text = fila("cif")
                    .cargarCliente()
                    .txtNombreComercial.Text = fila("nombreLocal")
                End With
                Me.Dispose()
            Case "editaralbaran"
                Dim fila As DataRow = consultar("SELECT (ing_clientes_locales.nombrecomercial) nombreLocal, ing_clientes.* FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.id=" & lbIdLocal.Text & "", bdEmpresaServer).Rows(0)

                With frmEditarAlbaran
                    .txtCif.Text = fila("cif")
                    .cargarCliente()
                    .txtNombreComercial.Text = fila("nombreLocal")
                End With
                Me.Dispose()
            Case "editaralbaranPiezas"
                ' Here nombrecomercial is read from ing_clientes itself, not from the premises.
                Dim fila As DataRow = consultar("SELECT * FROM  ing_clientes  WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)

                With frmEditarAlbaranPiezas
                    .lbidcliente.Text = fila("id")
                    .txtCif.Text = fila("cif")
                    .txtNombreComercial.Text = fila("nombrecomercial")
                End With
                Me.Dispose()
            Case "editarTpv"
                With frmEditarTpv
                    ' An empty lbIdLocal means the row has no premises, so the sale falls back to
                    ' clienteEfectivo.
                    If lbIdLocal.Text <> "" Then
                        .cargarCliente(CInt(lbIdLocal.Text))
                    Else
                        .clienteEfectivo()
                    End If

                End With
                Me.Dispose()
            Case "facturarAlbaranes"
                frmFacturarAlbaranes.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editaralbaranExt"
                Dim fila As DataRow = consultar("SELECT (ing_clientes_locales.nombrecomercial) nombreLocal, ing_clientes.* FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.id=" & lbIdLocal.Text & "", bdEmpresaServer).Rows(0)

                With frmEditarAlbaranExt
                    .txtCif.Text = fila("cif")
                    .cargarCliente()
                    .txtNombreComercial.Text = fila("nombreLocal")
                End With
                Me.Dispose()
            Case "editarProforma"
                frmEditarProforma.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarFactura"
                frmEditarFactura.lbidcliente.Text = lbid.Text
                Me.Dispose()
            Case "editarFacturaPiezas"
                frmEditarFacturaPiezas.lbidcliente.Text = lbid.Text
                Me.Dispose()
            Case "editarproformaExt"
                frmEditarProformaExt.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarFacturaExt"
                frmEditarFacturaExt.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "EjecucionProyectoFactura"
                frmEjecucionProyectoFactura.lbidcliente.Text = lbid.Text
                Me.Dispose()
            Case "editarrecibo"
                frmEditarRecibo.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarGrupo"
                frmAcademiaEditarGrupo.añadirAlumno(CInt(lbid.Text))
                Me.Dispose()
            Case "editarpendiente"
                frmEditarPendiente.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarExtintorTarea"
                frmEditarExtintorTarea.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarparteInspeccionExtintores"
                frmEditarInspeccionExtintores.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarparteInspeccionBies"
                frmEditarInspeccionBies.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarparteInspeccionSeñalizaion"
                frmEditarInspeccionSeñalizacion.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarCertificadoOperaciones"
                frmExtintoresEditarCertificadoOperaciones.txtCif.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarcuenta_contabilidad"
                frmEditarSubCuenta.txtCifOrigen.Text = consultar("SELECT * FROM ing_clientes WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)("cif")
                Me.Dispose()
            Case "editarContratoTraspaso"
                frmContratoTraspaso.lbidcliente.Text = lbid.Text
                Me.Dispose()
            Case "principal"
                ' Opens the editor in place, like btnModificar, and keeps the list open; CLIENTES
                ' rows are skipped as in lvListado_Click.
                If lvListado.SelectedItems.Count > 0 AndAlso lvListado.SelectedItems(0).SubItems(2).Text <> "CLIENTES" Then
                    modificar()
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Needs both a selected row and a client id. The selected index is taken before the modal
    ''' editor opens, so the reload can select the same position afterward.
    ''' </summary>
    Sub modificar()
        If lvListado.SelectedItems.Count = 0 Then Return

        If lbid.Text = "" Then Return
        Dim i As Integer = lvListado.SelectedIndices(0)
        With frmEditarCliente
            .cargarVias()
            .cargarPaises()
            .cargarRepresentantes()
            ' lbid is set before cargarcliente runs on the editor, so the editor loads this
            ' client.
            .lbid.Text = lbid.Text
            If lbDestino.Text = "editarreservahuesped" Then
                .pnOtrosDni.Visible = True
            End If
            .cargarcliente()
            .ShowDialog()
        End With
        cargarListado(i)

    End Sub

    Private Sub lvListado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Prints the rows of the current search, not the whole table.
        listadoClientes(filtrado)
    End Sub

    Private Sub btnPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPdf.Click
        Dim SUFIJO As String = "Guardar"
        ' opcionespdf in the control row decides what listadoClientesPdf does. Only Guardar asks
        ' for a file name; any other value passes an empty destination.
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then SUFIJO = RWCONTROL("opcionespdf")

        Dim destino As String = ""
        If SUFIJO = "Guardar" Then
            With sfdPdf
                .Filter = " archivos pdf (*.pdf)|*.pdf"
                .Title = "Seleccionar una archivo"
                .FileName = Me.Text
                ' Cancelling the save dialog produces no PDF.
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then destino = sfdPdf.FileName

            End With
        End If

        listadoClientesPdf(filtrado, destino, SUFIJO)

    End Sub

    Private Sub frmListadoClientes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing the default instance on close means the next access to frmListadoClientes
        ' creates a new form with empty state.
        Me.Dispose()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Dim locales As DataTable = consultar("SELECT * FROM ing_clientes_locales", bdEmpresaServer)
        For i = 0 To locales.Rows.Count - 1
            consultar("SELECT * FROM ing_clientes_locales WHERE  (((ing_clientes_locales.idcliente)=" & locales.Rows(i)("idcliente") & ")" & " And ((ing_clientes_locales.direccion)='" & escaparSql(locales.Rows(i)("direccion")) & "')" & " And ((ing_clientes_locales.codigopostal)='" & escaparSql(locales.Rows(i)("codigopostal")) & "')" & " And ((ing_clientes_locales.poblacion)='" & escaparSql(locales.Rows(i)("poblacion")) & "')" & " And ((ing_clientes_locales.provincia)='" & escaparSql(locales.Rows(i)("provincia")) & "')" & " And ((ing_clientes_locales.nombrecomercial)='" & escaparSql(locales.Rows(i)("nombrecomercial")) & "'))", bdEmpresaServer)

        Next
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim clientes As DataTable = consultar("SELECT * FROM ing_clientes", bdEmpresaServer)
        Dim cif As String
        For i = 0 To clientes.Rows.Count - 1
            ' Normalises every client's tax id by stripping spaces, dots, hyphens and commas and
            ' writing it back; for example "B-12.345 678" becomes "B12345678". One UPDATE runs per
            ' client, including clients whose value does not change.
            cif = clientes.Rows(i)("cif").ToString.Replace(" ", "")
            cif = cif.Replace(".", "")
            cif = cif.Replace("-", "")
            cif = cif.Replace(",", "")


            execSql("UPDATE ing_clientes SET cif='" & escaparSql(cif) & "' WHERE id=" & clientes.Rows(i)("id") & " ", bdEmpresaServer)


        Next
    End Sub

    ''' <summary>
    ''' Debounce for the search box: the label holds a tick count as text, and each tick adds one.
    ''' </summary>
    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        lbTiempoBusqueda.Text = lbTiempoBusqueda.Text + 1
    End Sub

    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        ' After five ticks with no typing, the timer stops and the list reloads. Typing resets the
        ' count to 0, which also fires this handler but does not match 5.
        If lbTiempoBusqueda.Text = 5 Then
            tmBusqueda.Stop()
            cargarListado(0)
        End If
    End Sub

    Private Sub txtbusca_TextChanged(sender As Object, e As EventArgs) Handles txtbusca.TextChanged
        ' Each keystroke restarts the count, so typing "abc" quickly causes a single reload, five
        ' ticks after the last letter.
        lbTiempoBusqueda.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        frmProgreso.Show()
        ' The progress bar maximum is the row count of the current search.
        frmProgreso.pbProceso.Maximum = filtrado.Rows.Count
        ' The export runs on the worker thread; the worker object is passed in so exportarExcel
        ' can report progress.
        bgwExportacion.RunWorkerAsync()
    End Sub

    Private Sub bgwExportacion_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwExportacion.DoWork
        modClientes.exportarExcel(bgwExportacion, filtrado)
    End Sub

    Private Sub bgwExportacion_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwExportacion.ProgressChanged
        ' Raised on the UI thread, so frmProgreso can be updated here directly.
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwExportacion_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwExportacion.RunWorkerCompleted
        frmProgreso.Close()
    End Sub

    Private Sub BtnImportarExcel_Click(sender As Object, e As EventArgs) Handles BtnImportarExcel.Click
        With ofdImportarExcel
            .Filter = "Archivo de excel (*.xlsx)|*.xlsx"
            .Title = "Selecionar el archivo de excel para extraer datos"
            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                ' The list is reloaded only when the import reports success.
                If modClientes.importarExcel(ofdImportarExcel.FileName) Then
                    cargarListado(0)
                End If
            End If
        End With
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Doubles each backslash and single quote so the text can sit inside a quoted SQL literal; for
    ''' example a'b becomes a''b and a\b becomes a\\b.
    ''' </summary>
    Private Function escaparSql(valor As Object) As String
        Return valor.ToString.Replace("\", "\\").Replace("'", "''")
    End Function
End Class
