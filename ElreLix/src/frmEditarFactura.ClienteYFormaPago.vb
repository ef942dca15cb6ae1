' Fills the invoice's client details, its number and series list, its payment terms and the
' breakdown of due dates, and opens or closes the panel used to add or edit a line. cargarCliente
' finds the client by id or by tax id, then fills the name, address, tax flags (IGIC takes
' priority over recargo) and the stored payment terms and IBAN. numeroFactura and cargarSeries
' read existing invoices of the selected activity. cargarVencimientos splits txtTotalFactura over
' the number of instalments. Opening the line panel moves lvListado down and disables it, and
' cancelling puts it back.
Partial Public Class frmEditarFactura
    Inherits System.Windows.Forms.Form

    Friend Sub cargarCliente(id As Boolean)
        Dim dt As DataTable
        ' True looks the client up by lbidcliente and False by the CIF box. With an empty id, dt
        ' stays Nothing and nothing changes.
        If id = True Then
            If Not lbidcliente.Text = "" Then
                dt = consultar($"SELECT * FROM ing_clientes WHERE id={lbidcliente.Text}", bdEmpresaServer)
            End If
        Else
            If txtCif.Text = "" Then Exit Sub
            ' Backslashes and single quotes are escaped so the CIF fits in the SQL string literal.
            dt = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("\", "\\").Replace("'", "''") & "'", bdEmpresaServer)
        End If
        If Not IsNothing(dt) Then
            If dt.Rows.Count <> 0 Then
                lbidcliente.Text = dt.Rows(0).Item("id")
                txtCif.Text = dt.Rows(0).Item("cif")
                txtNombreCliente.Text = dt.Rows(0).Item("nombre") & " " & dt.Rows(0).Item("apellido1") & " " & dt.Rows(0).Item("apellido2")
                lbCliente.Text = dt.Rows(0).Item("nombre") & " " & dt.Rows(0).Item("apellido1") & " " & dt.Rows(0).Item("apellido2")

                Dim fila As DataRow = dt.Rows(0)
                Dim partesDireccion As New List(Of String)

                ' Only non-null, non-blank parts are added, then joined with spaces. Via "C/",
                ' direccion "Mayor", numero "5", piso "2" and puerta "A" give "C/ Mayor Nº 5  - 2
                ' A", with two spaces because the floor part starts with one.
                If Not IsDBNull(fila("via")) AndAlso fila("via").ToString.Trim <> "" Then partesDireccion.Add(fila("via").ToString.Trim)
                If Not IsDBNull(fila("direccion")) AndAlso fila("direccion").ToString.Trim <> "" Then partesDireccion.Add(fila("direccion").ToString.Trim)
                If Not IsDBNull(fila("numero")) AndAlso fila("numero").ToString.Trim <> "" Then partesDireccion.Add($"Nº {fila("numero").ToString.Trim}")
                If Not IsDBNull(fila("escalera")) AndAlso fila("escalera").ToString.Trim <> "" Then partesDireccion.Add($"Esc:{fila("escalera").ToString.Trim}")
                If Not IsDBNull(fila("piso")) AndAlso fila("piso").ToString.Trim <> "" Then partesDireccion.Add($" - {fila("piso").ToString.Trim}")
                If Not IsDBNull(fila("puerta")) AndAlso fila("puerta").ToString.Trim <> "" Then partesDireccion.Add($"{fila("puerta").ToString.Trim}")
                lbdireccion.Text = String.Join(" ", partesDireccion)

                Dim partesPoblacion As New List(Of String)

                If Not IsDBNull(fila("codigopostal")) AndAlso fila("codigopostal").ToString.Trim <> "" Then partesPoblacion.Add(fila("codigopostal").ToString.Trim)
                If Not IsDBNull(fila("poblacion")) AndAlso fila("poblacion").ToString.Trim <> "" Then partesPoblacion.Add($"{fila("poblacion").ToString.Trim}")
                If Not IsDBNull(fila("provincia")) AndAlso fila("provincia").ToString.Trim <> "" Then partesPoblacion.Add($"({fila("provincia").ToString.Trim})")
                ' The country is left out when it is ESPAÑA in any letter case.
                If Not IsDBNull(fila("pais")) AndAlso fila("pais").ToString.Trim <> "" AndAlso fila("pais").ToString.Trim.ToUpper <> "ESPAÑA" Then partesPoblacion.Add($"{fila("pais").ToString.Trim}")
                lbPoblacion.Text = String.Join(" ", partesPoblacion)
                lbRuta.Text = dt.Rows(0).Item("ruta")
                lbCif.Text = dt.Rows(0).Item("cif")
                chRecargo.Checked = (dt.Rows(0).Item("recargo"))
                ' A client with IGIC gets recargo unchecked and hidden and the IGIC box shown,
                ' whatever the recargo column says.
                If dt.Rows(0).Item("igic") Then
                    chRecargo.Checked = False
                    chIgic.Checked = True
                    chRecargo.Visible = False
                    chIgic.Visible = True
                Else
                    chIgic.Checked = False
                    chRecargo.Visible = True
                    chIgic.Visible = False
                End If

                ' Payment terms, instalments, IBAN and the print-account flag are copied only when
                ' the client has a payment method, so otherwise the form keeps its current values.
                If dt.Rows(0).Item("formapago") <> "" Then
                    txtFormaPago.Text = dt.Rows(0).Item("formapago")
                    txtPlazos.Value = dt.Rows(0).Item("numpagos")
                    ' Any error while reading the four day-offset columns is ignored, and the
                    ' offsets read before the error are kept.
                    Try
                        txtPlazo1.Text = dt.Rows(0).Item("pago1").ToString
                        txtPlazo2.Text = dt.Rows(0).Item("pago2").ToString
                        txtPlazo3.Text = dt.Rows(0).Item("pago3").ToString
                        txtPlazo4.Text = dt.Rows(0).Item("pago4").ToString
                    Catch ex As Exception
                    End Try
                    ' The IBAN is cut into six blocks of four characters. A shorter IBAN leaves
                    ' the later boxes short or empty.
                    txtCcc1.Text = Mid(dt.Rows(0).Item("iban"), 1, 4)
                    txtCcc2.Text = Mid(dt.Rows(0).Item("iban"), 5, 4)
                    txtCcc3.Text = Mid(dt.Rows(0).Item("iban"), 9, 4)
                    txtCcc4.Text = Mid(dt.Rows(0).Item("iban"), 13, 4)
                    txtCcc5.Text = Mid(dt.Rows(0).Item("iban"), 17, 4)
                    txtCcc6.Text = Mid(dt.Rows(0).Item("iban"), 21, 4)
                    chImprIbam.Checked = dt.Rows(0).Item("imprimircuentaempresa")
                End If

                ' The generic private-sale client sets the form's orden to alphabetical, and every
                ' other client clears it.
                If txtNombreCliente.Text = "P- VENTA PARTICULARES" Then
                    orden = "alfabetico"
                Else
                    orden = ""
                End If

                btnAñadirPartida.Focus()
            Else
                ' If no client matches, the user may create one with the typed CIF. Afterwards
                ' cargarCliente(0) passes False and looks the client up again by that CIF.
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtFormaPago.Text = "EFECTIVO"
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                        cargarCliente(0)
                    End With
                End If
            End If
        End If
    End Sub
    Public Sub numeroFactura()
        ' Starts at 1 and is replaced only when a previous invoice exists. With a highest stored
        ' number of 41 the result is 42.
        txtNumero.Text = 1
        ' Counts only invoices from the same calendar year as the form date, the same activity and
        ' series, and not in the recycle bin.
        Dim dt As DataTable = consultar("SELECT Max(ing_facturas.numero) AS MaxDenumero" &
                                        " FROM ing_facturas" &
                                        " WHERE fecha Between '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-1' AND '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' And idactividad=" & txtActividad.SelectedValue & " And serie='" & txtSerie.Text.Replace("\", "\\").Replace("'", "''") & "' AND papelera=0", bdEmpresaServer)
        If Not IsDBNull(dt.Rows(0).Item("MaxDenumero")) Then
            txtNumero.Text = Val(dt.Rows(0).Item("MaxDenumero")) + 1
        End If
    End Sub
    Public Sub cargarSeries()
        ' With no activity selected (value 0), the series list is left as it is. Otherwise it
        ' holds each distinct series used by that activity, sorted.
        If Not txtActividad.SelectedValue = 0 Then
            Dim dt As DataTable = consultar("Select serie FROM ing_facturas WHERE idactividad=" & txtActividad.SelectedValue & " GROUP BY serie ORDER BY serie", bdEmpresaServer)
            txtSerie.Items.Clear()
            For i As Integer = 0 To dt.Rows.Count - 1
                txtSerie.Items.Add(dt.Rows(i).Item("serie"))
            Next
        End If
    End Sub
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        seleccionarFormaPago(txtFormaPago, pnPlazos, pnIbam, chImprIbam, 47, txtPlazos, txtCcc1, txtCcc2, txtCcc3, txtCcc4, txtCcc5, txtCcc6)
    End Sub
    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged
        ' Adjusts the day-offset boxes to the new number of instalments before recalculating the
        ' due dates.
        cambiarNumeroPlazos(txtPlazos, txtPlazo1, txtPlazo2, txtPlazo3, txtPlazo4)
        cargarVencimientos()
    End Sub
    Public Sub cargarVencimientos()
        lvVencimientos.Items.Clear()
        ' With no invoice total, the list is only cleared.
        If txtTotalFactura.Text = "" Then Exit Sub
        Dim total As Double = txtTotalFactura.Text
        ' Zero instalments gives a single row numbered 0, dated on the invoice date and holding
        ' the whole total.
        If txtPlazos.Value = 0 Then
            lvVencimientos.Items.Add(0)
            lvVencimientos.Items(0).SubItems.Add(DateValue(txtFecha.Text & lbejercicio.Text))
            lvVencimientos.Items(0).SubItems.Add(FormatNumber(txtTotalFactura.Text))
        Else
            Dim numero As Decimal = txtPlazos.Value
            Dim plazo As Decimal = 1
            While plazo <= numero
                ' Each instalment except the last gets the total divided by the count, rounded by
                ' FormatNumber, and that amount is taken off a running remainder. The last
                ' instalment gets the remainder, so a total of 100 in 3 instalments gives 33.33,
                ' 33.33 and 34.34 minus 1.00, that is 33.34.
                If Not plazo = txtPlazos.Value Then
                    lvVencimientos.Items.Add(plazo)
                    ' The due date is the invoice date plus the days in the matching offset box,
                    ' and only instalments 1 to 4 get a date.
                    If plazo = 1 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    If plazo = 2 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    If plazo = 3 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    If plazo = 4 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(txtTotalFactura.Text / txtPlazos.Value))
                    total = total - FormatNumber((txtTotalFactura.Text / txtPlazos.Value))
                Else
                    lvVencimientos.Items.Add(plazo)
                    If plazo = 1 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    If plazo = 2 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    If plazo = 3 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    If plazo = 4 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(total))
                End If
                plazo += 1
            End While
        End If
    End Sub
    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        ' A line cannot be added until a client is loaded, and focus goes back to the CIF box.
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", vbInformation, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        limpiarPartida()
        ' Opening the panel moves the line list down and disables it, and the cancel button
        ' restores those values.
        lvListado.Top = 61 : lvListado.Height = 209 : lvListado.Enabled = False
        txtReferenciaPartida.Focus()
        cargarIvasRetenciones()
        ' Unless the company's tax type is EXENTO, the IVA box is preset to the rate for that type
        ' on the invoice date.
        If Not frmPrincipal.lbTipoIva.Text = "EXENTO" Then txtIvaPartida.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
    End Sub
    Public Sub cargarIvasRetenciones()
        Dim origen_fiscal As String = ""
        ' IGIC invoices load the rates for the Canarias, Ceuta y Melilla origin, and the retention
        ' list depends only on the date.
        If chIgic.Checked = True Then origen_fiscal = "Canarias, Ceuta y Melilla"
        CargarComboIvas(txtIvaPartida, CDate(txtFecha.Text & lbejercicio.Text), origen_fiscal)
        CargarComboRetenciones(txtRetPartida, CDate(txtFecha.Text & lbejercicio.Text))
    End Sub

    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvListado.Top = 41 : lvListado.Height = 229 : lvListado.Enabled = True
        pnEditarPartida.Visible = False
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    Public Sub modificarPartida()
        ' A locked invoice cannot have its lines edited, and a line must be selected first.
        If chBloqueo.Checked = True Then Exit Sub
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea modificar", vbInformation, "Aviso")
            Exit Sub
        End If
        Dim dt As DataTable = consultar("SELECT * FROM ing_facturaspartidas WHERE id=" & lbidpartida.Text, bdEmpresaServer)
        Dim dr As DataRow = dt.Rows(0)
        ' A referencia that cannot be assigned (for example a null) leaves the box empty.
        Try
            txtReferenciaPartida.Text = dr.Item("referencia")
        Catch ex As Exception
            txtReferenciaPartida.Text = ""
        End Try
        txtConceptoPartida.Text = dr.Item("concepto")
        ' Fields whose stored value is zero are not written, so those boxes keep whatever they
        ' already held.
        If Not dr.Item("cantidad") = 0 Then
            txtCantidadPartida.Text = FormatNumber(dr.Item("cantidad"))
        End If
        If Not dr.Item("precio") = 0 Then
            txtPrecioPartida.Text = FormatNumber(dr.Item("precio"))
        End If
        If Not dr.Item("subtotal") = 0 Then
            txtSubTotalPartida.Text = FormatNumber(dr.Item("subtotal"))
        End If
        If Not dr.Item("dto") = 0 Then
            txtDtoPartida.Text = FormatNumber(dr.Item("dto"))
        End If
        If Not dr.Item("total") = 0 Then
            txtTotalPartida.Text = FormatNumber(dr.Item("total"))
        End If
        If Not dr.Item("iva") = 0 Then
            txtIvaPartida.Text = FormatNumber(dr.Item("iva"))
        End If
        If Not dr.Item("retencion") = 0 Then
            txtRetPartida.Text = dr.Item("retencion")
        End If
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True

        lvListado.Top = 61 : lvListado.Height = 209 : lvListado.Enabled = False

        txtCantidadPartida.Focus()
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub

End Class
