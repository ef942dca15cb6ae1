' Handles the product, representative, notification, vehicle, training and reservation sections of
' the client editing form, keeping most edits inside its ListView controls. Products are edited in
' a panel: lbAccionProducto holds "nueva" or "modificar", gravarProducto writes the panel fields
' into lvProductos for that action, and cancelarProducto then hides and clears the panel. Typing a
' reference looks the product up in alm_productos to fill its id, concept, price and discount.
' Representatives, notifications, vehicles, training groups and reservations are edited in
' separate dialog forms, which the modify paths fill from the selected row before showing them
' modally.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports System.Data

Partial Public Class frmEditarCliente
    Inherits Form

    '****************** PRODUCTO ESPECIFICO *********************
    Private Sub cancelarProducto()
        ' Re-enables the product list and hides the panel. Clearing lbAccionProducto means a later
        ' gravarProducto call that passes the id check matches neither case and writes nothing.
        lvProductos.Enabled = True
        pnEditarproducto.Visible = False
        lbAccionProducto.Text = ""
        limpiarproducto()
    End Sub
    ''' <summary>
    ''' Clearing lbIdProducto makes gravarProducto reject the panel until a reference lookup fills
    ''' the id again.
    ''' </summary>
    Private Sub limpiarproducto()
        lbIdProducto.Text = ""
        txtReferenciaProducto.Text = ""
        txtConceptoProducto.Text = ""
        txtPrecioProducto.Text = ""
        txtDtoProducto.Text = ""
    End Sub
    Private Sub btnAceptarProducto_Click(sender As Object, e As EventArgs) Handles btnAceptarProducto.Click
        gravarProducto()
    End Sub
    ''' <summary>
    ''' Needs a product id from the reference lookup. It then either appends a row or overwrites the
    ''' selected row, depending on lbAccionProducto, and always closes the panel afterwards.
    ''' </summary>
    Private Sub gravarProducto()
        ' comprobación previa
        If lbIdProducto.Text = "" Then
            MsgBox("Debe seleccionar un producto", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' Escritura
        Select Case lbAccionProducto.Text
            Case "nueva"
                With lvProductos
                    ' The new item's own text is empty. Subitems 1 to 5 hold id, reference,
                    ' concept, price and discount, the same column order that modificar and the
                    ' delete handler use.
                    .Items.Add("")


                    .Items(.Items.Count - 1).SubItems.Add(lbIdProducto.Text)
                    .Items(.Items.Count - 1).SubItems.Add(txtReferenciaProducto.Text)
                    .Items(.Items.Count - 1).SubItems.Add(txtConceptoProducto.Text)

                    Try
                        ' FormatNumber throws on text it cannot convert to a number, empty text
                        ' included. The catch then stores an empty column, so the row still gets
                        ' all five subitems.
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtPrecioProducto.Text))
                    Catch ex As Exception
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End Try
                    Try
                        .Items(.Items.Count - 1).SubItems.Add(FormatNumber(txtDtoProducto.Text))
                    Catch ex As Exception
                        .Items(.Items.Count - 1).SubItems.Add("")
                    End Try


                End With

            Case "modificar"
                With lvProductos
                    ' Expects a selected row in lvProductos; with nothing selected,
                    ' SelectedIndices(0) has no entry to return.
                    .Items(.SelectedIndices(0)).SubItems.Item(1).Text = lbIdProducto.Text
                    .Items(.SelectedIndices(0)).SubItems.Item(2).Text = txtReferenciaProducto.Text
                    .Items(.SelectedIndices(0)).SubItems.Item(3).Text = txtConceptoProducto.Text
                    Try
                        ' As in the add path, a price that cannot be converted leaves column 4
                        ' empty instead of failing the save.
                        .Items(.SelectedIndices(0)).SubItems.Item(4).Text = FormatNumber(txtPrecioProducto.Text)
                    Catch ex As Exception
                        .Items(.SelectedIndices(0)).SubItems.Item(4).Text = ""
                    End Try
                    Try
                        .Items(.SelectedIndices(0)).SubItems.Item(5).Text = FormatNumber(txtDtoProducto.Text)
                    Catch ex As Exception
                        .Items(.SelectedIndices(0)).SubItems.Item(5).Text = ""
                    End Try
                End With

        End Select
        ' Runs whichever case was taken, so the panel closes even when the action text matched
        ' neither case.
        cancelarProducto()
    End Sub
    Private Sub txtReferenciaProducto_TextChanged(sender As Object, e As EventArgs) Handles txtReferenciaProducto.TextChanged
        productoReferencia()
    End Sub
    ''' <summary>
    ''' Runs on every keystroke in the reference box and also after the product list dialog closes.
    ''' It needs an exact match on referencia; EscapeString escapes the text for the quoted SQL
    ''' literal.
    ''' </summary>
    Friend Sub productoReferencia()
        Try
            ' When nothing matches, Rows(0) throws and the catch clears the fields. A partly typed
            ' reference therefore empties the panel until it matches a product.
            With consultar("SELECT * FROM alm_productos WHERE referencia='" & MySqlHelper.EscapeString(txtReferenciaProducto.Text) & "'", bdEmpresaServer).Rows(0)
                lbIdProducto.Text = .Item("id")
                txtConceptoProducto.Text = .Item("concepto")
                txtPrecioProducto.Text = FormatNumber(.Item("precio"))
                ' A zero discount leaves txtDtoProducto empty instead of writing 0 into it.
                txtDtoProducto.Text = ""
                If .Item("dto") <> 0 Then
                    txtDtoProducto.Text = .Item("dto")
                End If
            End With
        Catch ex As Exception
            ' Also reached when a column value cannot be assigned to the text boxes, so any
            ' failure leaves all four fields blank together.
            lbIdProducto.Text = ""
            txtConceptoProducto.Text = ""
            txtPrecioProducto.Text = ""
            txtDtoProducto.Text = ""
        End Try
    End Sub
    ''' <summary>
    ''' Builds a comma-separated list of tab names from the enabled RWEMPRESA flags, adding a comma
    ''' only when something is already there. With servicios and maquinaria enabled, for example,
    ''' the list is "tpServicios,tpMaquinaria".
    ''' </summary>
    Private Sub btnBuscarProducto_Click(sender As Object, e As EventArgs) Handles btnBuscarProducto.Click
        With frmListaProductos
            .lbDestino.Text = "editarcliente"
            Dim tpSel As String = ""
            If RWEMPRESA("almServicios") Then tpSel = tpSel & "tpServicios"
            If RWEMPRESA("almMateriales") Then
                If tpSel <> "" Then tpSel = tpSel & ","
                tpSel = tpSel & "tpMateriales"
            End If
            If RWEMPRESA("almMaquinaria") Then
                If tpSel <> "" Then tpSel = tpSel & ","
                tpSel = tpSel & "tpMaquinaria"
            End If
            .tabActivos(tpSel)


            .cargarListado()
            .ShowDialog()
        End With
        ' Reruns the lookup against whatever reference is in the box once the dialog is closed.
        productoReferencia()
    End Sub
    ''' <summary>
    ''' F4 opens the same filtered product list as the search button. It does not call
    ''' productoReferencia afterwards, so the fields only refresh through the TextChanged handler.
    ''' </summary>
    Private Sub txtReferenciaProducto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaProducto.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                With frmListaProductos
                    .lbDestino.Text = "editarcliente"
                    Dim tpSel As String = ""
                    If RWEMPRESA("almServicios") Then tpSel = tpSel & "tpServicios"
                    If RWEMPRESA("almMateriales") Then
                        If tpSel <> "" Then tpSel = tpSel & ","
                        tpSel = tpSel & "tpMateriales"
                    End If
                    If RWEMPRESA("almMaquinaria") Then
                        If tpSel <> "" Then tpSel = tpSel & ","
                        tpSel = tpSel & "tpMaquinaria"
                    End If
                    .tabActivos(tpSel)


                    .cargarListado()
                    .ShowDialog()
                End With
        End Select
    End Sub
    Private Sub lvProductos_DoubleClick(sender As Object, e As EventArgs) Handles lvProductos.DoubleClick
        modificarProducto()
    End Sub
    ''' <summary>
    ''' Blanks columns 1 to 5 of the selected row instead of removing it, so the row stays in the
    ''' list with empty text. Needs a selected row.
    ''' </summary>
    Private Sub btnEliminarProducto_Click(sender As Object, e As EventArgs) Handles btnEliminarProducto.Click
        If MsgBox("Seguro que quieres eliminar el producto seleccionado", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            Dim numFila As Integer = lvProductos.SelectedIndices(0)
            With lvProductos
                .Items(numFila).SubItems.Item(1).Text = ""
                .Items(numFila).SubItems.Item(2).Text = ""
                .Items(numFila).SubItems.Item(3).Text = ""
                .Items(numFila).SubItems.Item(4).Text = ""
                .Items(numFila).SubItems.Item(5).Text = ""
            End With
        End If
    End Sub
    ''' <summary>
    ''' Enter saves the product. "+" looks up the product's tipoiva by id, gets a rate from ivaValor
    ''' for today's date, passes the typed price, that rate and zero to cambiarPrecioSinIva, then
    ''' shows the formatted result.
    ''' </summary>
    Private Sub txtPrecioProducto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioProducto.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarProducto()
            e.Handled = True
        End If
        Try ' Precio con iva
            If e.KeyChar = "+" Then
                ' If no product id is set, CLng fails here. The empty catch below then leaves the
                ' price as it was and lets the key fall through to the filter.
                Dim ivaSel As Double = ivaValor(consultar("SELECT * FROM alm_productos WHERE id=" & CLng(lbIdProducto.Text) & "", bdEmpresaServer).Rows(0).Item("tipoiva"), formatoFechaDb(Date.Now))
                Dim Dto As Double = 0
                If txtPrecioProducto.Text <> "" Then Dto = txtPrecioProducto.Text
                Dim dto2 As Double = 0
                txtPrecioProducto.Text = FormatNumber(cambiarPrecioSinIva(Dto, ivaSel, dto2))
                txtDtoProducto.Focus()
                e.Handled = True
            End If
        Catch ex As Exception

        End Try
        ' The "." key is swallowed and a "," is sent in its place. That new keypress passes
        ' through this handler again and is accepted by the filter.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' InStr returns 0 when the character is not a digit, separator, minus or backspace, and
        ' setting KeyChar to Chr(0) drops that key.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Same Enter, comma and character rules as the price box, but without the "+" conversion.
    ''' </summary>
    Private Sub txtDtoProducto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtoProducto.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarProducto()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Copies every row of lvProductos, including blanked ones, into the default instance of
    ''' frmEditarClienteProductos. Items(i) addresses the row just added only while the target list
    ''' starts empty.
    ''' </summary>
    Private Sub btnAmpliarProductos_Click(sender As Object, e As EventArgs) Handles btnAmpliarProductos.Click
        Dim productos As frmEditarClienteProductos = frmEditarClienteProductos
        For i = 0 To lvProductos.Items.Count - 1
            With productos.lvProductos
                .Items.Add(lvProductos.Items(i).Text)
                .Items(i).SubItems.Add(lvProductos.Items(i).SubItems(1).Text)
                .Items(i).SubItems.Add(lvProductos.Items(i).SubItems(2).Text)
                .Items(i).SubItems.Add(lvProductos.Items(i).SubItems(3).Text)
                .Items(i).SubItems.Add(lvProductos.Items(i).SubItems(4).Text)
                .Items(i).SubItems.Add(lvProductos.Items(i).SubItems(5).Text)

            End With
        Next
        ' Setting the variable to Nothing only drops this local reference to the shown form.
        productos.ShowDialog()
        productos = Nothing
    End Sub
    '****************** CONTACTO ESPECIFICO *********************
    Private Sub txtRepresentante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmailAdministrador.KeyPress, txtNombreGestor.KeyPress, txtNombreTramitadora.KeyPress, txtCodigoTramitadora.KeyPress, txtCodigoGestor.KeyPress, txtNombreAdministrador.KeyPress, txtNombreContable.KeyPress, txtTelefonoAdministrador.KeyPress, txtCodigoContable.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarCliente()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Looks up earlier clients with the same administrator name, grouped into distinct phone and
    ''' email combinations. It fills phone and email from the first combination, and only for the
    ''' boxes that are still empty.
    ''' </summary>
    Private Sub txtnombreAdministrador_LostFocus(sender As Object, e As EventArgs) Handles txtNombreAdministrador.LostFocus
        If txtNombreAdministrador.Text <> "" Then
            Dim dtAdministrador As DataTable = consultar("SELECT nombreAdministrador, telefonoAdministrador, emailAdministrador FROM ing_clientes GROUP BY nombreAdministrador, telefonoAdministrador, emailAdministrador HAVING nombreAdministrador='" & MySqlHelper.EscapeString(txtNombreAdministrador.Text) & "'", bdEmpresaServer)
            If dtAdministrador.Rows.Count > 0 Then
                If txtTelefonoAdministrador.Text = "" Then txtTelefonoAdministrador.Text = dtAdministrador.Rows(0).Item("telefonoAdministrador")
                If txtEmailAdministrador.Text = "" Then txtEmailAdministrador.Text = dtAdministrador.Rows(0).Item("emailAdministrador")
            End If

        End If
    End Sub
    ''' <summary>
    ''' Does nothing unless the client has a document number. The dialog receives the client id and
    ''' starts as a new entry with ESPAÑA as the default country.
    ''' </summary>
    Private Sub btnAñadirRepresentante_Click(sender As Object, e As EventArgs) Handles btnAñadirRepresentante.Click
        If txtCif.Text <> "" Then
            Dim nRepresentante As frmEditarClienteRepresentante = frmEditarClienteRepresentante
            With nRepresentante
                .lbIdCliente.Text = lbid.Text
                .lbAccion.Text = "nueva"
                .cargarVias()
                .cargarPaises()
                .txtpais.Text = "ESPAÑA"
                .ShowDialog()
            End With
        End If
    End Sub
    Private Sub btnModificarRepresentante_Click(sender As Object, e As EventArgs) Handles btnModificarRepresentante.Click
        modificarRepresentante()
    End Sub
    ''' <summary>
    ''' Requires a selected row. Column 0 is the representative id, and columns 1 to 16 map in order
    ''' to name, CIF, street type, address, number, staircase, floor, door, postcode, town,
    ''' province, country, two phones, fax and email.
    ''' </summary>
    Private Sub modificarRepresentante()
        Dim numFila As Integer = lvRepresentantes.SelectedIndices(0)
        Dim nRepresentante As frmEditarClienteRepresentante = frmEditarClienteRepresentante
        With nRepresentante
            .lbAccion.Text = "modificar"
            .cargarVias()
            .cargarPaises()
            .lbid.Text = lvRepresentantes.Items(numFila).Text
            .lbIdCliente.Text = lbid.Text
            .txtNombre.Text = lvRepresentantes.Items(numFila).SubItems(1).Text
            .txtCif.Text = lvRepresentantes.Items(numFila).SubItems(2).Text
            .txtVia.Text = lvRepresentantes.Items(numFila).SubItems(3).Text
            .txtDireccion.Text = lvRepresentantes.Items(numFila).SubItems(4).Text
            .txtNumero.Text = lvRepresentantes.Items(numFila).SubItems(5).Text
            .txtEsc.Text = lvRepresentantes.Items(numFila).SubItems(6).Text
            .txtPiso.Text = lvRepresentantes.Items(numFila).SubItems(7).Text
            .txtPuerta.Text = lvRepresentantes.Items(numFila).SubItems(8).Text
            .txtCp.Text = lvRepresentantes.Items(numFila).SubItems(9).Text
            .txtMunicipio.Text = lvRepresentantes.Items(numFila).SubItems(10).Text
            .txtProvincia.Text = lvRepresentantes.Items(numFila).SubItems(11).Text
            .txtpais.Text = lvRepresentantes.Items(numFila).SubItems(12).Text
            .txtTelefono.Text = lvRepresentantes.Items(numFila).SubItems(13).Text
            .txtTelefono2.Text = lvRepresentantes.Items(numFila).SubItems(14).Text
            .txtFax.Text = lvRepresentantes.Items(numFila).SubItems(15).Text
            .txtEmail.Text = lvRepresentantes.Items(numFila).SubItems(16).Text
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Blanks columns 1 to 16 but keeps the row and its column 0 id, like the product delete.
    ''' </summary>
    Private Sub btnEliminarRepresentante_Click(sender As Object, e As EventArgs) Handles btnEliminarRepresentante.Click
        If MsgBox("Seguro que quieres eliminar el representante seleccionado", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            Dim numFila As Integer = lvRepresentantes.SelectedIndices(0)
            With lvRepresentantes
                .Items(numFila).SubItems.Item(1).Text = ""
                .Items(numFila).SubItems.Item(2).Text = ""
                .Items(numFila).SubItems.Item(3).Text = ""
                .Items(numFila).SubItems.Item(4).Text = ""
                .Items(numFila).SubItems.Item(5).Text = ""
                .Items(numFila).SubItems.Item(6).Text = ""
                .Items(numFila).SubItems.Item(7).Text = ""
                .Items(numFila).SubItems.Item(8).Text = ""
                .Items(numFila).SubItems.Item(9).Text = ""
                .Items(numFila).SubItems.Item(10).Text = ""
                .Items(numFila).SubItems.Item(11).Text = ""
                .Items(numFila).SubItems.Item(12).Text = ""
                .Items(numFila).SubItems.Item(13).Text = ""
                .Items(numFila).SubItems.Item(14).Text = ""
                .Items(numFila).SubItems.Item(15).Text = ""
                .Items(numFila).SubItems.Item(16).Text = ""

            End With
        End If
    End Sub
    Private Sub lvRepresentantes_DoubleClick(sender As Object, e As EventArgs) Handles lvRepresentantes.DoubleClick
        modificarRepresentante()
    End Sub
    ''' <summary>
    ''' Takes the group id from column 1 of the selected training row and opens the group editor
    ''' with chBloqueo checked.
    ''' </summary>
    Private Sub verFormacionGrupo()
        If lvFormaciones.SelectedItems.Count <> 0 Then
            Dim idGrupo As Integer = lvFormaciones.SelectedItems(0).SubItems(1).Text
            With frmAcademiaEditarGrupo
                .Text = "Modificar grupo"
                .cargarActividades(0)
                .lbid.Text = idGrupo
                .cargarDatos()
                .chBloqueo.Checked = True
                .ShowDialog()
            End With

        End If


    End Sub
    ''' <summary>
    ''' Passes column 0 of the selected training row to diploma.
    ''' </summary>
    Private Sub DiplomaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiplomaToolStripMenuItem.Click
        If lvFormaciones.SelectedItems.Count <> 0 Then
            diploma(lvFormaciones.SelectedItems(0).Text)
        End If
    End Sub
    Private Sub lvFormaciones_DoubleClick(sender As Object, e As EventArgs) Handles lvFormaciones.DoubleClick
        verFormacionGrupo()
    End Sub
    '****************** NOTIFICACION ESPECIFICO *********************
    Private Sub btnAñadirNotificacion_Click(sender As Object, e As EventArgs) Handles btnAñadirNotificacion.Click

        ' Opens the default notification form for a new entry, with lbDestino set and the next
        ' date preset to today.
        With frmEditarNotificacionCliente
            .lbDestino.Text = "editarCliente"
            .txtProximo.Text = Date.Now.ToShortDateString
            .ShowDialog()
        End With

    End Sub
    Private Sub btnModificarNotificacion_Click(sender As Object, e As EventArgs) Handles btnModificarNotificacion.Click
        modificarNotificacion()
    End Sub
    ''' <summary>
    ''' Passes the row index in lbId_fila. Column 1 is the concept; columns 2 to 4 hold periodicity,
    ''' next date and end date, and are loaded only when a periodicity exists. Columns 5 to 8 hold
    ''' the WhatsApp and email "x" flags and their lead values.
    ''' </summary>
    Sub modificarNotificacion()

        If lvNotificaciones.SelectedIndices.Count <> 0 Then
            Dim numFila As Integer = lvNotificaciones.SelectedIndices(0)
            With frmEditarNotificacionCliente
                .lbDestino.Text = "editarCliente"
                .lbId_fila.Text = numFila
                .txtConcepto.Text = lvNotificaciones.Items(numFila).SubItems(1).Text
                Dim concurre As String = lvNotificaciones.Items(numFila).SubItems(2).Text
                If concurre <> "" Then
                    .pnConcurrencia.Visible = True
                    .txtPeriodicidad.Text = concurre
                    .txtProximo.Text = lvNotificaciones.Items(numFila).SubItems(3).Text
                    .txtFinVigencia.Text = lvNotificaciones.Items(numFila).SubItems(4).Text
                End If
                ' The check boxes are only ever set to True here, never cleared.
                If lvNotificaciones.Items(numFila).SubItems(5).Text = "x" Then .chWhatsapp.Checked = True
                ' Assigning the column text to the numeric Value needs text that converts to a
                ' number within the control's range.
                .udAntelacionWhatsapp.Value = lvNotificaciones.Items(numFila).SubItems(6).Text
                If lvNotificaciones.Items(numFila).SubItems(7).Text = "x" Then .chEmail.Checked = True
                .udAntelacionEmail.Value = lvNotificaciones.Items(numFila).SubItems(8).Text
                .ShowDialog()
            End With
        End If
    End Sub
    Private Sub btnEliminarNotificacion_Click(sender As Object, e As EventArgs) Handles btnEliminarNotificacion.Click
        eliminarNotificacion()
    End Sub
    ''' <summary>
    ''' Unlike products and representatives, a deleted notification row is actually removed from the
    ''' list.
    ''' </summary>
    Private Sub eliminarNotificacion()

        If lvNotificaciones.SelectedIndices.Count <> 0 Then
            If MsgBox("¿Esta seguro que quiere borrar la notificacion seleccionada?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                Dim numfila As Integer = lvNotificaciones.SelectedItems(0).Index
                lvNotificaciones.Items.RemoveAt(numfila)
                lvNotificaciones.Refresh()


            End If
        End If
    End Sub
    Private Sub lvNotificaciones_DoubleClick(sender As Object, e As EventArgs) Handles lvNotificaciones.DoubleClick
        modificarNotificacion()
    End Sub
    '****************** FACTURA ESPECIFICO *********************
    Private Sub chFacturaEmail_Click(sender As Object, e As EventArgs) Handles chFacturaEmail.Click
        ' Refuses to tick invoice-by-email while the client has no email address.
        If chFacturaEmail.Checked = True AndAlso txtEmail.Text = "" Then
            MsgBox("Debe poner el email del cliente", MsgBoxStyle.Information, "Aviso")
            chFacturaEmail.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Handles the LostFocus of both txtFechaExpedicion and txtSoporteDocumento, but always
    ''' reformats txtFechaExpedicion, passing the current year to formatoCortoFecha.
    ''' </summary>
    Private Sub txtFechaExpedicion_LostFocus(sender As Object, e As EventArgs) Handles txtFechaExpedicion.LostFocus, txtSoporteDocumento.LostFocus
        txtFechaExpedicion.Text = formatoCortoFecha(txtFechaExpedicion.Text, Date.Now.Year)
    End Sub
    Private Sub txtFechaNacimiento_LostFocus(sender As Object, e As EventArgs) Handles txtFechaNacimiento.LostFocus
        txtFechaNacimiento.Text = formatoCortoFecha(txtFechaNacimiento.Text, Date.Now.Year)
    End Sub
    ''' <summary>
    ''' One handler for the three name boxes; sender tells which box got focus, and an empty one is
    ''' prefilled with the commercial name.
    ''' </summary>
    Private Sub txtNombreTramitadora_GotFocus(sender As Object, e As EventArgs) Handles txtNombreTramitadora.GotFocus, txtNombreGestor.GotFocus, txtNombreContable.GotFocus
        Dim txt As TextBox = sender
        If txt.Text = "" Then txt.Text = txtNombreComercial.Text
    End Sub
    ''' <summary>
    ''' Clears the current commercial before opening the list, so closing the list without a choice
    ''' leaves none assigned.
    ''' </summary>
    Private Sub btnBuscarComercial_Click(sender As Object, e As EventArgs) Handles btnBuscarComercial.Click
        lbIdComercial.Text = ""
        lbNombreComercial.Text = ""
        With frmListadoComerciales

            .destino.Text = "editarCliente"
            .ShowDialog()
        End With
    End Sub
    Private Sub txtCodMunicipio_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodMunicipio.KeyDown
        ' Sets guardarCodigoPostal whenever a key is pressed while the municipality code box is
        ' empty.
        If txtCodMunicipio.Text = "" Then guardarCodigoPostal = True
    End Sub
    ''' <summary>
    ''' For CIF the name label reads Denominación, the surname fields hide, the name box widens to
    ''' 673 and the country comes from nacionalidadCif. Any other type restores the surnames and the
    ''' 211 width.
    ''' </summary>
    Private Sub txtTipoDocumento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoDocumento.SelectedIndexChanged
        If txtTipoDocumento.Text = "CIF" Then
            Label2.Text = "Denominación:"
            Label29.Visible = False
            txtApellido1.Visible = False
            Label28.Visible = False
            txtApellido2.Visible = False
            txtNombre.Width = 673

            txtPais.Text = nacionalidadCif(txtCif.Text)
            pnOtrosDni.Visible = False
        Else
            Label2.Text = "Nombre:"
            Label29.Visible = True
            txtApellido1.Visible = True
            Label28.Visible = True
            txtApellido2.Visible = True
            txtNombre.Width = 211
            ' pnOtrosDni is shown only when the form was opened with lbDestino set to
            ' editarreservahuesped, and this branch never hides it.
            If lbDestino.Text = "editarreservahuesped" Then
                pnOtrosDni.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Empty or whitespace-only input is accepted. A malformed address keeps its text and takes the
    ''' focus back.
    ''' </summary>
    Private Sub txtEmail_LostFocus(sender As Object, e As EventArgs) Handles txtEmail.LostFocus
        If Not String.IsNullOrWhiteSpace(txtEmail.Text) Then
            If Not EsEmailValido(txtEmail.Text) Then
                MsgBox("El email no está bien formado.", MsgBoxStyle.Information, "Aviso")
                txtEmail.Focus()

            End If
        End If
    End Sub
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvReservas.DoubleClick
        If lvReservas.SelectedItems.Count <> 0 Then abrirReserva()
    End Sub
    ''' <summary>
    ''' Takes the reservation id from column 0 of the selected row and opens the reservation editor
    ''' locked, then reloads the reservations list once the dialog closes.
    ''' </summary>
    Private Sub abrirReserva()
        Dim idReserva As Integer = lvReservas.SelectedItems(0).Text

        With frmEditarReserva
            .cargarTipos()
            .lbDestino.Text = "planing"
            .cargarActividades()

            .chBloqueo.Visible = True
            .chBloqueo.Checked = True


            '' Cargar mediadores

            .cargarMediadores()


            .lbid.Text = idReserva
            .btnFacturar.Visible = True
            .cargarDatos()

            .ShowDialog()
        End With
        cargarReservas()
    End Sub
    ''' <summary>
    ''' Opens the vehicle editor for a new entry with TURISMO as the default type.
    ''' </summary>
    Private Sub btnAñadirVehiculo_Click(sender As Object, e As EventArgs) Handles btnAñadirVehiculo.Click
        With frmEditarVehiculo
            .cargarMarcas()
            .txtTipo.Text = "TURISMO"
            .ShowDialog()
        End With
    End Sub
    Private Sub btnModificarVehiculo_Click(sender As Object, e As EventArgs) Handles btnModificarVehiculo.Click
        modificarVehiculo()

    End Sub
    ''' <summary>
    ''' Requires a selected vehicle row and passes its index in lbFila. The columns are not in form
    ''' order: make and model come from 11 and 12, mileage, engine type and the two dates from 13 to
    ''' 16, and the rest from 1 and 3 to 10.
    ''' </summary>
    Private Sub modificarVehiculo()
        If lvVehiculos.SelectedItems.Count <> 0 Then
            Dim numfilaVehiculo As Integer = lvVehiculos.SelectedIndices(0)
            With frmEditarVehiculo
                .cargarMarcas()
                .lbFila.Text = numfilaVehiculo
                .txtMatricula.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(1).Text
                .txtMarca.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(11).Text
                .txtModelo.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(12).Text
                .txtColor.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(3).Text
                .txtCilindrada.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(4).Text
                .txtPotencia.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(5).Text
                .txtCombustible.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(6).Text
                .txtBastidor.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(7).Text
                .txtTipo.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(8).Text
                .txtMatriculacion.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(9).Text
                .txtPaisFabricacion.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(10).Text
                .txtKilometros.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(13).Text
                .txtTipoMotor.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(14).Text
                .txtFechaFabricacion.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(15).Text
                .txtFechaCompra.Text = lvVehiculos.Items(numfilaVehiculo).SubItems(16).Text

                .ShowDialog()
            End With
        End If
    End Sub
End Class
