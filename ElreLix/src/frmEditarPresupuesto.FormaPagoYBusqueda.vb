' Drives the editing of one budget and its line items. Before the budget is printed, exported to
' PDF or the form is closed, an unlocked budget is saved and each line's `orden` column is
' rewritten from its current position in `lvListado`. Ctrl+Up/Down reordering changes only the
' list until one of those steps runs. Each list item's `Text` holds the line's database id, which
' the delete and reorder SQL rely on. Typing a reference restarts a tick counter kept in
' `lbTiempoBusquedaProducto`, and the product lookup fills the line fields once that counter
' reaches 3. The payment-method combo and the instalment count show, hide and clear the matching
' panels and fields.
Partial Public Class frmEditarPresupuesto
    Inherits Form

    ''' <summary>
    ''' Saves and reorders as the print and close handlers do, then chooses the PDF output from the
    ''' `opcionespdf` control setting, which defaults to "Guardar" when it is null.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

        If chBloqueo.Checked = False Then
            ' An empty total skips saving the header, but the line order is still rewritten below.
            If txtTotalPresupuesto.Text <> "" Then
                gravarpresupuesto()
            End If

            'Parte de recalcular para que el orden concuerde con el listado
            If lvListado.Items.Count > 0 Then
                ' The progress bar's Maximum equals the row count, so the last `progreso` call
                ' fills it exactly.
                frmProgreso.Show()
                Dim maxProgreso = lvListado.Items.Count
                frmProgreso.pbProceso.Maximum = maxProgreso
                Dim progreso = 0
                Dim orden = 1
                ' Positions written are zero-based. With three rows, the ids shown top to bottom
                ' get `orden` 0, 1 and 2.
                For i = 0 To lvListado.Items.Count - 1
                    ' The item's Text is the line id, so the row that moves on screen is the row
                    ' that gets the new position.
                    execSql("UPDATE ing_presupuestospartidas SET orden=" & i & " WHERE id=" & lvListado.Items(i).Text & "", bdEmpresaServer)
                    orden += 1
                    progreso += 1
                    frmProgreso.progreso(progreso)
                Next
                frmProgreso.Close()
            End If
        End If

        Dim decision = "Guardar"
        ' A DBNull setting keeps "Guardar", which is the only value that opens the save dialog.
        If IsDBNull(RWCONTROL("opcionespdf")) = False Then
            decision = RWCONTROL("opcionespdf")
        End If

        Dim rutaPdf = ""
        If decision = "Guardar" Then
            With sfdPdf
                .Filter = ""
                .Title = "Impresion de presupuesto en PDF"
                .FileName = "Presupuesto Num. " & txtNumero.Text & " " & txtNombreCliente.Text
                ' Cancelling the dialog leaves the handler before any PDF is generated, although
                ' the save and reorder above have already run.
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    rutaPdf = sfdPdf.FileName
                End If
            End With
        End If

        ' For any decision other than "Guardar", `rutaPdf` stays empty and only ".pdf" is passed
        ' as the path.
        presupuestoPdf(lbid.Text, rutaPdf & ".pdf", decision)
    End Sub

    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        ' A line can't be added until the client name is filled in.
        If txtNombreCliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", vbInformation, "Aviso")
            txtNombreCliente.Focus()
            Exit Sub
        End If

        ' The edit panel takes the top of the form, so the list moves down to 61 and shrinks to
        ' 264. Its bottom stays at 325, the same as the 41 + 284 layout restored on cancel.
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        limpiarPartida()
        lvListado.Top = 61
        lvListado.Height = 264
        txtReferenciaPartida.Focus()
        cargarIvasRetenciones()
        ' The budget date is built by concatenating the date text with the fiscal-year label. The
        ' result goes through a short date string back to a Date and then to `formatoFechaDb`, so
        ' the rates looked up are the ones valid on that date. The "GENERAL" VAT type and an empty
        ' retention type are the defaults for a new line.
        txtIvaPartida.Text = ivaValor("GENERAL", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
        txtRetPartida.Text = retencionValor("", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
    End Sub

    Private Sub txtCantidadPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadPartida.KeyPress
        ' Enter saves the line from any of the amount boxes.
        If e.KeyChar = ChrW(13) Then
            gravarPartida()
            e.Handled = True
        End If

        ' A typed '.' is swallowed and a ',' is sent instead, so the decimal separator entered is
        ' always a comma.
        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any character that is not a digit, separator, minus or backspace is replaced, so it
        ' never reaches the box.
        If InStr(1, "0123456789.,-" & ChrW(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtPrecioPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioPartida.KeyPress

        If e.KeyChar = ChrW(13) Then
            gravarPartida()
            e.Handled = True
        End If

        ' '+' replaces the price with the result of `cambiarPrecioSinIva` using the current VAT
        ' and retention. Empty boxes count as 0, so a price of 100 with both boxes empty is passed
        ' as (100, 0, 0).
        If CStr(e.KeyChar) = "+" Then
            e.Handled = True
            Dim precio = 0.00
            If txtPrecioPartida.Text <> "" Then
                precio = CDbl(txtPrecioPartida.Text)
            End If
            Dim iva = 0.00
            If txtIvaPartida.Text <> "" Then
                iva = CDbl(txtIvaPartida.Text)
            End If
            Dim ret = 0.00
            If txtRetPartida.Text <> "" Then
                ret = CDbl(txtRetPartida.Text)
            End If

            txtPrecioPartida.Text = FormatNumber(cambiarPrecioSinIva(precio, iva, ret))
        End If

        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & ChrW(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If

    End Sub

    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtoPartida.KeyPress
        If e.KeyChar = ChrW(13) Then
            gravarPartida()
            e.Handled = True
        End If

        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & ChrW(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtConceptoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConceptoPartida.KeyPress
        ' Enter opens the concept dialog preloaded with the current concept text.
        If e.KeyChar = ChrW(13) Then
            With frmConceptoPresupuesto
                .txtConcepto.Text = txtConceptoPartida.Text
                .ShowDialog()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Repeats the save and line-order rewrite of the PDF and print handlers before the form
    ''' disposes itself.
    ''' </summary>
    Private Sub frmEditarPresupuesto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chBloqueo.Checked = False Then
            If txtTotalPresupuesto.Text <> "" Then
                gravarpresupuesto()
            End If

            'Parte de recalcular para que el orden concuerde con el listado
            If lvListado.Items.Count > 0 Then
                frmProgreso.Show()
                Dim maxProgreso = lvListado.Items.Count
                frmProgreso.pbProceso.Maximum = maxProgreso
                Dim progreso = 0
                Dim orden = 1
                For i = 0 To lvListado.Items.Count - 1
                    execSql("UPDATE ing_presupuestospartidas SET orden=" & i & " WHERE id=" & lvListado.Items(i).Text & "", bdEmpresaServer)
                    orden += 1
                    progreso += 1
                    frmProgreso.progreso(progreso)
                Next
                frmProgreso.Close()
            End If
        End If

        Dispose()
    End Sub

    ''' <summary>
    ''' Locking disables the four groups and the total. Unlocking re-enables them and hides the
    ''' checkbox, so a budget can't be locked again from this control once it has been unlocked.
    ''' </summary>
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                gb1.Enabled = False
                gb2.Enabled = False
                gb3.Enabled = False
                gb4.Enabled = False
                txtTotalPresupuesto.Enabled = False
            Case False
                gb1.Enabled = True
                gb2.Enabled = True
                gb3.Enabled = True
                gb4.Enabled = True
                txtTotalPresupuesto.Enabled = True
                chBloqueo.Visible = False
        End Select
    End Sub

    Private Sub txtNombreCliente_TextChanged(sender As Object, e As EventArgs) Handles txtNombreCliente.TextChanged, txtObra.TextChanged

    End Sub

    Private Sub txtNombreCliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNombreCliente.KeyDown, txtObra.KeyDown
        Select Case e.KeyCode
            ' Deleting or backspacing in the client or site box unlinks the site, even if only one
            ' character is removed.
            Case Keys.Delete, Keys.Back ' borar o retroceso
                desvincularObra()
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub

    Private Sub desvincularObra()
        ' A site id of 0 marks the budget as having no linked site.
        txtObra.Text = ""
        lbidObra.Text = 0
    End Sub

    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        ' Panels are hidden and IBAN printing is unchecked first, so each case only re-shows what
        ' it needs. A method not listed below ends with everything hidden.
        pnPlazos.Visible = False
        pnIbam.Visible = False
        chImprIbam.Visible = False
        chImprIbam.Checked = False
        Select Case txtFormaPago.Text
            Case "EFECTIVO"
                ' Setting Value to 0 raises `txtPlazos_ValueChanged` only when the value was not
                ' already 0, which hides the instalment boxes and reloads the due dates.
                txtPlazos.Value = 0
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "DOMICILIACION"
                ' Direct debit is the only method that keeps both the instalment panel and the
                ' account fields.
                txtPlazos.Value = 0
                pnPlazos.Visible = True
                pnIbam.Visible = True
            Case "TRANSFERENCIA"
                txtPlazos.Value = 0
                chImprIbam.Visible = True
                chImprIbam.Top = 46
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "PAGARE"
                ' A promissory note keeps the instalment panel but clears the account fields.
                txtPlazos.Value = 0
                pnPlazos.Visible = True
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "CHEQUE"
                txtPlazos.Value = 0
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
            Case "TARJETA BCO"
                txtPlazos.Value = 0
                txtPlazo1.Text = ""
                txtPlazo2.Text = ""
                txtPlazo3.Text = ""
                txtPlazo4.Text = ""
                txtCcc1.Text = ""
                txtCcc2.Text = ""
                txtCcc3.Text = ""
                txtCcc4.Text = ""
                txtCcc5.Text = ""
                txtCcc6.Text = ""
        End Select


    End Sub

    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged
        ' All four instalment boxes are hidden and cleared before the first N are shown, so
        ' lowering the count also removes the higher ones.
        txtPlazo1.Visible = False
        txtPlazo2.Visible = False
        txtPlazo3.Visible = False
        txtPlazo4.Visible = False
        txtPlazo1.Text = ""
        txtPlazo2.Text = ""
        txtPlazo3.Text = ""
        txtPlazo4.Text = ""

        ' Each instalment is 30 days after the previous one. A count of 3 gives 30, 60 and 90, and
        ' any value outside 1 to 4 leaves all four hidden and empty.
        Select Case txtPlazos.Value
            Case 1
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
            Case 2
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
            Case 3
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
            Case 4
                txtPlazo1.Visible = True
                txtPlazo1.Text = "30"
                txtPlazo2.Visible = True
                txtPlazo2.Text = "60"
                txtPlazo3.Visible = True
                txtPlazo3.Text = "90"
                txtPlazo4.Visible = True
                txtPlazo4.Text = "120"
        End Select

        ' Due dates are recalculated after the boxes are refilled, so they reflect the new
        ' instalment days.
        cargarVencimientos()
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If lvListado.SelectedIndices.Count <> 0 Then
            ' The selected line id is kept in `lbidpartida` for the delete button.
            lbidpartida.Text = lvListado.SelectedItems(0).Text
        End If
    End Sub

    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvListado.Top = 41
        lvListado.Height = 284
        pnEditarPartida.Visible = False
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        ' An empty `lbidpartida` means no line has been clicked since the last delete.
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea eliminar", vbInformation, "Aviso")
            Exit Sub
        End If

        If MsgBox("Seguro que desea eliminar la partida seleccionada", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
            execSql("DELETE FROM ing_presupuestospartidas WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)
        End If

        ' The list is reloaded and the selection id cleared even when the deletion is declined.
        cargarListaPartidas()
        lbidpartida.Text = ""
    End Sub

    ''' <summary>
    ''' Saves and reorders like the PDF handler, then prints the budget with option 1.
    ''' </summary>
    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        If chBloqueo.Checked = False Then
            If txtTotalPresupuesto.Text <> "" Then
                gravarpresupuesto()
            End If

            'Parte de recalcular para que el orden concuerde con el listado
            If lvListado.Items.Count > 0 Then
                frmProgreso.Show()
                Dim maxProgreso = lvListado.Items.Count
                frmProgreso.pbProceso.Maximum = maxProgreso
                Dim progreso = 0
                Dim orden = 1
                For i = 0 To lvListado.Items.Count - 1
                    execSql("UPDATE ing_presupuestospartidas SET orden=" & i & " WHERE id=" & lvListado.Items(i).Text & "", bdEmpresaServer)
                    orden += 1
                    progreso += 1
                    frmProgreso.progreso(progreso)
                Next
                frmProgreso.Close()
            End If
        End If

        presupuesto(lbid.Text, 1)
    End Sub

    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        ' Toggles between editing and read-only. Leaving edit mode reloads the text from the
        ' company record of `frmPrincipal.lbId`, so typing in the box does not survive the toggle
        ' here.
        If txtEspecificaciones.ReadOnly = True Then
            With txtEspecificaciones
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = SystemColors.Window
                .ReadOnly = False
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.dialog_cancel_5
        Else
            With txtEspecificaciones
                txtEspecificaciones.Text = consultar("SELECT * FROM empresas WHERE id= " & frmPrincipal.lbId.Text & "", bdComunServer).Rows(0).Item("escificacionpresupuesto").ToString()
                .BorderStyle = BorderStyle.None
                .BackColor = Me.BackColor
                .ReadOnly = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.draw_freehand
        End If
    End Sub

    Private Sub txtReferencia_TextChanged(sender As Object, e As EventArgs) Handles txtReferenciaPartida.TextChanged

    End Sub

    ''' <summary>
    ''' Looks up a product that is not in the trash by exact reference and fills the line fields
    ''' from the first match.
    ''' </summary>
    Sub productoReferencia(referencia As String)
        Dim referenciaSql = referencia
        If referenciaSql IsNot Nothing Then
            ' Backslashes are doubled and single quotes doubled so the reference fits inside the
            ' quoted SQL literal. For example, O'Ne\a becomes O''Ne\\a.
            referenciaSql = referenciaSql.Replace("\", "\\").Replace("'", "''")
        End If
        Dim dtProducto = consultar("SELECT * FROM alm_productos WHERE referencia='" & referenciaSql & "'  AND papelera=0", bdEmpresaServer)
        If dtProducto.Rows.Count > 0 Then
            txtReferenciaPartida.Text = dtProducto.Rows(0).Item("referencia")
            txtConceptoPartida.Text = dtProducto.Rows(0).Item("concepto")
            txtPrecioPartida.Text = FormatNumber(PrecioVenta(dtProducto.Rows(0)))
            txtPrecioPartida.Text = FormatNumber(PrecioVenta(dtProducto.Rows(0)))
            ' A zero discount leaves the box empty.
            txtDtoPartida.Text = ""
            If dtProducto.Rows(0).Item("dto") <> 0 Then
                txtDtoPartida.Text = dtProducto.Rows(0).Item("dto")
            End If

            ' VAT and retention come from the product's rate types at the budget date, not from
            ' the rates currently selected on the line.
            Dim iva = ivaValor(dtProducto.Rows(0).Item("tipoiva"), formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
            ' A zero VAT rate is shown as an empty box.
            If iva = 0 Then iva = ""
            txtIvaPartida.Text = iva

            txtRetPartida.Text = retencionValor(dtProducto.Rows(0).Item("tiporetencion"), formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
            ' The product type and id are kept in labels for the line save.
            lbTipoPartida.Text = dtProducto.Rows(0).Item("tipo")
            lbIdMaterial.Text = dtProducto.Rows(0).Item("id")
            ' Setting Text moves the caret, so it is put back at the end while the user is still
            ' typing in the reference box.
            If txtReferenciaPartida.Focused = True Then
                txtReferenciaPartida.SelectionStart = txtReferenciaPartida.Text.Length
            End If
        Else
            ' When nothing matches, only the concept, price and discount are cleared. VAT,
            ' retention, type and material id keep their previous values.
            txtConceptoPartida.Text = ""
            txtPrecioPartida.Text = ""
            txtDtoPartida.Text = ""
        End If
    End Sub

    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIvaPartida.SelectedIndexChanged
        ' Resolves the VAT type name for the chosen rate at the budget date into a hidden label.
        lbtipoIvaPartida.Text = ivaTipo(txtIvaPartida.Text, formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
    End Sub

    Private Sub txtRetPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRetPartida.SelectedIndexChanged
        ' Resolves the retention type name for the chosen rate at the budget date into a hidden
        ' label.
        lbTipoRetencionPartida.Text = retencionTipo(txtRetPartida.Text, formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        buscarPartida()
    End Sub

    ''' <summary>
    ''' Opens the product list with only the tabs the company enables, then looks up whatever
    ''' reference the box holds after the modal dialog closes.
    ''' </summary>
    Private Sub buscarPartida()
        With frmListaProductos
            .lbDestino.Text = "editarpresupuesto"
            Dim decision = ""
            ' Builds a comma-separated tab list. With services and machinery enabled and materials
            ' disabled, `decision` is "tpServicios,tpMaquinaria".
            If RWEMPRESA("almServicios") Then decision &= "tpServicios"
            If RWEMPRESA("almMateriales") Then
                If decision <> "" Then decision &= ","
                decision &= "tpMateriales"
                ' Groups are loaded only when the materials tab is enabled.
                .cargarGrupos()
            End If
            If RWEMPRESA("almMaquinaria") Then
                If decision <> "" Then decision &= ","
                decision &= "tpMaquinaria"
            End If

            .tabActivos(decision)

            .cargarListado()
            .ShowDialog()
        End With

        productoReferencia(txtReferenciaPartida.Text)
    End Sub

    Private Sub txtReferenciaPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaPartida.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarPartida()
        End Select
    End Sub

    Private Sub txtConceptoPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConceptoPartida.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarPartida()
        End Select
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        ' Reordering needs at least two lines. `KeyData` must equal exactly Ctrl plus the arrow,
        ' so extra modifiers are ignored.
        If lvListado.Items.Count > 1 Then
            Select Case e.KeyData
                Case Keys.Control Or Keys.Up
                    MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
                Case Keys.Control Or Keys.Down
                    MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected item one place. `validacion` blocks the move at the edge and `operacion`
    ''' gives the target index, which is computed before removal. Moving index 2 down removes it and
    ''' reinserts it at 3, after the item that followed it. Only the ListView changes here, and the
    ''' database order is rewritten on save, print or close.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim item = lvListado.SelectedItems(0)

        If Not validacion(item.Index) Then
            Dim posicion = operacion(item.Index)
            lvListado.Items.RemoveAt(item.Index)
            lvListado.Items.Insert(posicion, item)
            ' Focus and reselection keep the moved item highlighted, so repeated Ctrl+arrow
            ' presses keep moving the same line.
            lvListado.Focus()
            lvListado.Items(posicion).Selected = True
        End If
    End Sub

    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferenciaPartida.KeyPress
        ' Enter moves on to the quantity without triggering a lookup.
        If e.KeyChar = ChrW(13) Then
            txtCantidadPartida.Focus()
            e.Handled = True
            Exit Sub
        End If

        ' Every other key resets the tick counter to 0 and starts the timer, so the lookup waits
        ' for a pause in typing.
        lbTiempoBusquedaProducto.Text = 0
        tmBusqueda.Start()
    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' The label text is the counter itself: "0" + 1 becomes "1", and each change raises
        ' `TextChanged`.
        lbTiempoBusquedaProducto.Text += 1
    End Sub

    Private Sub lbTiempoBusquedaProducto_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusquedaProducto.TextChanged
        ' Reaching 3 ticks stops the timer before the lookup, so each pause in typing triggers a
        ' single lookup.
        If lbTiempoBusquedaProducto.Text = 3 Then
            tmBusqueda.Stop()
            productoReferencia(txtReferenciaPartida.Text)
        End If
    End Sub
End Class
