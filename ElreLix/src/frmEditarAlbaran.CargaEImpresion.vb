' Edits an existing delivery-note record, loading its header from ing_albaranes by the id in
' lbidAlbaran and its lines through cargarListaPartidas, then saving, reordering, printing or
' exporting it. The note date is split between txtFecha (day and month) and lbejercicio (slash
' plus year), and every tax or retention lookup joins the two back together. Closing, printing and
' PDF export share one sequence when the lock box is unchecked: save the header if a total is
' shown, then write each list row's position into the orden column so the stored line order
' matches the screen. lbidpartida, lbIdProducto and lbidcliente hold the ids used by the line and
' customer queries.
Imports System.ComponentModel

Partial Public Class frmEditarAlbaran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Porcentaje starts at 1 to count the header save as the first progress step. That is why the
    ''' bar maximum is the line count plus one: with 3 lines the maximum is 4 and progress goes 1,
    ''' 2, 3, 4. inventario("Venta") runs only when a total is shown, right after the header is
    ''' saved.
    ''' </summary>
    Private Sub frmEditarAlbaran_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Porcentaje As Integer = 1
        'graba albaran y partidas
        If chBloqueo.Checked = False Then
            Dim filas As Integer = lvListado.Items.Count
            If filas > 0 Then
                frmProgreso.Show()

                'cargamos el progreso
                If txtTotalAlbaran.Text <> "" Then
                    gravarAlbaran()
                    Call inventario("Venta")
                End If
                frmProgreso.progreso(Porcentaje)
                'miramos las linea de detalle para reordenarlas 
                Dim nfilasPartidas As Integer = lvListado.Items.Count
                frmProgreso.pbProceso.Maximum = nfilasPartidas + 1
                Dim c As Integer = 1
                For i As Integer = 0 To nfilasPartidas - 1
                    ' Each list item's Text is the line's database id, and its index becomes
                    ' orden, so the first visible row is stored with orden 0.
                    execSql("UPDATE ing_albaranespartidas SET orden=" & i & " WHERE id=" & lvListado.Items(i).Text, bdEmpresaServer)
                    c = c + 1
                    Porcentaje = Porcentaje + 1
                    frmProgreso.progreso(Porcentaje)
                Next
                'fin actualizar partidas

                frmProgreso.Close()
            End If
        End If
        ' Dispose runs whether or not anything was saved, so a locked or empty note closes without
        ' any writes.
        Me.Dispose()
    End Sub

    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        ' The clicked row's id is kept in lbidpartida, the only source btnEliminarPartida_Click
        ' uses to find the line to delete.
        lbidpartida.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click
        ' An empty lbidpartida means no row has been clicked since the last delete or reload.
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea eliminar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If MsgBox("Seguro que desea eliminar la partida seleccionada", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
            execSql("DELETE FROM ing_albaranespartidas WHERE id=" & lbidpartida.Text, bdEmpresaServer)
        End If
        ' The list is reloaded and the selection cleared even when the user answers No, so a new
        ' click is needed before the next delete.
        cargarListaPartidas()
        lbidpartida.Text = ""
    End Sub

    Sub cargarAlbaran()
        ' Rows(0) requires the id in lbidAlbaran to match a record; this method does not handle a
        ' missing row.
        Dim tabla As DataTable = consultar("SELECT * FROM ing_albaranes WHERE Id=" & lbidAlbaran.Text, bdEmpresaServer)
        Dim rwAlbaran As DataRow = tabla.Rows(0)
        ' Only the two known estado strings change the box; any other value leaves it as it is.
        ' Changing Checked raises chFacturado_CheckedChanged, which writes the state and a new
        ' sincronizado timestamp back to the record.
        If Not IsDBNull(rwAlbaran("estado")) Then
            If rwAlbaran("estado") = "FACTURADO" Then chFacturado.Checked = True
            If rwAlbaran("estado") = "PTE DE FACTURAR" Then chFacturado.Checked = False
        End If
        ' Day and month go to txtFecha as dd/MM, and the year goes to lbejercicio prefixed with a
        ' slash. Concatenating the two rebuilds a dd/MM/yyyy string for later date checks and tax
        ' lookups.
        txtFecha.Text = Format(CDate(rwAlbaran("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(rwAlbaran("fecha")), "yyyy")
        txtNumero.Text = rwAlbaran("numero")
        ' A null or unconvertible serie is ignored and txtSerie keeps its previous text.
        Try
            txtSerie.Text = rwAlbaran("serie")
        Catch ex As Exception
        End Try
        txtCif.Text = rwAlbaran("cif")
        ' cargarCliente runs before the customer combo's SelectedValue is set from idclientelocal.
        ' If that value cannot be selected, the error is swallowed.
        cargarCliente()
        Try
            txtNombreComercial.SelectedValue = rwAlbaran("idclientelocal")
        Catch ex As Exception

        End Try


        txtObra.Text = rwAlbaran("obra")
        ' A stored signature takes space from gb4 equal to the signature group's width: gb4 moves
        ' right and narrows, the specifications box narrows, and its button shifts left. The
        ' signature is decoded from Base64, and the lock box is hidden so it can no longer be
        ' toggled.
        If Not IsDBNull(rwAlbaran("firmaCliente")) Then
            gb4.Left += gbFirmaCliente.Width
            gb4.Width -= gbFirmaCliente.Width
            txtEspecificaciones.Width -= gbFirmaCliente.Width
            btnModificarEspecificaciones.Left -= gbFirmaCliente.Width
            gbFirmaCliente.Visible = True
            pbFirma.Image = Base64ToImage(rwAlbaran("firmaCliente"))
            chBloqueo.Visible = False
        End If
        ' Lines are loaded before the VAT and retention data, in that order.
        cargarListaPartidas()
        cargarIvasRetenciones()
    End Sub

    Private Sub chBloqueoAlbaran_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Dim estado1 As Boolean = True
        ' Select Case against the constant True behaves like If chBloqueo.Checked. When checked,
        ' every editing group and the delete button are disabled, and the method returns early.
        Select Case chBloqueo.Checked
            Case estado1
                gb1.Enabled = False
                gb2.Enabled = False
                gb3.Enabled = False
                gb4.Enabled = False
                btnEliminar.Enabled = False
                Return
        End Select
        gb1.Enabled = True
        gb2.Enabled = True
        gb3.Enabled = True
        gb4.Enabled = True
        btnEliminar.Enabled = True
        ' Once unlocked, the box is hidden, so the note cannot be locked again while this form is
        ' open.
        chBloqueo.Visible = False
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub

    Private Sub txtRetPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRetPartida.KeyPress
        ' Enter (character 13) saves the current line through gravarPartida.
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
        ' A typed dot is suppressed and a comma is sent instead. The comma arrives as its own
        ' keypress and passes the filter below.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any character outside digits, dot, comma, minus and backspace (character 8) is blanked.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub txtTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotalPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub

    Private Sub txtSubTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubTotalPartida.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub

    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then
            ' The date is checked with the year appended. If that fails, a slash is inserted after
            ' the second character, so typing 0503 becomes 05/03, and the check is repeated.
            If Not IsDate(txtFecha.Text & lbejercicio.Text) Then
                txtFecha.Text = Mid(txtFecha.Text, 1, 2) & "/" & Mid(txtFecha.Text, 3, 2)
                If Not IsDate(txtFecha.Text & lbejercicio.Text) Then
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    ' An invalid date is cleared and the method exits without reloading tax data.
                    txtFecha.Text = ""
                    Exit Sub
                End If
            End If
            'si cambia la fecha hay que averiguar el tipogo de iva aplicable y recalcular la partida
            cargarIvasRetenciones()
        End If
    End Sub

    ''' <summary>
    ''' Same save-and-reorder sequence as on closing, but without the inventario call; progress
    ''' starts at 0 and the maximum is the line count. Printing itself always happens, even when the
    ''' note is locked.
    ''' </summary>
    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        If chBloqueo.Checked = False Then
            If txtTotalAlbaran.Text <> "" Then
                gravarAlbaran()
            End If
            Dim nfilasPartidas As Integer = lvListado.Items.Count
            If nfilasPartidas > 0 Then
                frmProgreso.Show()
                frmProgreso.pbProceso.Maximum = nfilasPartidas
                Dim Porcentaje As Integer = 0
                Dim c As Integer = 1

                For i As Integer = 0 To nfilasPartidas - 1
                    execSql("UPDATE ing_albaranespartidas SET orden=" & i & " WHERE id=" & lvListado.Items(i).Text, bdEmpresaServer)
                    c = c + 1
                    'para progreso
                    Porcentaje = Porcentaje + 1
                    frmProgreso.progreso(Porcentaje)
                Next
                'fin actualizar partidas

                frmProgreso.Close()
            End If
        End If
        imprimirAlbaran(lbidAlbaran.Text, 1)
    End Sub

    Private Sub txtRetPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRetPartida.SelectedIndexChanged
        ' The rebuilt dd/MM/yyyy date is reformatted as MM/dd/yyyy before the retention type is
        ' looked up for the selected value.
        lbTipoRetencionPartida.Text = retencionTipo(txtRetPartida.Text, Format(CDate(txtFecha.Text & lbejercicio.Text), "MM/dd/yyyy"))
    End Sub

    ''' <summary>
    ''' Saves and reorders exactly as btmImprimir_Click does before producing the PDF.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        If chBloqueo.Checked = False Then
            If txtTotalAlbaran.Text <> "" Then
                gravarAlbaran()
            End If
            Dim nfilasPartidas As Integer = lvListado.Items.Count
            If nfilasPartidas > 0 Then
                frmProgreso.Show()
                frmProgreso.pbProceso.Maximum = nfilasPartidas
                Dim Porcentaje As Integer = 0
                Dim c As Integer = 1
                For i As Integer = 0 To nfilasPartidas - 1
                    execSql("UPDATE ing_albaranespartidas SET orden=" & i & " WHERE id=" & lvListado.Items(i).Text, bdEmpresaServer)
                    c = c + 1
                    'para progreso
                    Porcentaje = Porcentaje + 1
                    frmProgreso.progreso(Porcentaje)
                Next
                'fin actualizar partidas

                frmProgreso.Close()
            End If
        End If
        'para dar valor por defecto
        Dim opcionImpresion As String = "Guardar"
        Dim clienteNombre As String = txtNombreComercial.Text
        ' The export mode defaults to "Guardar" and is replaced by the opcionespdf setting in
        ' RWCONTROL whenever that setting is not null.
        If Not IsDBNull(RWCONTROL!opcionespdf) Then opcionImpresion = RWCONTROL!opcionespdf
        Dim FicheroNombre As String = ""
        ' A save dialog appears only in "Guardar" mode, and cancelling it aborts the export. In
        ' any other mode FicheroNombre stays empty, so albaranPdf receives just the extension.
        If opcionImpresion = "Guardar" Then
            With sfdPdf
                .Filter = ""
                .Title = "Impresion de Albaran en PDF"
                ' The suggested file name combines the note number with the trimmed customer name.
                .FileName = "Albaran Num. " & txtNumero.Text & " - " & clienteNombre.Trim
                If .ShowDialog() <> DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    FicheroNombre = sfdPdf.FileName
                End If
            End With
        End If
        ' ".pdf" is always appended to the chosen name.
        Call albaranPdf(lbidAlbaran.Text, FicheroNombre & ".pdf", opcionImpresion)
    End Sub

    Private Sub txtReferenciaPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaPartida.KeyDown
        Select Case e.KeyCode
            ' F4 opens the same product picker as btnBuscarPartida_Click.
            Case Keys.F4
                With frmListaProductos
                    .lbDestino.Text = "editaralbaran"
                    Dim tabAux As String = ""
                    ' Only tabs for product families enabled on the company record are listed. A
                    ' comma is added only when tabAux already has text; with services and
                    ' machinery enabled the result is "tpServicios,tpMaquinaria".
                    If RWEMPRESA!almServicios = True Then
                        tabAux &= "tpServicios"
                    End If
                    If RWEMPRESA!almMateriales = True Then
                        If tabAux & "" <> "" Then tabAux &= ","
                        tabAux &= "tpMateriales"
                    End If
                    If RWEMPRESA!almMaquinaria = True Then
                        If tabAux & "" <> "" Then tabAux &= ","
                        tabAux &= "tpMaquinaria"
                    End If
                    .tabActivos(tabAux)
                    .cargarListado()
                    .ShowDialog()
                    ' After the modal picker closes, the lookup uses whatever reference the box
                    ' then holds.
                    productoReferencia(txtReferenciaPartida.Text)
                End With
        End Select
    End Sub

    Sub productoReferencia(ByVal referencia As String)
        Try
            Dim Tabla As DataTable
            Dim rwTabla As DataRow
            ' Backslashes are doubled and single quotes doubled before the reference is placed
            ' inside the quoted SQL literal.
            Tabla = consultar("SELECT * FROM alm_productos WHERE referencia='" & Replace(Replace(referencia, "\", "\\"), "'", "''") & "'", bdEmpresaServer)
            ' An unknown reference makes Rows(0) throw, which lands in the Catch and clears the
            ' line fields.
            rwTabla = Tabla.Rows(0)
            lbIdProducto.Text = rwTabla!id
            'para buscar el precio de producto que tiene para el cliente
            Dim productoImporte As Double = rwTabla!precio
            txtConceptoPartida.Text = rwTabla!concepto
            Dim precioProductoCliente As DataTable
            ' A row in ing_clientes_productos for this product and customer overrides the
            ' catalogue price and discount. The discount box is cleared first, so a zero discount
            ' leaves it empty.
            precioProductoCliente = consultar("SELECT * FROM ing_clientes_productos WHERE idproducto=" & lbIdProducto.Text & " And idcliente=" & lbidcliente.Text, bdEmpresaServer)
            txtDtoPartida.Text = ""
            If precioProductoCliente.Rows.Count = 0 Then
                ' Without a customer-specific price, the price comes from PrecioVenta on the
                ' product row, and the product's own discount is used when it is non-zero.
                txtPrecioPartida.Text = FormatNumber(PrecioVenta(rwTabla), , , , )
                If rwTabla!dto <> 0 Then
                    txtDtoPartida.Text = rwTabla!dto
                End If
            Else
                txtPrecioPartida.Text = FormatNumber(precioProductoCliente.Rows(0)!precio, , , , )
                ' The customer's discount is copied only when it is non-zero.
                If precioProductoCliente.Rows(0)!dto <> 0 Then
                    txtDtoPartida.Text = precioProductoCliente.Rows(0)!dto
                End If
            End If
            'detectamos el tipo de iva
            txtIvaPartida.Text = ivaValor(rwTabla!tipoiva, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
            ' A product with no retention type clears the retention box instead of keeping the
            ' previous line's value.
            If Not IsDBNull(rwTabla!tiporetencion) Then
                txtRetPartida.Text = retencionValor(rwTabla!tiporetencion, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
            Else
                txtRetPartida.Text = ""
            End If

        Catch ex As Exception
            ' The Catch clears only the id, concept, price and discount; the VAT and retention
            ' boxes keep their previous values.
            lbIdProducto.Text = ""
            txtConceptoPartida.Text = ""
            txtPrecioPartida.Text = ""
            txtDtoPartida.Text = ""
        End Try
    End Sub

    Private Sub txtReferenciaPartida_TextChanged(sender As Object, e As EventArgs) Handles txtReferenciaPartida.TextChanged
    End Sub

    Private Sub txtReferenciaPartida_LostFocus(sender As Object, e As EventArgs) Handles txtReferenciaPartida.LostFocus
        ' Focus moves to the concept only when a lookup has filled it.
        If txtConceptoPartida.Text <> "" Then
            txtConceptoPartida.Focus()
        End If
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        With frmListaProductos
            .lbDestino.Text = "editaralbaran"
            Dim tabAux As String = ""
            If RWEMPRESA!almServicios = True Then
                tabAux &= "tpServicios"
            End If
            If RWEMPRESA!almMateriales = True Then
                If tabAux & "" <> "" Then tabAux &= ","
                tabAux &= "tpMateriales"
            End If
            If RWEMPRESA!almMaquinaria = True Then
                If tabAux & "" <> "" Then tabAux &= ","
                tabAux &= "tpMaquinaria"
            End If
            .tabActivos(tabAux)
            .cargarListado()
            .ShowDialog()
            productoReferencia(txtReferenciaPartida.Text)
        End With
    End Sub

    Private Sub chRecargo_Click(sender As Object, e As EventArgs) Handles chRecargo.Click
        ' The surcharge flag is stored on the customer record, not on the note, so it affects that
        ' customer's other notes too.
        execSql("UPDATE ing_clientes SET recargo=" & chRecargo.Checked & "  WHERE id=" & lbidcliente.Text, bdEmpresaServer)
        'actualizamos las partidas del albaran
        If lvTotales.Items.Count <> 0 Then
            ' Lines are reloaded only when the totals list already has items, so the new surcharge
            ' setting is reflected in them.
            cargarListaPartidas()
        End If
    End Sub

    Private Sub chFacturado_CheckedChanged(sender As Object, e As EventArgs) Handles chFacturado.CheckedChanged
        Dim estado = ""
        If chFacturado.Checked Then
            chFacturado.Text = "Facturado"
            chFacturado.ForeColor = Color.PaleGreen
            estado = "FACTURADO"
        End If
        If chFacturado.Checked = False Then
            chFacturado.Text = "Pte de facturar"
            chFacturado.ForeColor = Color.Pink
            estado = "PTE DE FACTURAR"
        End If
        ' Every state change is written at once with a fresh sincronizado timestamp, including
        ' changes made by cargarAlbaran while loading.
        execSql("UPDATE ing_albaranes SET estado='" & estado & "', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbidAlbaran.Text, bdEmpresaServer)
    End Sub

    Private Sub frmEditarAlbaran_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The default specifications text comes from the company record in the common
            ' database, keyed by the main form's lbId. Any failure leaves the box with its
            ' designer text.
            txtEspecificaciones.Text = consultar("SELECT * FROM empresas WHERE id= " & frmPrincipal.lbId.Text, bdComunServer).Rows(0).Item("escificacionalbaran")
        Catch ex As Exception

        End Try
        cargarFuentesCobro()
    End Sub

    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        ' The button toggles edit mode: a read-only box becomes editable and shows the cancel
        ' icon.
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
                ' Leaving edit mode reloads the stored company text, so any unsaved edits to the
                ' box are discarded.
                txtEspecificaciones.Text = consultar("SELECT * FROM empresas WHERE id= " & frmPrincipal.lbId.Text, bdComunServer).Rows(0).Item("escificacionalbaran")
                .BorderStyle = BorderStyle.None
                .BackColor = Me.BackColor
                .ReadOnly = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.draw_freehand
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        ' The note is deleted by id only after confirmation, and the form is then disposed.
        If MsgBox("¿Seguro que deseas eliminar el albaran seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
            Dim fecha As String = consultar("SELECT  fecha FROM ing_albaranes WHERE id=" & lbidAlbaran.Text, bdEmpresaServer).Rows(0)(0)
            execSql("DELETE FROM ing_albaranes WHERE id=" & lbidAlbaran.Text, bdEmpresaServer)
            Me.Dispose()
        End If
    End Sub
End Class
