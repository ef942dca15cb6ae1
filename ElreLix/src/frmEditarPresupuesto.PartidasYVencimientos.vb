' Manages the budget edit form's client selection, budget numbering, activity and tax combos,
' payment schedule and line items (partidas). Hidden labels carry shared state: lbid holds the
' budget id, lbidpartida holds the selected partida (empty means a new one), and lbIdClienteLocal
' holds the chosen client. Every date is built from the txtFecha text followed by the lbejercicio
' text. Editing runs in a fixed order: modificarPartida fills the edit panel and makes room for
' it, then btnAceptarPartida calls gravarPartida, which saves the budget, inserts or updates the
' partida, reloads and clears the list, and saves the budget again.
Partial Public Class frmEditarPresupuesto
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Chooses between two client list dialogs using lbDestino, and sets each dialog's lbDestino to
    ''' "editarpresupuesto" before showing it modally.
    ''' </summary>
    Sub buscarListaClientes()
        If lbDestino.Text = "mecanica" Then
            With frmListadoClientesMecanica
                .lbDestino.Text = "editarpresupuesto"
                .ShowDialog()
            End With
        Else
            With frmListadoClientes
                .lbDestino.Text = "editarpresupuesto"
                .ShowDialog()
            End With
        End If

        ' After the dialog closes, a zero client id skips the lookup and leaves txtNombreCliente
        ' as it was.
        If lbIdClienteLocal.Text <> 0 Then
            cargarClienteLocal()
        End If
    End Sub

    Private Sub cargarClienteLocal()
        ' Uses Rows(0) of the joined query, so a local id with no matching row throws an index
        ' error.
        With consultar("SELECT ing_clientes.nombre, ing_clientes_locales.nombrecomercial FROM ing_clientes_locales JOIN ing_clientes ON ing_clientes_locales.idcliente=ing_clientes.id WHERE ing_clientes_locales.id=" & lbIdClienteLocal.Text & "", bdEmpresaServer).Rows(0)
            Dim nombreCliente = .Item("nombre")
            ' The trade name is added only when it differs, so nombre "Garcia SL" with trade name
            ' "Taller Sur" shows "Garcia SL (Taller Sur)", and equal names show once.
            If .Item("nombrecomercial") <> nombreCliente Then
                nombreCliente &= " (" & .Item("nombrecomercial") & ")"
            End If
            txtNombreCliente.Text = nombreCliente
        End With
    End Sub

    ''' <summary>
    ''' Numbers budgets per calendar year and per activity, ignoring budgets whose papelera flag is
    ''' true.
    ''' </summary>
    Sub numeropresupuesto()
        ' If the query or the date conversion throws, the empty Catch keeps this default of 1.
        txtNumero.Text = 1
        Try
            ' The year is taken from the budget date and the search covers 01-01 to 12-31 of that
            ' year, so a highest existing number of 14 gives 15.
            txtNumero.Text = Val(consultar("SELECT Max(ing_presupuestos.numero) AS MaxDenumero FROM  ing_presupuestos WHERE (((ing_presupuestos.fecha) Between '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-01' And '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31')) AND idactividad=" & txtActividad.SelectedValue & " And ing_presupuestos.papelera=false", bdEmpresaServer).Rows(0).Item("MaxDenumero")) + 1
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ValueMember and DisplayMember are set before SelectedValue so the activity can be selected
    ''' by its id.
    ''' </summary>
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim tbActividades As DataTable = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub

    ''' <summary>
    ''' Rebuilds the payment schedule from the budget total, txtPlazos and the day offsets in
    ''' txtPlazo1 to txtPlazo4.
    ''' </summary>
    Sub cargarVencimientos()

        lvVencimientos.Items.Clear()
        ' An empty total leaves the schedule with no rows.
        If txtTotalPresupuesto.Text = "" Then Exit Sub
        Dim totalvenci = CDbl(txtTotalPresupuesto.Text)
        ' Zero instalments gives a single row numbered 0, due on the budget date, for the whole
        ' total.
        If txtPlazos.Value = 0 Then
            lvVencimientos.Items.Add(0)
            lvVencimientos.Items(0).SubItems.Add(DateValue(txtFecha.Text & lbejercicio.Text))
            lvVencimientos.Items(0).SubItems.Add(FormatNumber(txtTotalPresupuesto.Text))
        Else
            ' Every instalment except the last gets total / plazos rounded by FormatNumber, and
            ' the last gets what remains, so the rows add up to the total: 100 over 3 gives 33.33,
            ' 33.33, 33.34.
            For contador = 1 To txtPlazos.Value
                If contador <> txtPlazos.Value Then
                    lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                    ' Each row's due date is the budget date plus the days in the matching
                    ' txtPlazoN box, with contador 1 to 4 selecting box 1 to 4.
                    If contador = 1 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(CStr(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text))))
                    If contador = 2 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(CStr(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text))))
                    If contador = 3 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(CStr(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text))))
                    If contador = 4 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(CStr(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text))))
                    lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(CDbl(txtTotalPresupuesto.Text) / txtPlazos.Value))
                    ' Subtracts the rounded string, converted back to a number, so rounding
                    ' differences go into the last instalment.
                    totalvenci -= FormatNumber(CDbl(txtTotalPresupuesto.Text) / txtPlazos.Value)
                Else
                    lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                    If contador = 1 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(CStr(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text))))
                    If contador = 2 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(CStr(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text))))
                    If contador = 3 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(CStr(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text))))
                    If contador = 4 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(CStr(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text))))
                    lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(totalvenci))
                End If
            Next
        End If
    End Sub

    Sub cargarIvasRetenciones()
        ' The IVA and retention combos are loaded for the budget date. The IVA loader takes it as
        ' a string and the retention loader takes it as a Date.
        Dim fechaPresupuesto As Date = CDate(txtFecha.Text & lbejercicio.Text)
        CargarComboIvas(txtIvaPartida, CStr(fechaPresupuesto), "")
        CargarComboRetenciones(txtRetPartida, fechaPresupuesto)
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub

    ''' <summary>
    ''' Needs a selected partida id. It copies the stored row into the edit boxes, but a stored zero
    ''' leaves its box unchanged rather than writing 0.
    ''' </summary>
    Sub modificarPartida()
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea modificar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        With consultar("SELECT * FROM ing_presupuestospartidas WHERE id=" & lbidpartida.Text & "", bdEmpresaServer).Rows(0)
            txtReferenciaPartida.Text = .Item("referencia")
            txtConceptoPartida.Text = .Item("concepto")
            If .Item("cantidad") <> 0 Then
                txtCantidadPartida.Text = FormatNumber(.Item("cantidad"))
            End If
            If .Item("precio") <> 0 Then
                txtPrecioPartida.Text = FormatNumber(.Item("precio"))
            End If
            If .Item("subtotal") <> 0 Then
                txtSubTotalPartida.Text = FormatNumber(.Item("subtotal"))
            End If
            If .Item("dto") <> 0 Then
                txtDtoPartida.Text = FormatNumber(.Item("dto"))
            End If
            If .Item("total") <> 0 Then
                txtTotalPartida.Text = FormatNumber(.Item("total"))
            End If
            If .Item("iva") <> 0 Then
                txtIvaPartida.Text = .Item("iva")
            End If
            If .Item("retencion") <> 0 Then
                txtRetPartida.Text = .Item("retencion")
            End If
            lbTipoPartida.Text = .Item("tipo")
            lbIdMaterial.Text = .Item("idMaterial")
        End With

        ' Shows the panel at the top and moves the list to Top 61, Height 264. gravarPartida sets
        ' these back to 41 and 284.
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lvListado.Top = 61
        lvListado.Height = 264
        txtCantidadPartida.Focus()
    End Sub
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub

    ''' <summary>
    ''' Saves the budget first, then writes the partida. Any empty numeric box is stored as 0.
    ''' </summary>
    Sub gravarPartida()
        gravarpresupuesto()
        lvListado.Top = 41
        lvListado.Height = 284
        pnEditarPartida.Visible = False
        Dim referencia As String = txtReferenciaPartida.Text
        Dim concepto As String = txtConceptoPartida.Text
        Dim cantidad As Double = 0
        If txtCantidadPartida.Text <> "" Then cantidad = CDbl(txtCantidadPartida.Text)
        Dim precio As Double = 0
        If txtPrecioPartida.Text <> "" Then precio = CDbl(txtPrecioPartida.Text)
        Dim subtotal As Double = 0
        If txtSubTotalPartida.Text <> "" Then subtotal = CDbl(txtSubTotalPartida.Text)
        Dim dto As Double = 0
        If txtDtoPartida.Text <> "" Then dto = CDbl(txtDtoPartida.Text)
        Dim total As Double = 0
        If txtTotalPartida.Text <> "" Then total = CDbl(txtTotalPartida.Text)
        Dim iva As Double = 0
        If txtIvaPartida.Text <> "" Then iva = CDbl(txtIvaPartida.Text)
        Dim retencion As Double = 0
        If txtRetPartida.Text <> "" Then retencion = CDbl(txtRetPartida.Text)
        Dim tipo As String = lbTipoPartida.Text
        ' An empty material label is stored as idMaterial 0.
        Dim idMaterial As Integer = If(lbIdMaterial.Text <> "", lbIdMaterial.Text, 0)

        ' An empty lbidpartida means a new partida. Its orden is the current row count, so it goes
        ' after the existing rows.
        If lbidpartida.Text = "" Then
            Dim orden As Integer = lvListado.Items.Count
            ' Stores cuotaiva as total*iva/100 and cuotaretencion as the negated retention amount:
            ' a total of 200 at 21% IVA and 15% retention stores 42 and -30.
            execSql("INSERT INTO ing_presupuestospartidas (idpresupuesto, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion, orden, tipo, idMaterial)VALUES(" & lbid.Text & ", '" & Replace(referencia, "'", "''") & "', '" & Replace(concepto, "'", "''") & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(total * iva / 100) & "', '" & formatoDecimalDb(retencion) & "', '" & formatoDecimalDb((total * retencion / 100) * (-1)) & "', " & orden & ", '" & tipo & "', " & idMaterial & ")", bdEmpresaServer)
            ' Only new partidas are also sent to the warehouse product store, with the price, the
            ' IVA and retention type labels, the budget date, "Material" and "Uds.".
            modAlmacen.guardarProducto(referencia, concepto, "", formatoDecimalDb(precio), lbtipoIvaPartida.Text, lbTipoRetencionPartida.Text, CDate(txtFecha.Text & lbejercicio.Text), "Material", "Uds.")
        Else
            execSql("UPDATE ing_presupuestospartidas SET referencia='" & Replace(referencia, "'", "''") & "', concepto='" & Replace(concepto, "'", "''") & "', cantidad='" & formatoDecimalDb(cantidad) & "', precio='" & formatoDecimalDb(precio) & "', subtotal='" & formatoDecimalDb(subtotal) & "', dto='" & formatoDecimalDb(dto) & "', total='" & formatoDecimalDb(total) & "', iva='" & formatoDecimalDb(iva) & "', cuotaiva='" & formatoDecimalDb(total * iva / 100) & "', retencion='" & formatoDecimalDb(retencion) & "', cuotaretencion='" & formatoDecimalDb((total * retencion / 100) * (-1)) & "', tipo='" & tipo & "', idMaterial=" & idMaterial & " WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)
        End If

        ' The list is reloaded and the edit fields cleared before the second gravarpresupuesto
        ' call, so that call runs against the refreshed list.
        cargarListaPartidas()
        limpiarPartida()
        gravarpresupuesto()
        btnAñadirPartida.Focus()
    End Sub
End Class
