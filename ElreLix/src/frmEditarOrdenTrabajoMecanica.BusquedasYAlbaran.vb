' Fills the service and material entry fields of a mechanics work order from the product
' catalogue, keeps the combined total of services and materials, locks or unlocks editing, and
' turns the order into a new delivery note. A reference can be looked up in two ways. Typing it
' restarts a timer whose Tick runs one query once the user pauses. F4 or a search button opens a
' modal picker form instead. Service and material totals are mirrored into summary fields, and
' those fields feed txtTotalOrd. Printing, PDF export and note generation first call guardar when
' the form is unlocked, then rely on lbid holding the saved order id. Once a note is saved, the
' order is marked completed in ing_ordenestrabajo.
Partial Public Class frmEditarOrdenTrabajoMecanica
    Inherits System.Windows.Forms.Form

#Region "funciones para ORDENES DE TRABAJO"
    ''' <summary>
    ''' Stopping and restarting on every key release resets the countdown, so the lookup fires only
    ''' after the user stops typing for the timer's interval, not once per keystroke.
    ''' </summary>
    Private Sub txtReferenciaOrden_KeyUp(sender As Object, e As KeyEventArgs) Handles txtReferenciaOrden.KeyUp
        tmBuscarServicio.Stop()
        tmBuscarServicio.Start()
    End Sub
    Private Sub tmBuscarServicio_Tick(sender As Object, e As EventArgs) Handles tmBuscarServicio.Tick
        ' Stopping first makes one pause produce exactly one query; without it the lookup would
        ' repeat on every interval while the text stays the same.
        tmBuscarServicio.Stop()
        buscarServiciosReferencia()
    End Sub
    Private Sub buscarServiciosReferencia()
        ' The trimmed reference is placed inside a quoted SQL literal, with backslashes and single
        ' quotes doubled so they stay inside it. Only rows of tipo 'Servicio' match, and if
        ' several share the reference only the first row is used.
        Dim tablaServicios As DataTable = consultar("SELECT concepto, precio, tipoiva FROM alm_productos WHERE referencia ='" & Me.txtReferenciaOrden.Text.Trim.Replace("\", "\\").Replace("'", "''") & "' AND tipo='Servicio'", bdEmpresaServer)
        If tablaServicios.Rows.Count > 0 Then
            Me.txtConceptoOrden.Text = tablaServicios.Rows(0)("concepto")
            Me.txtCantidadOrden.Text = 1
            Me.txtPrecioOrden.Text = FormatNumber(tablaServicios.Rows(0)("precio"))
            ' The VAT rate depends on the product's VAT type and the order date. The date is
            ' txtFecha ("dd/MM") with lbejercicio ("/yyyy") appended, so CDate needs both parts to
            ' form a valid date or it throws.
            Me.txtIvaOrden.Text = ivaValor(tablaServicios.Rows(0)("tipoiva"), formatoFechaDb(CDate(Me.txtFecha.Text & Me.lbejercicio.Text)))
        Else
            ' With no match, concept and price are cleared but the quantity keeps its previous
            ' value. The VAT falls back to the default type shown on frmPrincipal.
            Me.txtConceptoOrden.Text = ""
            Me.txtPrecioOrden.Text = ""
            Me.txtIvaOrden.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(Me.txtFecha.Text & Me.lbejercicio.Text)))
        End If

    End Sub
