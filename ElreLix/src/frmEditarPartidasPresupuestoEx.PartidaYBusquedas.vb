' Edits one line of a presupuesto in two parts: a priced line with quantity, price, discount, IVA
' and retention, plus lists of services and materials shown in list views. A product is found by
' reference in alm_productos, either when typing pauses (counted by the shared tmBusqueda timer)
' or through the frmListaProductos dialog, and the lookup fills the fields. Changes to price or
' discount recompute subtotal and total, and changes to material quantity, measures or price
' recompute the material amount according to the unit held in lbUnidad. gravar validates, saves
' the product, packs both list views into one delimited string and passes everything to
' frmEditarPresupuestoEx.mostarFila. If lbFila is empty the form is cleared for another line;
' otherwise it is disposed.
Partial Public Class frmEditarPartidasPresupuestoEx
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Subtotal is cantidad times precio, and total is subtotal less dto as a percentage: cantidad
    ''' 2, precio 50, dto 10 gives subtotal 100 and total 100 - 10 = 90. A box that is empty or
    ''' can't be parsed counts as 0.
    ''' </summary>
    Sub calcularPartida()
        Dim cantidad As Double
        If txtCantidad.Text <> "" Then
            ' The TryParse result is not checked, so text that fails to parse leaves the value at
            ' 0 and no error is raised.
            Double.TryParse(txtCantidad.Text, cantidad)
        End If

        Dim precio As Double
        If txtPrecio.Text <> "" Then
            Double.TryParse(txtPrecio.Text, precio)
        End If

        Dim dto As Double
        If txtDto.Text <> "" Then
            Double.TryParse(txtDto.Text, dto)
        End If

        Dim subTotal As Double
        subTotal = cantidad * precio

        Dim total As Double
        total = subTotal - ((subTotal * dto) / 100)

        ' A zero result empties the box rather than showing 0, so a line with no price or quantity
        ' shows blank totals.
        If subTotal <> 0 Then
            txtSubTotal.Text = FormatNumber(subTotal)
        Else
            txtSubTotal.Text = ""
        End If

        If total <> 0 Then
            txtTotal.Text = FormatNumber(total)
        Else
            txtTotal.Text = ""
        End If
    End Sub

    Private Sub txtPrecio_TextChanged(sender As Object, e As EventArgs) Handles txtPrecio.TextChanged
        calcularPartida()
    End Sub

    Private Sub txtDto_TextChanged(sender As Object, e As EventArgs) Handles txtDto.TextChanged
        calcularPartida()
    End Sub

    Private Sub txtCantidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress
        ' Enter saves the line through gravar, and Handled stops the TextBox from also processing
        ' the key.
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If

        ' A typed '.' is dropped and a ',' keystroke is sent in its place, so the decimal
        ' separator is always entered as a comma; the sent ',' comes back through this handler and
        ' passes the filter below.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        ' Any character outside digits, '.', ',', '-' and Backspace has its KeyChar overwritten so
        ' it is not typed.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecio.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If

        ' '+' replaces the typed price with cambiarPrecioSinIva(precio, iva, ret). Unlike
        ' calcularPartida this reads with CDbl, which raises an exception on text it can't
        ' convert. Writing the new text fires TextChanged, which recomputes the totals.
        If e.KeyChar = "+" Then
            e.Handled = True

            Dim precio As Double = 0
            If txtPrecio.Text <> "" Then
                precio = CDbl(txtPrecio.Text)
            End If

            Dim iva As Double = 0
            If txtIva.Text <> "" Then
                iva = CDbl(txtIva.Text)
            End If

            Dim ret As Double = 0
            If txtRet.Text <> "" Then
                ret = CDbl(txtRet.Text)
            End If
            txtPrecio.Text = FormatNumber(cambiarPrecioSinIva(precio, iva, ret))
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key rules as the quantity box: Enter saves, '.' becomes ',', other non-numeric keys are
    ''' dropped.
    ''' </summary>
    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDto.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Looks up an exact reference, with single quotes doubled so the value stays inside the SQL
    ''' literal. It fills the line from the first matching row. Setting txtPrecio and txtDto fires
    ''' their TextChanged handlers, so the totals follow. When nothing matches, only concept, detail
    ''' and price are cleared; the reference, discount, IVA and retention keep their values.
    ''' </summary>
    Sub servicioReferencia(referencia As String)
        Dim tabla As DataTable
        tabla = consultar("SELECT * FROM alm_productos WHERE referencia='" & referencia.Replace("'", "''") & "'", bdEmpresaServer)

        If tabla.Rows.Count > 0 Then
            ' Writing the reference back re-sends the stored text, so the box shows the reference
            ' as held in the table.
            txtReferencia.Text = tabla.Rows(0).Item("referencia")
            txtConcepto.Text = tabla.Rows(0).Item("concepto")
            ' A null detalle leaves the current detail text unchanged rather than clearing it.
            If IsDBNull(tabla.Rows(0).Item("detalle")) = False Then
                txtDetalle.Text = tabla.Rows(0).Item("detalle")
            End If
            txtPrecio.Text = FormatNumber(PrecioVenta(tabla.Rows(0)))
            ' The discount is filled only when the product has a nonzero one; otherwise it is left
            ' empty.
            txtDto.Text = ""
            If tabla.Rows(0).Item("dto") <> 0 Then
                txtDto.Text = tabla.Rows(0).Item("dto")
            End If
            ' IVA and retention are resolved from the product's tipoiva and tiporetencion for the
            ' date in lbFecha, passed through formatoFechaDb.
            txtIva.Text = ivaValor(tabla.Rows(0).Item("tipoiva"), formatoFechaDb(CDate(lbFecha.Text)))
            txtRet.Text = retencionValor(tabla.Rows(0).Item("tiporetencion"), formatoFechaDb(CDate(CDate(lbFecha.Text).ToShortDateString())))
            ' Hours default to 1 only when the box is empty, so a value the user already entered
            ' survives a new lookup.
            If txtHorasServicio.Text = "" Then
                txtHorasServicio.Text = 1
            End If
            ' Assigning Text moves the caret to the start; while the user is typing in the box, it
            ' is put back at the end so typing continues normally.
            If txtReferencia.Focused Then
                txtReferencia.SelectionStart = txtReferencia.Text.Length
            End If
        Else
            txtConcepto.Text = ""
            txtDetalle.Text = ""
            txtPrecio.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The label shows the IVA type matching the selected value for the date in lbFecha.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        lbtipoIva.Text = ivaTipo(txtIva.Text, formatoFechaDb(CDate(CDate(lbFecha.Text).ToShortDateString())))
    End Sub

    Private Sub txtRet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRet.SelectedIndexChanged
        lbTipoRetencion.Text = retencionTipo(txtRet.Text, formatoFechaDb(CDate(CDate(lbFecha.Text).ToShortDateString())))
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarServicio.Click
        buscaServicio()
    End Sub

    ''' <summary>
    ''' Sets up the list form: lbDestino is given a destination tag, and the tabs are built from the
    ''' enabled RWEMPRESA flags as a comma-separated list. For example, services and machinery on
    ''' gives "tpServicios,tpMaquinaria". ShowDialog blocks until the list closes, and then the
    ''' reference now in txtReferencia is looked up again.
    ''' </summary>
    Private Sub buscaServicio()
        With frmListaProductos
            .lbDestino.Text = "editarPartidaServicioPresupuestoEx"
            Dim tipos As String = ""

            If RWEMPRESA("almServicios") Then
                tipos += "tpServicios"
            End If

            If RWEMPRESA("almMateriales") Then
                If tipos <> "" Then
                    tipos += ","
                End If
                tipos += "tpMateriales"
            End If

            If RWEMPRESA("almMaquinaria") Then
                If tipos <> "" Then
                    tipos += ","
                End If
                tipos += "tpMaquinaria"
            End If
            .tabActivos(tipos)

            .cargarListado()
            .ShowDialog()
            servicioReferencia(txtReferencia.Text)
        End With
    End Sub

    ''' <summary>
    ''' F4 in the reference box opens the same product search as the button.
    ''' </summary>
    Private Sub txtReferencia_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferencia.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscaServicio()
        End Select
    End Sub

    Private Sub txtConcepto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscaServicio()
        End Select
    End Sub

    ''' <summary>
    ''' Enter jumps to quantity. Any other key resets the pause counter to 0 and (re)starts the
    ''' timer, so the lookup waits until typing stops.
    ''' </summary>
    Private Sub txtReferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferencia.KeyPress
        If e.KeyChar = Chr(13) Then
            txtCantidad.Focus()
            e.Handled = True
        Else
            lbTiempoBusquedaServicio.Text = 0
            tmBusqueda.Start()
        End If
    End Sub

    ''' <summary>
    ''' One timer serves both reference boxes, and the selected tab decides which counter it
    ''' advances: tab 0 the service counter, tab 1 the material counter. Label text is incremented
    ''' by implicit conversion to a number.
    ''' </summary>
    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        Select Case tcPartida.SelectedIndex
            Case 0
                lbTiempoBusquedaServicio.Text += 1
            Case 1
                lbTiempoBusquedaMaterial.Text += 1
        End Select
    End Sub

    ''' <summary>
    ''' The lookup fires when the counter reaches 3 ticks after the last keypress; stopping the
    ''' timer first keeps it from firing again.
    ''' </summary>
    Private Sub lbTiempoBusquedaProducto_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusquedaServicio.TextChanged
        If lbTiempoBusquedaServicio.Text = 3 Then
            tmBusqueda.Stop()
            servicioReferencia(txtReferencia.Text)
        End If
    End Sub

    ''' <summary>
    ''' A concept is required only when there is a total. The numeric boxes must pass cajasNumericas
    ''' before anything is read or saved.
    ''' </summary>
    Private Sub gravar()
        If txtTotal.Text <> "" Then
            If txtConcepto.Text = "" Then
                MsgBox("Bebe poner el concepto", vbInformation, "Aviso")
                Exit Sub
            End If
        End If

        Dim fila As String = lbFila.Text
        Dim referencia As String = txtReferencia.Text
        Dim concepto As String = txtConcepto.Text
        Dim detalle As String = txtDetalle.Text
        If Not cajasNumericas(txtCantidad, txtPrecio, txtDto) Then Exit Sub
        Dim cantidad As Double
        If txtCantidad.Text <> "" Then
            ' Values are read with CDbl after the cajasNumericas check; empty boxes stay 0.
            cantidad = CDbl(txtCantidad.Text)
        End If
        Dim precio As Double
        If txtPrecio.Text <> "" Then
            precio = CDbl(txtPrecio.Text)
        End If
        Dim importe As Double
        ' The importe passed on is the displayed subtotal, not a fresh cantidad times precio.
        If txtSubTotal.Text <> "" Then
            importe = CDbl(txtSubTotal.Text)
        End If
        Dim dto As Double
        If txtDto.Text <> "" Then
            dto = CDbl(txtDto.Text)
        End If
        Dim total As Double
        If txtTotal.Text <> "" Then
            total = CDbl(txtTotal.Text)
        End If
        Dim iva As Double
        If txtIva.Text <> "" Then
            iva = CDbl(txtIva.Text)
        End If
        Dim ret As Double
        If txtRet.Text <> "" Then
            ret = CDbl(txtRet.Text)
        End If

        ' Stores the line's product with type "Servicio" and unit "Uds.", before the line is
        ' handed back to the parent form.
        modAlmacen.guardarProducto(referencia, concepto, detalle, formatoDecimalDb(CStr(precio)), CStr(iva), CStr(ret), CDate(lbFecha.Text), "Servicio", "Uds.")

        ' Services are packed as id#cantidad#precio, joined by '$'; then '@'; then materials as
        ' id#referencia#concepto#detalle#unidad#cantidad#precio, joined by '$'. Two services and
        ' one material give "5#2#30$7#1#15@9#R1#Tubo##ML#3#4".
        Dim partidaServicio As String = ""
        For i = 0 To lvListadoServicio.Items.Count - 1
            If i > 0 Then
                partidaServicio += "$"
            End If
            Dim idServicio As Integer
            ' The item text and subitems 2 and 3 are converted implicitly to Integer and Double,
            ' so non-numeric cells raise an exception here.
            idServicio = lvListadoServicio.Items(i).Text
            Dim cantidadServicio As Double
            cantidadServicio = lvListadoServicio.Items(i).SubItems(2).Text
            Dim precioServicio As Double
            precioServicio = lvListadoServicio.Items(i).SubItems(3).Text
            partidaServicio += idServicio & "#" & cantidadServicio & "#" & precioServicio
        Next
        ' The '@' is always appended, so empty lists still produce "@" and the two parts stay
        ' separable.
        partidaServicio += "@"
        For i = 0 To lvListadoMaterial.Items.Count - 1
            If i > 0 Then
                partidaServicio += "$"
            End If
            Dim idMaterial As Integer
            idMaterial = lvListadoMaterial.Items(i).Text
            Dim referenciaMaterial As String
            referenciaMaterial = lvListadoMaterial.Items(i).SubItems(1).Text
            Dim conceptoMaterial As String
            conceptoMaterial = lvListadoMaterial.Items(i).SubItems(2).Text
            Dim detalleMaterial As String
            detalleMaterial = lvListadoMaterial.Items(i).SubItems(3).Text
            Dim unidadMaterial As String
            unidadMaterial = lvListadoMaterial.Items(i).SubItems(4).Text
            Dim cantidadMaterial As Double
            cantidadMaterial = lvListadoMaterial.Items(i).SubItems(5).Text
            Dim precioMaterial As Double
            precioMaterial = lvListadoMaterial.Items(i).SubItems(6).Text
            partidaServicio += idMaterial & "#" & referenciaMaterial & "#" & conceptoMaterial & "#" & detalleMaterial & "#" & unidadMaterial & "#" & cantidadMaterial & "#" & precioMaterial
        Next
        frmEditarPresupuestoEx.mostarFila(fila, referencia, concepto, detalle, cantidad, precio, importe, dto, total, iva, ret, partidaServicio)
        ' An empty lbFila means a new line: the form is reset for the next entry, with IVA for
        ' type GENERAL and retention for an empty type. Otherwise an existing row was edited and
        ' the form is disposed.
        If fila = "" Then
            limpiar()
            cancelarMaterial()
            lvListadoMaterial.Items.Clear()
            lbSumaTotalMateriales.Text = ""
            lvListadoServicio.Items.Clear()
            lbSumaTotalServicio.Text = ""
            tcPartida.SelectedIndex = 0
            ' The date is built by joining the parent's txtFecha and lbejercicio texts, then
            ' converted with CDate.
            txtIva.Text = ivaValor("GENERAL", formatoFechaDb(CDate(CDate(frmEditarPresupuestoEx.txtFecha.Text + frmEditarPresupuestoEx.lbejercicio.Text).ToShortDateString())))
            txtRet.Text = retencionValor("", formatoFechaDb(CDate(CDate(frmEditarPresupuestoEx.txtFecha.Text + frmEditarPresupuestoEx.lbejercicio.Text).ToShortDateString())))
            txtReferencia.Focus()
        Else
            Me.Dispose()
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    Public Sub limpiar()
        lbFila.Text = ""
        txtReferencia.Text = ""
        txtConcepto.Text = ""
        txtHorasServicio.Text = ""
        txtPrecioServicio.Text = ""
        txtTotalServicio.Text = ""
        txtDetalle.Text = ""
        txtCantidad.Text = ""
        txtPrecio.Text = ""
        txtSubTotal.Text = ""
        txtDto.Text = ""
        txtTotal.Text = ""
        txtIva.Text = ""
        txtRet.Text = ""
        lbTipoRetencion.Text = ""
    End Sub

    ''' <summary>
    ''' Disposing on close means the next use of the form's default instance gets a new, empty form.
    ''' </summary>
    Private Sub frmEditarPartidasPresupuestoEx_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Same pause-then-lookup scheme as the service reference, using the material counter.
    ''' </summary>
    Private Sub txtReferenciaMaterial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferenciaMaterial.KeyPress
        If e.KeyChar = Chr(13) Then
            txtCantidadMaterial.Focus()
            e.Handled = True
        Else
            lbTiempoBusquedaMaterial.Text = 0
            tmBusqueda.Start()
        End If
    End Sub

    Private Sub lbTiempoBusquedaMaterial_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusquedaMaterial.TextChanged
        If lbTiempoBusquedaMaterial.Text = 3 Then
            tmBusqueda.Stop()
            materialReferencia(txtReferenciaMaterial.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as servicioReferencia but for the material panel. It also takes id and unidad,
    ''' and editarMaterial then lays out the measurement fields for that unit. Quantity defaults to
    ''' 1 only when empty. When nothing matches, every material field is cleared and the unit falls
    ''' back to "Uds.".
    ''' </summary>
    Private Sub materialReferencia(referencia As String)
        Dim tabla As DataTable
        tabla = consultar("SELECT * FROM alm_productos WHERE referencia='" & referencia.Replace("'", "''") & "'", bdEmpresaServer)

        If tabla.Rows.Count > 0 Then
            lbidMaterial.Text = tabla.Rows(0).Item("id")
            txtReferenciaMaterial.Text = tabla.Rows(0).Item("referencia")
            txtConceptoMaterial.Text = tabla.Rows(0).Item("concepto")
            lbUnidad.Text = tabla.Rows(0).Item("unidad")
            txtPrecioMaterial.Text = FormatNumber(PrecioVenta(tabla.Rows(0)))

            editarMaterial()

            If txtCantidadMaterial.Text = "" Then
                txtCantidadMaterial.Text = 1
            End If
            If txtReferenciaMaterial.Focused Then
                txtReferenciaMaterial.SelectionStart = txtReferenciaMaterial.Text.Length
            End If

        Else
            lbidMaterial.Text = ""
            txtConceptoMaterial.Text = ""
            txtCantidadMaterial.Text = ""
            txtMedida1Material.Text = ""
            txtMedida2Material.Text = ""
            txtMLinealesMaterial.Text = ""
            txtPrecioMaterial.Text = ""
            txtImporteMaterial.Text = ""
            lbFilaMaterial.Text = ""
            lbUnidad.Text = "Uds."
            editarMaterial()
        End If
    End Sub

    ''' <summary>
    ''' The list view is disabled while the panel is open, so a listed material can't be picked in
    ''' the middle of an edit; cancelarMaterial re-enables it.
    ''' </summary>
    Private Sub btnAñadirMaterial_Click(sender As Object, e As EventArgs) Handles btnAñadirMaterial.Click
        pnEditarMaterial.Top = 0
        pnEditarMaterial.Visible = True
        lvListadoMaterial.Enabled = False
        limpiarMaterial()
        editarMaterial()
    End Sub

    ''' <summary>
    ''' Resetting lbUnidad to "Uds." before editarMaterial brings the panel back to the plain
    ''' quantity layout.
    ''' </summary>
    Private Sub limpiarMaterial()
        lbidMaterial.Text = ""
        txtReferenciaMaterial.Text = ""
        txtConceptoMaterial.Text = ""
        txtCantidadMaterial.Text = ""
        txtMedida1Material.Text = ""
        txtMedida2Material.Text = ""
        txtMLinealesMaterial.Text = ""
        txtPrecioMaterial.Text = ""
        txtImporteMaterial.Text = ""
        lbFilaMaterial.Text = ""
        lbUnidad.Text = "Uds."
        editarMaterial()
    End Sub

    Private Sub btnCancelarMaterial_Click(sender As Object, e As EventArgs) Handles btnCancelarMaterial.Click
        cancelarMaterial()
    End Sub

    Public Sub cancelarMaterial()
        pnEditarMaterial.Visible = False
        limpiarMaterial()
        lvListadoMaterial.Enabled = True
    End Sub

    ''' <summary>
    ''' The unit chooses the layout: "Uds." hides both measurement panels, "ML" shows linear metres,
    ''' and "M²" shows the two measures, moving the quantity panel and search button and shrinking
    ''' the concept box to make room. Any other unit leaves the layout as it was.
    ''' </summary>
    Private Sub editarMaterial()
        Select Case lbUnidad.Text
            Case "Uds."
                pnCantidadMaterial.Left = 559
                pnMetrosCuadrados.Visible = False
                pnMetrosLineales.Visible = False
                btnBuscarMaterial.Left = 536
                txtConceptoMaterial.Width = 458
            Case "ML"
                pnCantidadMaterial.Left = 437
                pnMetrosCuadrados.Visible = False
                pnMetrosLineales.Visible = True
                btnBuscarMaterial.Left = 418
                txtConceptoMaterial.Width = 345
            Case "M²"
                pnCantidadMaterial.Left = 437
                pnMetrosCuadrados.Visible = True
                pnMetrosLineales.Visible = False
                btnBuscarMaterial.Left = 418
                txtConceptoMaterial.Width = 345
        End Select
    End Sub

    ''' <summary>
    ''' Same as buscaServicio except for the lbDestino tag, and the result is read back from the
    ''' material reference box.
    ''' </summary>
    Private Sub buscaMaterial()
        With frmListaProductos
            .lbDestino.Text = "editarPartidaMateriaPresupuestoEx"
            Dim tipos As String = ""

            If RWEMPRESA("almServicios") Then
                tipos += "tpServicios"
            End If

            If RWEMPRESA("almMateriales") Then
                If tipos <> "" Then
                    tipos += ","
                End If
                tipos += "tpMateriales"
            End If

            If RWEMPRESA("almMaquinaria") Then
                If tipos <> "" Then
                    tipos += ","
                End If
                tipos += "tpMaquinaria"
            End If
            .tabActivos(tipos)

            .cargarListado()
            .ShowDialog()
            materialReferencia(txtReferenciaMaterial.Text)
        End With
    End Sub

    Private Sub btnBuscarMaterial_Click(sender As Object, e As EventArgs) Handles btnBuscarMaterial.Click
        buscaMaterial()
        ' Focus moves to quantity after the dialog, ready to type the amount.
        txtCantidadMaterial.Focus()
    End Sub

    Private Sub txtReferenciaMaterial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaMaterial.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscaMaterial()
        End Select
    End Sub

    Private Sub txtCantidadMaterial_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadMaterial.TextChanged
        calcularMaterial()
    End Sub

    Private Sub txtMedida1Material_TextChanged(sender As Object, e As EventArgs) Handles txtMedida1Material.TextChanged
        calcularMaterial()
    End Sub

    Private Sub txtMedida2Material_TextChanged(sender As Object, e As EventArgs) Handles txtMedida2Material.TextChanged
        calcularMaterial()
    End Sub

    Private Sub txtPrecioMaterial_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioMaterial.TextChanged
        calcularMaterial()
    End Sub

    Private Sub txtMLinealesMaterial_TextChanged(sender As Object, e As EventArgs) Handles txtMLinealesMaterial.TextChanged
        calcularMaterial()
    End Sub

    ''' <summary>
    ''' The amount depends on lbUnidad. For "Uds." it is cantidad times precio (3 × 10 = 30). For
    ''' "ML" it is cantidad × ml × precio (2 × 1.5 × 10 = 30). For "M²" it is cantidad × medida_1 ×
    ''' medida_2 × precio (2 × 3 × 4 × 5 = 120). Any other unit leaves importe at 0.
    ''' </summary>
    Private Sub calcularMaterial()
        Dim cantidad As Double
        If txtCantidadMaterial.Text <> "" Then
            Double.TryParse(txtCantidadMaterial.Text, cantidad)
        Else
            cantidad = 0
        End If

        Dim ml As Double
        If txtMLinealesMaterial.Text <> "" Then
            Double.TryParse(txtMLinealesMaterial.Text, ml)
        Else
            ml = 0
        End If

        Dim medida_1 As Double
        If txtMedida1Material.Text <> "" Then
            Double.TryParse(txtMedida1Material.Text, medida_1)
        Else
            medida_1 = 0
        End If

        Dim medida_2 As Double
        If txtMedida2Material.Text <> "" Then
            Double.TryParse(txtMedida2Material.Text, medida_2)
        Else
            medida_2 = 0
        End If

        Dim precio As Double
        If txtPrecioMaterial.Text <> "" Then
            Double.TryParse(txtPrecioMaterial.Text, precio)
        Else
            precio = 0
        End If

        Dim importe As Double
        Select Case lbUnidad.Text
            Case "Uds."
                importe = cantidad * precio
            Case "ML"
                importe = cantidad * (ml * precio)
            Case "M²"
                importe = cantidad * (medida_1 * medida_2) * precio
        End Select
        ' Unlike calcularPartida, a zero amount is shown formatted rather than as an empty box.
        txtImporteMaterial.Text = FormatNumber(importe)
    End Sub

End Class
