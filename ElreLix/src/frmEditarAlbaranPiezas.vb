''' <summary>
''' Edits one delivery note for parts: its header (date, number, series, client, order number,
''' activity), its lines in lvListado, and per-VAT-rate totals in lvTotales. Lines are added or
''' changed through the pnEditarPartida panel. gravarPartida writes the panel into a list row, and
''' calcularTotal rebuilds lvTotales after every change to the list. cargarAlbaran fills the form
''' from ing_albaranesPiezas and its lines table. gravarAlbaran writes everything back and keeps the
''' served quantities in ing_partestrabajopiezas in step with the lines. lbidAlbaran, lbidcliente,
''' lbidpieza and lbFilaPartida are hidden labels that carry state between these methods, and an
''' empty lbidAlbaran means the note is not yet stored.
''' </summary>
Public Class frmEditarAlbaranPiezas
    ''' <summary>
    ''' F4 in either the CIF or the trade-name box opens the client picker, the same as the search
    ''' button does.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown, txtNombreComercial.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub
    ''' <summary>
    ''' The picker is the default instance of frmListadoClientes, and lbDestino tells it which form
    ''' it is filling. If a trade name is present once the modal dialog closes, focus moves on to
    ''' the order number.
    ''' </summary>
    Public Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editaralbaranPiezas"
            .ShowDialog()
            If txtNombreComercial.Text <> "" Then
                txtNumPedido.Select()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Both client boxes share this handler, so leaving either one normalises the CIF through
    ''' letraCif and then looks the client up again.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus, txtNombreComercial.LostFocus
        Me.txtCif.Text = letraCif(Me.txtCif.Text)
        cargarCliente()
    End Sub
    ''' <summary>
    ''' Looks the client up by CIF; an empty CIF does nothing. On a match it fills the hidden id and
    ''' the trade name. Otherwise it offers to open the client editor pre-filled with cash payment,
    ''' Spain and the typed CIF, and then calls itself to retry the lookup. If the client still does
    ''' not exist, the question is asked again until the user answers no.
    ''' </summary>
    Public Sub cargarCliente()
        Dim dt As DataTable
        Dim resp As Integer
        If txtCif.Text <> "" Then
            ' Single quotes in the CIF are doubled so the value stays inside its SQL string
            ' literal.
            dt = consultar("SELECT * FROM ing_clientes WHERE cif='" & Me.txtCif.Text.Replace("'", "''") & "'", bdEmpresaServer)
            If dt.Rows.Count <> 0 Then
                lbidcliente.Text = dt.Rows(0).Item("id")
                txtNombreComercial.Text = dt.Rows(0).Item("nombrecomercial")
                txtNumPedido.Select()
            Else
                resp = MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + vbYesNo, "Aviso")
                If resp = vbYes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtFormaPago.Text = "EFECTIVO"
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                        cargarCliente()
                    End With
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Proposes the next note number: the highest number in the same calendar year and series among
    ''' notes not in the bin, plus one. The year comes from the day/month box joined to the year
    ''' label, which holds "/yyyy". The text is set to 1 first. If the query fails, or MAX returns
    ''' NULL because no note matches yet, the Catch leaves that 1 in place.
    ''' </summary>
    Public Sub numeroAlbaran()
        txtNumero.Text = 1
        Try

            txtNumero.Text = consultar("SELECT MAX(numero)+1 maxNumero FROM ing_albaranesPiezas WHERE fecha BETWEEN '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-1' AND '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' AND serie='" & txtSerie.Text.Replace("'", "''") & "'  AND papelera=0", bdEmpresaServer).Rows(0).Item("maxNumero")

        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub
    ''' <summary>
    ''' A line can only be added once a client is loaded (lbidcliente not empty). The list is moved
    ''' down by 20 pixels and shrunk by 20, so its bottom edge stays where it was while the panel
    ''' shows above it. The list is disabled while the panel is open.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", MsgBoxStyle.Information, "Aviso")
            txtCif.Focus()
        Else
            Me.pnEditarPartida.Top = 0
            Me.pnEditarPartida.Visible = True
            limpiarPartida()
            Me.lvListado.Top = 61
            Me.lvListado.Height = 209
            Me.lvListado.Enabled = False
            txtConcepto.Select()
            ' The VAT combo is reloaded for the note's date before the default rate is set, so the
            ' default can be chosen from the current list. When the main form's VAT type is
            ' EXENTO, no default is set.
            cargarIvasRetenciones()
            If frmPrincipal.lbTipoIva.Text <> "EXENTO" Then
                txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the VAT combo with the rates that apply on the note's date. It runs again whenever the
    ''' date box loses focus.
    ''' </summary>
    Public Sub cargarIvasRetenciones()
        CargarComboIvas(txtIva, CDate(txtFecha.Text & lbejercicio.Text), "")
    End Sub
    ''' <summary>
    ''' Restores the list's original position and size, re-enables it and discards the panel's
    ''' contents.
    ''' </summary>
    Private Sub btnCancelarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelarPartida.Click
        Me.lvListado.Top = 41
        Me.lvListado.Height = 229
        Me.lvListado.Enabled = True
        pnEditarPartida.Visible = False
        limpiarPartida()
    End Sub
    Private Sub btnModificarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    ''' <summary>
    ''' Copies the selected row into the panel for editing. The list column layout is: item text =
    ''' product id, 1 concept, 2 quantity, 3 price, 4 subtotal, 5 discount, 6 total, 7 VAT rate, 8
    ''' work-order line id, 9 confirmed flag. lbFilaPartida records the row index, so gravarPartida
    ''' overwrites this row instead of appending a new one.
    ''' </summary>
    Private Sub modificarPartida()
        Dim st As String
        Dim fila As Integer
        If lvListado.SelectedItems.Count <> 0 Then
            fila = lvListado.SelectedIndices(0)
            lbidpieza.Text = lvListado.Items(fila).Text
            txtConcepto.Text = lvListado.Items(fila).SubItems(1).Text
            txtCantidad.Text = lvListado.Items(fila).SubItems(2).Text
            st = lvListado.Items(fila).SubItems(3).Text
            ' An empty price marks the price box yellow, the same colour cargarAlbaran gives rows
            ' without a price.
            If st <> "" Then
                txtPrecio.Text = st
                txtPrecio.BackColor = SystemColors.Window
            Else
                txtPrecio.Text = ""
                txtPrecio.BackColor = Color.Yellow
            End If
            txtSubTotal.Text = lvListado.Items(fila).SubItems(4).Text
            txtDto.Text = lvListado.Items(fila).SubItems(5).Text
            txtTotal.Text = lvListado.Items(fila).SubItems(6).Text
            txtIva.Text = lvListado.Items(fila).SubItems(7).Text
            ' Column 9 holds "True" or "False", and VB converts that text to a Boolean for the
            ' test.
            If lvListado.Items(fila).SubItems(9).Text Then
                txtConcepto.BackColor = SystemColors.Window
            End If
            Me.lbFilaPartida.Text = fila
            Me.pnEditarPartida.Top = 0
            Me.pnEditarPartida.Visible = True
            Me.lvListado.Top = 61
            Me.lvListado.Height = 209
            Me.lvListado.Enabled = False
            txtCantidad.Focus()
        End If
    End Sub
    Private Sub btnAceptarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub
    ''' <summary>
    ''' Validates the panel and writes it into lvListado. Concept and quantity are required, and the
    ''' other numbers stay empty strings when blank. When lbFilaPartida is empty, a new row is
    ''' appended with the full column layout and work-order line id 0. Otherwise the row at that
    ''' index is overwritten and the panel closes. In both cases totals are recalculated and the
    ''' panel is cleared.
    ''' </summary>
    Public Sub gravarPartida()
        Dim concepto, cantidad, precio, subtotal, dto, total, iva As String
        Dim colorFila As Color, faltan As Boolean = False
        If txtConcepto.Text = "" Then
            MsgBox("Debe poner el concepto", MsgBoxStyle.Information, "Aviso")
            txtConcepto.Select()
            Exit Sub
        ElseIf txtCantidad.Text = "" Then
            MsgBox("Debe poner la cantidad", MsgBoxStyle.Information, "Abiso")
            txtCantidad.Select()
            Exit Sub
        End If
        ' Focus goes back to the concept box, so the next line can be typed straight away after
        ' pressing Enter.
        txtConcepto.Select()
        Dim fila As Integer
        concepto = txtConcepto.Text
        ' FormatNumber turns the typed text into the display format used by every other numeric
        ' column, which calcularTotal and gravarAlbaran later read back as numbers.
        cantidad = FormatNumber(txtCantidad.Text)
        precio = ""
        If txtPrecio.Text <> "" Then
            precio = FormatNumber(txtPrecio.Text)
        End If
        subtotal = ""
        If txtSubTotal.Text <> "" Then
            subtotal = FormatNumber(txtSubTotal.Text)
        End If
        dto = txtDto.Text
        total = ""
        If txtTotal.Text <> "" Then
            total = FormatNumber(txtTotal.Text)
        End If
        iva = ""
        If txtIva.Text <> "" Then
            iva = FormatNumber(txtIva.Text)
        End If

        faltan = False
        colorFila = SystemColors.Window
        If lbidAlbaran.Text <> "" Or lbFilaPartida.Text <> "" Then
            faltan = True
        End If
        'Precio 0
        If faltan = False Or precio = "" Then
            colorFila = Color.Yellow
        End If
        If lbFilaPartida.Text = "" Then
            fila = lvListado.Items.Count
            With lvListado
                .Items.Add(lbidpieza.Text)
                .Items(fila).SubItems.Add(concepto)
                .Items(fila).SubItems.Add(cantidad)
                .Items(fila).SubItems.Add(precio)
                .Items(fila).SubItems.Add(subtotal)
                .Items(fila).SubItems.Add(dto)
                .Items(fila).SubItems.Add(total)
                .Items(fila).SubItems.Add(iva)
                ' A new line is not linked to a work-order line, so 0 is stored as its id.
                ' gravarAlbaran saves this value and uses it as the target id when it adds served
                ' quantities.
                .Items(fila).SubItems.Add(0) 'id partida parte
                .Items(fila).SubItems.Add(faltan)
                .Items(fila).BackColor = colorFila
            End With
            txtConcepto.Text = ""
        Else
            ' The panel was opened from an existing row, so that row's index is read back from the
            ' label.
            fila = lbFilaPartida.Text
            With lvListado
                .Items(fila).SubItems(1).Text = concepto
                .Items(fila).SubItems(2).Text = cantidad
                .Items(fila).SubItems(3).Text = precio
                .Items(fila).SubItems(4).Text = subtotal
                .Items(fila).SubItems(5).Text = dto
                .Items(fila).SubItems(6).Text = total
                .Items(fila).SubItems(7).Text = iva
                .Items(fila).SubItems(9).Text = faltan
                .Items(fila).BackColor = colorFila
            End With
            limpiarPartida()
            Me.lvListado.Top = 41
            Me.lvListado.Height = 229
            Me.lvListado.Enabled = True
            pnEditarPartida.Visible = False
        End If
        calcularTotal()
        limpiarPartida()
    End Sub
    ''' <summary>
    ''' Loads the note whose id is in lbidAlbaran, joining the client table so the CIF can drive
    ''' cargarCliente. Its lines are loaded ordered by orden, then id, so the saved order of the
    ''' rows is restored. The list is cleared first, which keeps row index i in step with data row
    ''' i.
    ''' </summary>
    Friend Sub cargarAlbaran()
        Dim dr As DataRow = consultar("SELECT ing_albaranesPiezas.*, ing_clientes.cif FROM ing_albaranesPiezas JOIN ing_clientes ON ing_albaranesPiezas.idcliente=ing_clientes.id WHERE ing_albaranesPiezas.Id=" & lbidAlbaran.Text, bdEmpresaServer).Rows(0)
        Dim dtPartidas As DataTable
        ' The status sets the invoiced checkbox: FACTURADO ticks it, and the two pending statuses
        ' untick it with the caption "Prep. facturar". Any other status hides the checkbox.
        Select Case dr.Item("estado")
            Case "FACTURADO"
                chFacturado.Checked = True
                chFacturado.Text = "Facturado"
            Case "PTE DE FACTURAR", "PREPARADO FACTURAR"
                chFacturado.Checked = False
                chFacturado.Text = "Prep. facturar"
            Case Else
                chFacturado.Visible = False
        End Select
        ' The date is split into a day/month box and a "/yyyy" label. Every later date is rebuilt
        ' by joining the two.
        txtFecha.Text = Format(CDate(dr.Item("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(dr.Item("fecha")), "yyyy")
        txtNumero.Text = dr.Item("numero")
        If Not IsDBNull(dr.Item("serie")) Then
            txtSerie.Text = dr.Item("serie")
        End If
        txtCif.Text = dr.Item("cif")
        ' cargarCliente refills the hidden client id and the trade name from the CIF just set.
        cargarCliente()
        If Not IsDBNull(dr.Item("numPedido")) Then
            txtNumPedido.Text = dr.Item("numPedido")
        End If
        dtPartidas = consultar("SELECT ing_albaranespartidasPiezas.*, alm_productos.concepto, alm_productos.conceptoConfirmado FROM ing_albaranespartidasPiezas JOIN alm_productos ON ing_albaranespartidasPiezas.idproducto=alm_productos.id WHERE idalbaran=" & lbidAlbaran.Text & " ORDER BY orden, id", bdEmpresaServer)
        Dim pre As String, confirmado As Boolean
        lvListado.Items.Clear()
        For i = 0 To dtPartidas.Rows.Count - 1
            pre = FormatNumber(dtPartidas.Rows(i).Item("precio"))
            confirmado = dtPartidas.Rows(i).Item("conceptoConfirmado")
            With lvListado
                .Items.Add(dtPartidas.Rows(i).Item("idproducto"))
                .Items(i).SubItems.Add(dtPartidas.Rows(i).Item("concepto"))
                .Items(i).SubItems.Add(FormatNumber(dtPartidas.Rows(i).Item("cantidad")))
                ' Lines priced at zero show blank price, subtotal and total cells, so they look
                ' the same as lines typed without a price. The discount is blank whenever it is
                ' zero.
                If pre <> 0 Then
                    .Items(i).SubItems.Add(pre)
                    .Items(i).SubItems.Add(FormatNumber(dtPartidas.Rows(i).Item("subtotal")))
                    If dtPartidas.Rows(i).Item("dto") <> 0 Then
                        .Items(i).SubItems.Add(dtPartidas.Rows(i).Item("dto"))
                    Else
                        .Items(i).SubItems.Add("")
                    End If
                    .Items(i).SubItems.Add(FormatNumber(dtPartidas.Rows(i).Item("total")))
                Else
                    .Items(i).SubItems.Add("")
                    .Items(i).SubItems.Add("")
                    If dtPartidas.Rows(i).Item("dto") <> 0 Then
                        .Items(i).SubItems.Add(dtPartidas.Rows(i).Item("dto"))
                    Else
                        .Items(i).SubItems.Add("")
                    End If
                    .Items(i).SubItems.Add("")
                End If
                .Items(i).SubItems.Add(FormatNumber(dtPartidas.Rows(i).Item("iva")))
                .Items(i).SubItems.Add(dtPartidas.Rows(i).Item("idPartidaParte"))
                .Items(i).SubItems.Add(confirmado)
                ' A row is yellow when its product concept is not confirmed or its price is zero.
                ' gravarAlbaran later uses this colour to hold the note back as pending.
                If confirmado = False Or pre = 0 Then
                    .Items(i).BackColor = Color.Yellow
                End If
            End With
        Next
        calcularTotal()
    End Sub
    ''' <summary>
    ''' Rebuilds lvTotales with one row per VAT rate. Its columns are: 1 base, 2 rate, 3 VAT amount,
    ''' 4 base plus VAT. Each line's total (column 6) is added to the row whose rate matches its
    ''' rate, or starts a new row. Example: lines of 100 and 50 at 21 and 200 at 10 give rows
    ''' 150/21/31.5/181.5 and 200/10/20/220, and the note total is 401.5.
    ''' </summary>
    Private Sub calcularTotal()
        'SUMAR partidas por tipo de iva
        Dim baseFila, base, cuotaiva, tipoAIvas As Double
        Dim existeBase As Boolean
        Dim fila As Integer
        lvTotales.Items.Clear()
        For i = 0 To lvListado.Items.Count - 1
            If lvListado.Items(i).SubItems(6).Text <> "" Then
                baseFila = lvListado.Items(i).SubItems(6).Text
            Else
                baseFila = 0
            End If
            If lvListado.Items(i).SubItems(7).Text <> "" Then
                tipoAIvas = lvListado.Items(i).SubItems(7).Text
            Else
                tipoAIvas = 0
            End If
            existeBase = False
            For fila = 0 To lvTotales.Items.Count - 1
                ' Blank cells in the totals list count as zero, because zero amounts are shown as
                ' empty text.
                If lvTotales.Items(fila).SubItems(1).Text <> "" Then
                    base = lvTotales.Items(fila).SubItems(1).Text
                Else
                    base = 0
                End If
                If lvTotales.Items(fila).SubItems(2).Text <> "" Then
                    cuotaiva = lvTotales.Items(fila).SubItems(2).Text
                Else
                    cuotaiva = 0
                End If
                ' The value compared here is the group's rate from column 2, not a VAT amount. So
                ' a line joins the group whose rate equals its own.
                If tipoAIvas = cuotaiva Then
                    base = base + baseFila
                    ' The group's VAT is recalculated from its running base instead of being
                    ' summed line by line.
                    Dim iva As Double = (base * cuotaiva) / 100
                    If base <> 0 Then
                        lvTotales.Items(fila).SubItems(1).Text = FormatNumber(base)
                    Else
                        lvTotales.Items(fila).SubItems(1).Text = ""
                    End If
                    If iva <> 0 Then
                        lvTotales.Items(fila).SubItems(3).Text = FormatNumber(iva)
                    Else
                        lvTotales.Items(fila).SubItems(3).Text = ""
                    End If
                    lvTotales.Items(fila).SubItems(4).Text = FormatNumber(base + iva)
                    existeBase = True
                    Exit For
                End If
            Next
            If existeBase = False Then
                Dim iva As Double = (baseFila * tipoAIvas) / 100
                Dim n = lvTotales.Items.Count
                lvTotales.Items.Add("")
                If baseFila <> 0 Then
                    lvTotales.Items(n).SubItems.Add(FormatNumber(baseFila))
                Else
                    lvTotales.Items(n).SubItems.Add("")
                End If
                If tipoAIvas <> 0 Then
                    lvTotales.Items(n).SubItems.Add(FormatNumber(tipoAIvas))
                Else
                    lvTotales.Items(n).SubItems.Add("")
                End If
                If iva <> 0 Then
                    lvTotales.Items(n).SubItems.Add(FormatNumber(iva))
                Else
                    lvTotales.Items(n).SubItems.Add("")
                End If
                lvTotales.Items(n).SubItems.Add(FormatNumber(baseFila + iva))
            End If
        Next
        Dim total As Double
        For i As Integer = 0 To lvTotales.Items.Count - 1
            ' Column 4 is always filled, even for zero, so every row can be added up here.
            total = total + lvTotales.Items(i).SubItems(4).Text
        Next
        txtTotalAlbaran.Text = FormatNumber(total)
    End Sub
    ''' <summary>
    ''' Binds the activity combo to the list from the shared module and selects the given activity
    ''' id.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)
        Dim dt As DataTable
        dt = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub
    ''' <summary>
    ''' Resets the panel and the row index, so the next gravarPartida appends a new row. The VAT
    ''' combo is not cleared, so the last rate chosen carries over to the next line.
    ''' </summary>
    Sub limpiarPartida()
        Me.lbFilaPartida.Text = ""
        Me.lbidpieza.Text = ""
        Me.txtConcepto.Text = ""
        Me.txtCantidad.Text = ""
        Me.txtPrecio.Text = ""
        Me.txtSubTotal.Text = ""
        Me.txtDto.Text = ""
        Me.txtTotal.Text = ""
        lbTipoRetencionPartida.Text = ""
        Me.txtPrecio.BackColor = SystemColors.Window
    End Sub
    ''' <summary>
    ''' Keeps the VAT type label in step with the chosen rate, using the note's date.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIva.SelectedIndexChanged
        Me.lbtipoIvaPartida.Text = ivaTipo(Me.txtIva.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
    End Sub
    ''' <summary>
    ''' Enter saves the line. A typed dot is swallowed and replaced by a comma sent as a keystroke,
    ''' so the decimal separator is always a comma. Any other key outside digits, dot, comma, minus
    ''' and backspace is turned into a null character, which cancels it.
    ''' </summary>
    Private Sub txtCantidadPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidad.KeyPress, txtIva.KeyPress
        Select Case e.KeyChar
            Case Chr(13)
                gravarPartida()
                e.Handled = True
        End Select
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub txtCantidadPartida_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged
        calcularPartida()
    End Sub
    ''' <summary>
    ''' Recomputes subtotal = quantity × price and total = subtotal less the discount percentage.
    ''' For example, 2 × 10 with a 5 discount gives 20 and 19. If any box does not parse, the method
    ''' leaves without touching the results. A zero result is shown as an empty box.
    ''' </summary>
    Public Sub calcularPartida()
        Dim cant, precio, st, total, dto As Double
        Try
            If txtCantidad.Text <> "" Then
                cant = txtCantidad.Text
            End If
            If txtPrecio.Text <> "" Then
                precio = txtPrecio.Text
            End If
            If txtDto.Text <> "" Then
                dto = txtDto.Text
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        st = cant * precio
        total = st - (st * dto / 100)
        If st <> 0 Then
            Me.txtSubTotal.Text = FormatNumber(st)
        Else
            Me.txtSubTotal.Text = ""
        End If
        If total <> 0 Then
            Me.txtTotal.Text = FormatNumber(total)
        Else
            Me.txtTotal.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Enter saves the line, and a dot becomes a comma as in the quantity box. A plus sign replaces
    ''' the price with what cambiarPrecioSinIva returns for the current price and the selected VAT
    ''' rate. Blank boxes count as 0.
    ''' </summary>
    Private Sub txtPrecioPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecio.KeyPress
        Select Case e.KeyChar
            Case Chr(13)
                gravarPartida()
                e.Handled = True
            Case "+"
                e.Handled = True
                Dim precio As Double = 0
                If txtPrecio.Text <> "" Then
                    precio = txtPrecio.Text
                End If
                Dim iva As Double = 0
                If txtIva.Text <> "" Then
                    iva = txtIva.Text
                End If
                txtPrecio.Text = FormatNumber(cambiarPrecioSinIva(precio, iva, 0))
            Case "."
                e.Handled = True
                SendKeys.Send(",")
        End Select
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    Private Sub txtPrecioPartida_TextChanged(sender As Object, e As EventArgs) Handles txtPrecio.TextChanged
        calcularPartida()
    End Sub
    Private Sub txtDtoPartida_TextChanged(sender As Object, e As EventArgs) Handles txtDto.TextChanged
        calcularPartida()
    End Sub
    ''' <summary>
    ''' Saves the note. The header is inserted or updated, and the new id is read back as the
    ''' highest id created by the current user. Then the old lines' quantities are subtracted from
    ''' their work-order lines, the old lines are deleted, and every row is re-inserted with its
    ''' list position as orden and its quantity added back. The status is written last.
    ''' </summary>
    Public Sub gravarAlbaran()
        Dim estado As String

        ' The status starts as ready to invoice, or invoiced when the box is ticked. It is
        ' downgraded below if any row needs attention.
        estado = "PREPARADO FACTURAR"
        If chFacturado.Checked = True Then
            estado = "FACTURADO"
        End If
        Dim base, cuotaiva As Double
        Dim fila As Integer
        '######GRAVAR TOTALES
        base = 0
        cuotaiva = 0
        ' The header's base and VAT are the sums of the per-rate rows that calcularTotal built, so
        ' totals are taken to be current.
        For fila = 0 To lvTotales.Items.Count - 1
            If lvTotales.Items(fila).SubItems(1).Text <> "" Then
                base = base + lvTotales.Items(fila).SubItems(1).Text
            End If
            If lvTotales.Items(fila).SubItems(3).Text <> "" Then
                cuotaiva = cuotaiva + lvTotales.Items(fila).SubItems(3).Text
            End If
        Next

        If lbidAlbaran.Text = "" Then
            execSql("INSERT INTO ing_albaranesPiezas (fecha, numero, serie, idcliente, numPedido, base, iva, total, idactividad, idusuario, sincronizado) VALUES ('" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', '" & txtNumero.Text.Replace("'", "''") & "', '" & txtSerie.Text.Replace("'", "''") & "', '" & lbidcliente.Text & "', '" & txtNumPedido.Text.Replace("'", "''") & "', '" & formatoDecimalDb(base) & "', '" & formatoDecimalDb(cuotaiva) & "', '" & formatoDecimalDb(txtTotalAlbaran.Text) & "', " & txtActividad.SelectedValue & ", " & RWUSUARIOACTIVO.Item("id") & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
            lbidAlbaran.Text = consultar("SELECT Max(Id) AS MaxDeId FROM ing_albaranesPiezas WHERE idusuario=" & RWUSUARIOACTIVO.Item("id") & "", bdEmpresaServer).Rows(0).Item("MaxDeId")
        Else
            execSql("UPDATE ing_albaranesPiezas SET fecha='" & formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)) & "', numero= '" & txtNumero.Text.Replace("'", "''") & "', serie='" & txtSerie.Text.Replace("'", "''") & "', idcliente='" & lbidcliente.Text & "', numPedido='" & txtNumPedido.Text.Replace("'", "''") & "',  base='" & formatoDecimalDb(base) & "', iva='" & formatoDecimalDb(cuotaiva) & "', total='" & formatoDecimalDb(txtTotalAlbaran.Text) & "', idactividad=" & txtActividad.SelectedValue & ",  idusuario=" & RWUSUARIOACTIVO.Item("id") & ",  sincronizado='" & formatoFechaHoraDb(Date.Now) & "'  WHERE id=" & Me.lbidAlbaran.Text & "", bdEmpresaServer)
        End If

        ' This has to run before the DELETE below, because its subquery reads the old lines to
        ' know how much each work-order line got from this note.
        execSql("UPDATE ing_partestrabajopiezas SET servidos=servidos-(SELECT SUM(cantidad) FROM ing_albaranespartidasPiezas WHERE idalbaran=" & lbidAlbaran.Text & " AND idPartidaParte=ing_partestrabajopiezas.id) WHERE id IN (SELECT idPartidaParte FROM ing_albaranespartidasPiezas WHERE idalbaran=" & lbidAlbaran.Text & ")", bdEmpresaServer)
        execSql("DELETE FROM ing_albaranespartidasPiezas WHERE idalbaran=" & lbidAlbaran.Text, bdEmpresaServer)

        '######INSERTAR PARTIDAS
        Dim idpieza As Integer
        Dim concepto, cantidad, precio, subtotal, dto As String
        Dim idAlbaranParte As Integer
        Dim lFacturar As Boolean
        For i = 0 To lvListado.Items.Count - 1
            idpieza = 0
            If lvListado.Items(i).Text <> "" Then
                idpieza = lvListado.Items(i).Text
            End If
            concepto = lvListado.Items(i).SubItems(1).Text
            cantidad = formatoDecimalDb(lvListado.Items(i).SubItems(2).Text)
            precio = formatoDecimalDb(lvListado.Items(i).SubItems(3).Text)
            subtotal = formatoDecimalDb(lvListado.Items(i).SubItems(4).Text)
            dto = formatoDecimalDb(lvListado.Items(i).SubItems(5).Text)
            Dim baseImponible As Double = 0
            If lvListado.Items(i).SubItems(6).Text <> "" Then
                baseImponible = lvListado.Items(i).SubItems(6).Text
            End If
            Dim ivaParte As Double = 0
            If lvListado.Items(i).SubItems(7).Text <> "" Then
                ivaParte = lvListado.Items(i).SubItems(7).Text
            End If
            Dim cuota As String = formatoDecimalDb(baseImponible * ivaParte / 100)
            ' Column 8 is the work-order line id, 0 for lines added by hand. Column 9 is the
            ' confirmed flag that is passed to guardarPieza.
            idAlbaranParte = lvListado.Items(i).SubItems(8).Text
            lFacturar = lvListado.Items(i).SubItems(9).Text

            If chFacturado.Checked = False Then
                ' Any yellow row, whether unpriced or unconfirmed, marks the whole note pending,
                ' unless it is ticked as invoiced.
                If lvListado.Items(i).BackColor = Color.Yellow Then
                    estado = "PTE DE FACTURAR"
                End If
            End If
            ' guardarPieza returns the product id to store with the line, which replaces the id
            ' shown in the row.
            idpieza = guardarPieza(idpieza, concepto, precio, ivaParte, lFacturar, "albaran")
            execSql("INSERT INTO ing_albaranespartidasPiezas (orden, idalbaran, idproducto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, idPartidaParte) VALUES (" & i & ", " & lbidAlbaran.Text & ", " & idpieza & ", '" & cantidad & "', '" & precio & "', '" & subtotal & "', '" & dto & "', '" & formatoDecimalDb(baseImponible) & "', '" & formatoDecimalDb(ivaParte) & "', '" & cuota & "',  " & idAlbaranParte & ")", bdEmpresaServer)
            execSql("UPDATE ing_partestrabajopiezas SET servidos=servidos+'" & cantidad & "' WHERE id=" & idAlbaranParte & "", bdEmpresaServer)
        Next

        execSql("UPDATE ing_albaranesPiezas SET estado='" & estado & "'  WHERE id=" & lbidAlbaran.Text & "", bdEmpresaServer)

    End Sub
    ''' <summary>
    ''' On close the note is saved automatically, unless it is locked or has no lines.
    ''' </summary>
    Private Sub frmEditarAlbaran_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If chBloqueo.Checked = False Then
            If lvListado.Items.Count > 0 Then
                gravarAlbaran()
            End If
        End If
        Me.Dispose()
    End Sub
    Private Sub lvListado_Click(sender As System.Object, e As System.EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count > 0 Then lbFilaPartida.Text = lvListado.SelectedItems(0).Text
    End Sub
    Private Sub btnEliminarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarPartida.Click
        eliminarPartida()
    End Sub
    Private Sub eliminarPartida()
        Dim fila As Integer
        Dim resp As Integer
        If Me.lvListado.SelectedIndices.Count <> 0 Then
            resp = MsgBox("¿Esta seguro que quiere borrar la partida seleccionada?", MsgBoxStyle.Information + vbYesNo, "Aviso")
            If resp = vbYes Then
                fila = lvListado.SelectedIndices(0)
                lvListado.Items.RemoveAt(fila)
                lvListado.Refresh()
                calcularTotal()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Locking disables the header groups and every edit button. Unlocking re-enables them and
    ''' hides the checkbox, so a form cannot be locked again once it is unlocked.
    ''' </summary>
    Private Sub chBloqueoAlbaran_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chBloqueo.CheckedChanged

        Select Case chBloqueo.Checked
            Case True
                gb1.Enabled = False
                gb2.Enabled = False
                Me.btnAñadirPartida.Enabled = False
                Me.btnModificarPartida.Enabled = False
                Me.btnEliminarPartida.Enabled = False
                Me.btnImportarPartidas.Enabled = False
                btnEliminar.Enabled = False
                Me.lvListado.FullRowSelect = False
            Case False
                gb1.Enabled = True
                gb2.Enabled = True
                Me.btnAñadirPartida.Enabled = True
                Me.btnModificarPartida.Enabled = True
                Me.btnEliminarPartida.Enabled = True
                Me.btnImportarPartidas.Enabled = True
                btnEliminar.Enabled = True
                Me.lvListado.FullRowSelect = True
                chBloqueo.Visible = False
        End Select
    End Sub
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarPartida()
    End Sub
    Private Sub txtTotalPartida_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotal.KeyPress
        Select Case e.KeyChar
            Case Chr(13)
                gravarPartida()
                e.Handled = True
        End Select
    End Sub
    Private Sub txtSubTotalPartida_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSubTotal.KeyPress

        Select Case e.KeyChar
            Case Chr(13)
                gravarPartida()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Accepts a date typed without a separator: four characters ddmm become dd/mm and are checked
    ''' together with the year label. If that is still not valid, the box is emptied. VAT rates are
    ''' reloaded for any date that is left in the box.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        If txtFecha.Text <> "" Then 'si no esta vacio comprovando que sea una fecha correcta
            If IsDate(txtFecha.Text & lbejercicio.Text) = False Then 'comprovando que esta el caracter separador
                txtFecha.Text = Mid(txtFecha.Text, 1, 2) & "/" & Mid(txtFecha.Text, 3, 2)
                If IsDate(txtFecha.Text & lbejercicio.Text) = False Then 'si no es fecha
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtFecha.Text = ""
                End If
            End If
            cargarIvasRetenciones()
        End If
    End Sub
    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click
    End Sub
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

    End Sub
    Private Sub txtReferenciaPartida_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F4
        End Select
    End Sub
    Private Sub btnBuscarPartida_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarPieza.Click
        buscarPieza()
    End Sub
    ''' <summary>
    ''' Opens the parts list for this form as a modal dialog, then loads whatever piece id has been
    ''' left in lbidpieza.
    ''' </summary>
    Private Sub buscarPieza()
        With frmListadoPiezas
            .cargarListado()
            .lbDestino.Text = "editarAlbaranPieza"
            .ShowDialog()
        End With
        cargarPieza()
    End Sub
    ''' <summary>
    ''' With a piece id, the panel gets that product's concept and the quantity box is selected for
    ''' typing. Without one, the panel is cleared.
    ''' </summary>
    Private Sub cargarPieza()
        If lbidpieza.Text <> "" Then
            Dim dr As DataRow = consultar("SELECT * FROM alm_productos WHERE id=" & lbidpieza.Text & "", bdEmpresaServer).Rows(0)
            txtConcepto.Text = dr.Item("concepto")
            txtCantidad.Select()
            txtCantidad.SelectAll()
        Else
            limpiarPartida()
        End If
    End Sub
    ''' <summary>
    ''' A click writes the new status to the database straight away, with a fresh sync timestamp,
    ''' without waiting for gravarAlbaran.
    ''' </summary>
    Private Sub chFacturado_Click(sender As System.Object, e As System.EventArgs) Handles chFacturado.Click
        Dim estado As String = ""
        If chFacturado.Checked = True Then
            chFacturado.Text = "Facturado"
            chFacturado.ForeColor = Color.PaleGreen
            estado = "FACTURADO"
        End If
        If chFacturado.Checked = False Then
            chFacturado.Text = "Prep. facturar"
            chFacturado.ForeColor = Color.Pink
            estado = "PREPARADO FACTURAR"
        End If
        execSql("UPDATE ing_albaranesPiezas SET estado='" & estado & "', sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbidAlbaran.Text & "", bdEmpresaServer)
    End Sub
    ''' <summary>
    ''' After confirmation the header row is deleted and the form is disposed, which skips the save
    ''' on close.
    ''' </summary>
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Dim fechaFactura As String
        Dim respuesta As DialogResult
        respuesta = MsgBox("¿Seguro que deseas eliminar el albaran seleccionado?", vbQuestion + vbYesNo, "Pregunta")
        If respuesta = DialogResult.Yes Then
            fechaFactura = consultar("SELECT  fecha FROM ing_albaranesPiezas WHERE id=" & lbidAlbaran.Text & "", bdEmpresaServer).Rows(0).Item(0)
            execSql("DELETE FROM ing_albaranesPiezas WHERE id=" & lbidAlbaran.Text & "", bdEmpresaServer)
            Me.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Importing needs a client, like adding a line by hand. Totals are rebuilt after the dialog so
    ''' they match whatever rows the list now holds.
    ''' </summary>
    Private Sub btnImportarPresupuesto_Click(sender As Object, e As EventArgs) Handles btnImportarPartidas.Click
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", MsgBoxStyle.Information, "Aviso")
            txtCif.Focus()
        Else
            With frmImportarPiezasAlbaran
                .cargarDatos()
                .ShowDialog()
            End With
            calcularTotal()
        End If

    End Sub
    ''' <summary>
    ''' Ctrl+Up and Ctrl+Down move the selected row one place. This only works when there are at
    ''' least two rows, and it matters because gravarAlbaran saves each row's position as its order.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown

        If lvListado.Items.Count > 1 Then
            Select Case e.KeyData
                Case Keys.Control Or Keys.Up
                    MoverSeleccion(Function(index As Integer) index = 0, Function(index As Integer) index - 1)
                Case Keys.Control Or Keys.Down
                    MoverSeleccion(Function(index As Integer) index = lvListado.Items.Count - 1,
                            Function(index As Integer) index + 1)
            End Select

        End If

    End Sub
    ''' <summary>
    ''' validacion reports when the row is already at the edge, so Ctrl+Up on the first row does
    ''' nothing. operacion gives the target index. The same item object is removed and inserted
    ''' again, so its subitems and colour travel with it.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))
        Dim selItem As ListViewItem = lvListado.SelectedItems(0)
        If Not validacion.Invoke(selItem.Index) Then
            Dim newIndex As Integer = operacion.Invoke(selItem.Index)
            lvListado.Items.RemoveAt(selItem.Index)
            lvListado.Items.Insert(newIndex, selItem)
            lvListado.Focus()
            lvListado.Items.Item(newIndex).Selected = True
        End If
    End Sub
    Private Sub txtConcepto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConcepto.KeyPress
        Select Case e.KeyChar
            Case Chr(13)
                gravarPartida()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' An empty order number is pre-filled with "PRF-", the year digits and a slash, with the caret
    ''' at the end so only the sequence needs typing.
    ''' </summary>
    Private Sub txtNumPedido_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtNumPedido.GotFocus
        If txtNumPedido.Text = "" Then
            txtNumPedido.Text = "PRF-" & lbejercicio.Text.Replace("/", "") & "/"
            txtNumPedido.SelectionStart = txtNumPedido.Text.Length
        End If
    End Sub

    Private Sub chFacturado_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chFacturado.CheckedChanged

    End Sub

    Private Sub frmEditarAlbaranPiezas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
    End Sub
End Class