#End Region
#Region "funciones para MATERIALES"
    Private Sub txtReferenciaMaterial_KeyUp(sender As Object, e As KeyEventArgs) Handles txtReferenciaMaterial.KeyUp
        tmBuscarProducto.Stop()
        tmBuscarProducto.Start()
    End Sub
    Private Sub tmBuscarProducto_Tick(sender As Object, e As EventArgs) Handles tmBuscarProducto.Tick
        tmBuscarProducto.Stop()
        buscarProductoReferencia()
    End Sub
    Private Sub buscarProductoReferencia()
        ' The LEFT JOIN lets a material with no inventory row still match; its precioCompra then
        ' comes back as DBNull.
        Dim tablaProductos As DataTable = consultar("SELECT alm_productos.id, alm_productos.referencia, alm_productos.concepto, alm_inventario.precioCompra, alm_productos.margen, alm_productos.tipoiva
FROM alm_productos LEFT JOIN alm_inventario ON alm_productos.id=alm_inventario.idproducto
WHERE alm_productos.referencia='" & Me.txtReferenciaMaterial.Text.Trim.Replace("\", "\\").Replace("'", "''") & "' AND alm_productos.tipo='Material'", bdEmpresaServer)
        If tablaProductos.Rows.Count > 0 Then
            ' The product id is kept in lbIdProducto so the material line added later can carry
            ' it; lvMateriales column 10 is later read as that id.
            Me.lbIdProducto.Text = tablaProductos.Rows(0)("id")
            Me.txtConceptoMaterial.Text = tablaProductos.Rows(0)("concepto")
            Me.txtCantidadMaterial.Text = 1
            Dim precioCompra As Decimal = 0
            ' A missing purchase price is treated as 0, so the sale price becomes 0 whatever the
            ' margin.
            If Not IsDBNull(tablaProductos.Rows(0)("precioCompra")) Then
                precioCompra = tablaProductos.Rows(0)("precioCompra")
            End If
            Dim margen As Decimal = tablaProductos.Rows(0)("margen")
            ' Sale price is cost plus margen percent. Example: cost 20 and margin 25 gives 20 +
            ' (20 × 25) / 100 = 25.
            Dim calcularPrecio As Decimal = precioCompra + ((precioCompra * margen) / 100)
            Me.txtPrecioMaterial.Text = FormatNumber(calcularPrecio)
            Me.txtIvaMaterial.Text = ivaValor(tablaProductos.Rows(0)("tipoiva"), formatoFechaDb(CDate(Me.txtFecha.Text & Me.lbejercicio.Text)))
            ' Runs after every field is set so the line amounts are computed from the new
            ' quantity, price and VAT.
            calcularMaterial()
        Else
            Me.txtConceptoMaterial.Text = ""
            ' Unlike the service lookup, a miss resets the quantity to 1 and still recalculates,
            ' so stale amounts from the previous product are replaced.
            Me.txtCantidadMaterial.Text = 1
            Me.txtPrecioMaterial.Text = ""
            Me.txtIvaMaterial.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(Me.txtFecha.Text & Me.lbejercicio.Text)))
            calcularMaterial()
        End If
    End Sub
#End Region
    Private Sub btnBuscarOrden_Click(sender As Object, e As EventArgs) Handles btnBuscarOrden.Click
        buscarServicios()
    End Sub
    ''' <summary>
    ''' lbDestino tells the shared picker which field set to fill, and tabActivos opens it on the
    ''' services tab. ShowDialog blocks until the picker closes. A non-empty concept afterwards is
    ''' taken to mean a service was chosen, so focus moves to the quantity.
    ''' </summary>
    Private Sub buscarServicios()
        With frmListaProductos
            .lbDestino.Text = "editarOrdenTrabajoOrdenMecanica"
            .tabActivos("tpServicios")
            .cargarListado()
            .ShowDialog()
            If Me.txtConceptoOrden.Text <> "" Then
                Me.txtCantidadOrden.Select()
            End If
        End With
    End Sub
    Private Sub btnBuscarmaterial_Click(sender As Object, e As EventArgs) Handles btnBuscarmaterial.Click
        buscarMaterial()
    End Sub
    Private Sub txtReferenciaMaterial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaMaterial.KeyDown
        Select Case e.KeyCode
            ' Key code 115 is F4, which opens the picker as an alternative to typing the full
            ' reference.
            Case 115 'f4
                buscarMaterial()
        End Select
    End Sub
    Private Sub buscarMaterial()
        With frmListadoAlmacen
            .lbDestino.Text = "editarOrdenTrabajoMaterialMecanica"
            .txtEscasos.Text = "Todos"
            cargarComboAlmacenes(.txtAlmacen)
            .cargarGrupos()
            .cargarListado()
            .ShowDialog()
            ' The material fields may have been filled while the dialog was open, so amounts are
            ' recalculated before focus goes to the quantity.
            If Me.txtConceptoMaterial.Text <> "" Then
                calcularMaterial()
                Me.txtCantidadMaterial.Select()
            End If
        End With
    End Sub
    Private Sub txtReferenciaOrden_TextChanged(sender As Object, e As EventArgs) Handles txtReferenciaOrden.TextChanged

    End Sub
    Private Sub txtReferenciaOrden_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaOrden.KeyDown
        Select Case e.KeyCode
            Case 115 'f4
                buscarServicios()
        End Select
    End Sub
    ''' <summary>
    ''' Copying into txtTotalServ raises its TextChanged, which recomputes the grand total below;
    ''' the same applies to materials.
    ''' </summary>
    Private Sub txtTotalOrdenes_TextChanged(sender As Object, e As EventArgs) Handles txtTotalOrdenes.TextChanged
        Me.txtTotalServ.Text = Me.txtTotalOrdenes.Text
    End Sub
    Private Sub txtTotalMateriales_TextChanged(sender As Object, e As EventArgs) Handles txtTotalMateriales.TextChanged
        Me.txtTotalMater.Text = Me.txtTotalMateriales.Text
    End Sub
    ''' <summary>
    ''' One handler serves both summary fields. An empty field counts as 0, and non-empty text is
    ''' converted implicitly to Decimal, which throws on non-numeric text. Example: 120,50 and 30
    ''' give 150,50 in txtTotalOrd.
    ''' </summary>
    Private Sub txtTotalServMater_TextChanged(sender As Object, e As EventArgs) Handles txtTotalServ.TextChanged, txtTotalMater.TextChanged
        Dim valTotalServicios As Decimal
        If Me.txtTotalServ.Text <> "" Then valTotalServicios = Me.txtTotalServ.Text
        Dim valTotalMateriales As Decimal
        If Me.txtTotalMater.Text <> "" Then valTotalMateriales = Me.txtTotalMater.Text
        Me.txtTotalOrd.Text = FormatNumber(valTotalServicios + valTotalMateriales)
    End Sub
    Private Sub frmEditarOrdenTrabajoMecanica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Loads the company's default work-order specification text when the company row has one.
        If Not IsDBNull(RWEMPRESA("especificacionOrdenTrabajo")) Then Me.txtEspecificaciones.Text = RWEMPRESA("especificacionOrdenTrabajo")
    End Sub
    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        ' Checking disables both group boxes and every add, modify and delete button and hides the
        ' specification edit button. Unchecking re-enables them and also hides the checkbox
        ' itself, so the form cannot be locked again from here.
        If Me.chBloqueo.Checked Then
            Me.gb1.Enabled = False
            Me.gb2.Enabled = False
            Me.btnAñadirOrden.Enabled = False
            Me.btnModificarOrden.Enabled = False
            Me.btnEliminarOrden.Enabled = False
            Me.btnAñadirMaterial.Enabled = False
            Me.btnModificarMaterial.Enabled = False
            Me.btnEliminarMaterial.Enabled = False
            Me.btnModificarEspecificaciones.Visible = False
        Else
            Me.gb1.Enabled = True
            Me.gb2.Enabled = True
            Me.btnAñadirOrden.Enabled = True
            Me.btnModificarOrden.Enabled = True
            Me.btnEliminarOrden.Enabled = True
            Me.btnAñadirMaterial.Enabled = True
            Me.btnModificarMaterial.Enabled = True
            Me.btnEliminarMaterial.Enabled = True
            Me.btnModificarEspecificaciones.Visible = True
            Me.chBloqueo.Visible = False
        End If
    End Sub
    Private Sub lvMateriales_DoubleClick(sender As Object, e As EventArgs) Handles lvMateriales.DoubleClick
        ' Double-click editing of a material is blocked while the order is locked.
        If Me.chBloqueo.Checked = False Then
            modificarMaterial()
        End If
    End Sub
    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
        ' A locked order is printed as stored without saving. Printing needs an id, so an order
        ' that was never saved prints nothing.
        If Me.chBloqueo.Checked = False Then guardar()
        If Me.lbid.Text <> "" Then imprimirOrdenTrabajo(Me.lbid.Text)
    End Sub
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        If Me.chBloqueo.Checked = False Then guardar()
        If Me.lbid.Text <> "" Then
            With sfdPdf
                .Filter = ""
                .Title = "Impresion de factura en PDF"
                ' The suggested file name combines the order number and the client name; ".pdf" is
                ' appended to whatever name the dialog returns.
                .FileName = "Orden de trabajo Num. " & Me.txtNumero.Text & " - " & Me.txtNombreCliente.Text

                If .ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso .FileName <> "" Then
                    Dim archivo As String = sfdPdf.FileName & ".pdf"
                    pdfOrdenTrabajo(Me.lbid.Text, archivo)
                End If

            End With
        End If
    End Sub
    Private Sub txtKilometros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtKilometros.KeyPress
        ' Only digits and backspace (Chr(8)) are allowed. Any other key is blanked to the null
        ' character, so the text box does not insert it.
        If InStr(1, "0123456789" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub
    Private Sub btnModificarEspecificaciones_Click(sender As Object, e As EventArgs) Handles btnModificarEspecificaciones.Click
        ' The button toggles between editing and cancelling. Entering edit mode sets
        ' actualizarEspecificacionOrdenTrabajo, makes the box look like a normal input and swaps
        ' the icon to a cancel image.
        If Me.txtEspecificaciones.Enabled = False Then
            actualizarEspecificacionOrdenTrabajo = True
            With Me.txtEspecificaciones
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = SystemColors.Window
                .Enabled = True
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.dialog_cancel_5
        Else
            With Me.txtEspecificaciones
                ' Cancelling discards the edits by reloading the company's stored text, or an
                ' empty string when it is null, and restores the read-only look.
                If IsDBNull(RWEMPRESA("especificacionOrdenTrabajo")) Then
                    Me.txtEspecificaciones.Text = ""
                Else
                    Me.txtEspecificaciones.Text = RWEMPRESA("especificacionOrdenTrabajo")
                End If
                .BorderStyle = BorderStyle.None
                .BackColor = Me.BackColor
                .Enabled = False
                .Focus()
            End With
            btnModificarEspecificaciones.Image = My.Resources.draw_freehand
        End If
    End Sub

    Private Sub btnGenerarAlbaran_Click(sender As Object, e As EventArgs) Handles btnGenerarAlbaran.Click
        ' Any answer other than No proceeds. The order is saved first unless locked, so the note
        ' is built from the order as saved.
        If MsgBox("Seguro que quiere generar el albaran a partir de esta orden de trabajo", vbYesNo + MsgBoxStyle.Information, "Aviso") <> MsgBoxResult.No Then
            If Me.chBloqueo.Checked = False Then guardar()

            With frmEditarAlbaranMecanica
                .Text = "Nuevo Albaran"
                .cargarActividades(Me.txtActividad.SelectedValue)
                ' The note gets today's date split the same way as this form: "dd/MM" in txtFecha
                ' and "/yyyy" in lbejercicio, which is combined again for the VAT combo.
                .lbejercicio.Text = "/" & Date.Now.Year
                .txtFecha.Text = Format(Date.Now, "dd/MM")
                'cargar combo ivas
                CargarComboIvas(.txtIvaPartida, CStr(CDate(.txtFecha.Text & .lbejercicio.Text)), "")
                .numeroAlbaran()

                .lbidcliente.Text = Me.lbidcliente.Text
                .cargarDatosCliente("id")
                ' Client, vehicle and kilometres are copied across. cargarDatosCliente("id") loads
                ' the client from the id just set, so the id must be assigned first.
                .txtVehiculo.SelectedValue = Me.txtVehiculo.SelectedValue
                .txtKms.Text = Me.txtKilometros.Text

                Dim TotalI As Integer
                Dim TotalPartidas As Integer

                TotalI = Me.lvOrdenes.Items.Count
                ' Service lines go under a header row with item text 0, the label ">> MANO DE
                ' OBRA", empty cells and "EXENTO" in the last column. posicion is read before Add
                ' so it indexes the new row.
                If TotalI > 0 Then
                    With .lvPartidas
                        Dim posicion As Integer
                        posicion = .Items.Count
                        'mano de obra

                        .Items.Add(0)
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add(">> MANO DE OBRA")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("EXENTO")

                        ' Columns 1 to 9 of each order line are copied in the same order, and the
                        ' item text 0 marks these as lines without a product id.
                        For i As Integer = 0 To TotalI - 1
                            With .Items
                                Dim posicion2 As Integer = .Count
                                Dim pReferencia As String = Me.lvOrdenes.Items(i).SubItems(1).Text
                                Dim pconcepto As String = Me.lvOrdenes.Items(i).SubItems(2).Text
                                Dim pCantidad As String = Me.lvOrdenes.Items(i).SubItems(3).Text
                                Dim pPrecio As String = Me.lvOrdenes.Items(i).SubItems(4).Text
                                Dim pdto As String = Me.lvOrdenes.Items(i).SubItems(5).Text
                                Dim pImporte As String = Me.lvOrdenes.Items(i).SubItems(6).Text
                                Dim pIva As String = Me.lvOrdenes.Items(i).SubItems(7).Text
                                Dim pImporteIva As String = Me.lvOrdenes.Items(i).SubItems(8).Text
                                Dim pTotal As String = Me.lvOrdenes.Items(i).SubItems(9).Text

                                .Add(0)
                                .Item(posicion2).SubItems.Add(pReferencia)
                                .Item(posicion2).SubItems.Add(pconcepto)
                                .Item(posicion2).SubItems.Add(pCantidad)
                                .Item(posicion2).SubItems.Add(pPrecio)
                                .Item(posicion2).SubItems.Add(pdto)
                                .Item(posicion2).SubItems.Add(pImporte)
                                .Item(posicion2).SubItems.Add(pIva)
                                .Item(posicion2).SubItems.Add(pImporteIva)
                                .Item(posicion2).SubItems.Add(pTotal)
                            End With
                        Next
                    End With
                End If

                TotalPartidas = Me.lvMateriales.Items.Count
                If TotalPartidas > 0 Then
                    ' A blank separator row is added only when the note already has rows, so
                    ' materials on their own start directly with their header.
                    If .lvPartidas.Items.Count > 0 Then
                        With .lvPartidas
                            Dim posicion As Integer = .Items.Count
                            .Items.Add(0)
                            .Items(posicion).SubItems.Add("")
                            .Items(posicion).SubItems.Add("")
                            .Items(posicion).SubItems.Add("")
                            .Items(posicion).SubItems.Add("")
                            .Items(posicion).SubItems.Add("")
                            .Items(posicion).SubItems.Add("")
                            .Items(posicion).SubItems.Add("")
                            .Items(posicion).SubItems.Add("")
                            .Items(posicion).SubItems.Add("EXENTO")
                        End With
                    End If
                    'materiales
                    With .lvPartidas
                        Dim posicion As Integer = .Items.Count
                        .Items.Add(0)
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add(">> MATERIALES")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("")
                        .Items(posicion).SubItems.Add("EXENTO")

                        For i As Integer = 0 To TotalPartidas - 1
                            Dim referencia As String = Me.lvMateriales.Items(i).SubItems(1).Text
                            Dim concepto As String = Me.lvMateriales.Items(i).SubItems(2).Text
                            Dim cantidad As String = Me.lvMateriales.Items(i).SubItems(3).Text
                            Dim precio As String = Me.lvMateriales.Items(i).SubItems(4).Text
                            Dim dto As String = Me.lvMateriales.Items(i).SubItems(5).Text
                            Dim importe As String = Me.lvMateriales.Items(i).SubItems(6).Text
                            Dim iva As String = Me.lvMateriales.Items(i).SubItems(7).Text
                            Dim importeIva As String = Me.lvMateriales.Items(i).SubItems(8).Text
                            Dim total As String = Me.lvMateriales.Items(i).SubItems(9).Text
                            ' Column 10 holds the product id and becomes the item text in the
                            ' note, so materials stay linked to their product. The conversion to
                            ' Integer fails on non-numeric text.
                            Dim idProducto As Integer = Me.lvMateriales.Items(i).SubItems(10).Text

                            With .Items
                                Dim posicion2 As Integer = .Count
                                .Add(idProducto)
                                .Item(posicion2).SubItems.Add(referencia)
                                .Item(posicion2).SubItems.Add(concepto)
                                .Item(posicion2).SubItems.Add(cantidad)
                                .Item(posicion2).SubItems.Add(precio)
                                .Item(posicion2).SubItems.Add(dto)
                                .Item(posicion2).SubItems.Add(importe)
                                .Item(posicion2).SubItems.Add(iva)
                                .Item(posicion2).SubItems.Add(importeIva)
                                .Item(posicion2).SubItems.Add(total)
                            End With
                        Next
                    End With
                End If
                ' Note totals are computed from the copied lines before the user sees the note.
                .calcularTotalesPartida()
                .ShowDialog()
                ' The note closes itself without a dialog result; its id is set once it is saved.
                If .lbid.Text <> "" Then
                    'generar albaran
                    Me.chCompletado.Checked = True
                    completarTrabajo()
                End If

            End With
        End If
    End Sub

    Private Sub chAceptado_CheckedChanged(sender As Object, e As EventArgs) Handles chCompletado.CheckedChanged
        ' A completed order shows a green label and hides note generation; an incomplete one shows
        ' pink and offers it again.
        If Me.chCompletado.Checked Then
            Me.chCompletado.Text = "Trabajo completo"
            Me.chCompletado.ForeColor = Color.PaleGreen
            Me.btnGenerarAlbaran.Visible = False
        Else
            Me.chCompletado.Text = "Trabajo incompleto"
            Me.chCompletado.ForeColor = Color.Pink
            Me.btnGenerarAlbaran.Visible = True
        End If
    End Sub

    Private Sub chAceptado_Click(sender As Object, e As EventArgs) Handles chCompletado.Click
        ' A user click persists the new state at once, without waiting for guardar.
        completarTrabajo()
    End Sub
    Private Sub completarTrabajo()
        ' The Boolean is concatenated as its text, True or False. sincronizado is stamped with the
        ' current time. lbid must hold the saved numeric id or the statement is malformed.
        execSql("UPDATE ing_ordenestrabajo SET completado=" & Me.chCompletado.Checked & ", sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & Me.lbid.Text & "", bdEmpresaServer)
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        ' Leaving the tax id field reloads the client data by that id.
        cargarDatosCliente("cif")
    End Sub

    Private Sub txtPrecioMaterial_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioMaterial.TextChanged

    End Sub

    Private Sub txtCantidadMaterial_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadMaterial.TextChanged

    End Sub

End Class
