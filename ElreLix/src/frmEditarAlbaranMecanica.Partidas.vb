' Edits the partidas of an albarán held in this form. cargarDatos fills lvPartidas from
' ing_albaranespartidas. An edit panel lets the user fill a partida by reference lookup or through
' the frmListadoAlmacen dialog, recomputes its subtotal and total on every key release, and
' gravarPartida appends or overwrites a lvPartidas row. Each path that changes lvPartidas ends in
' calcularTotalesPartida, which rebuilds lvTotalesPartida grouped by IVA rate and sums it into
' txtTotalPartidas. lbFilaPartida (blank means a new row) and lbIdProducto are shared state
' between lookup, save and clear, and IVA lookups rebuild a full date from txtFecha plus
' lbejercicio.
Partial Public Class frmEditarAlbaranMecanica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the IVA summary from scratch on each call, one lvTotalesPartida row per distinct
    ''' rate (columns: blank, base, rate, cuota, total). Example: totals 100 at 21 and 50 at 21,
    ''' then 200 at 10, give rows 150/21/31,50/181,50 and 200/10/20/220, so txtTotalPartidas shows
    ''' 401,50.
    ''' </summary>
    Friend Sub calcularTotalesPartida()
        lvTotalesPartida.Items.Clear()
        Dim totalPartidas As Double
        For i = 0 To lvPartidas.Items.Count - 1
            Dim base As Double
            ' Column 7 of lvPartidas holds the line total after discount, which is the taxable
            ' base here; a blank cell counts as zero.
            If lvPartidas.Items(i).SubItems(7).Text <> "" Then
                base = lvPartidas.Items(i).SubItems(7).Text
            Else
                base = 0
            End If

            Dim iva As Double
            ' Column 8 holds the IVA rate as a percentage; gravarPartida leaves it blank when the
            ' line has no total.
            If lvPartidas.Items(i).SubItems(8).Text <> "" Then
                iva = lvPartidas.Items(i).SubItems(8).Text
            Else
                iva = 0
            End If

            ' Lines with a zero base add nothing, so they never create a summary row.
            If base <> 0 Then
                Dim cuotaIva As Double
                Dim bloque As Boolean = False
                Dim ultimaFila As Integer
                For n = 0 To lvTotalesPartida.Items.Count - 1
                    Dim baseGrupo As Double
                    If lvTotalesPartida.Items(n).SubItems(1).Text <> "" Then
                        baseGrupo = lvTotalesPartida.Items(n).SubItems(1).Text
                    Else
                        baseGrupo = 0
                    End If

                    Dim ivaGrupo As Double
                    If lvTotalesPartida.Items(n).SubItems(2).Text <> "" Then
                        ivaGrupo = lvTotalesPartida.Items(n).SubItems(2).Text
                    Else
                        ivaGrupo = 0
                    End If
                    ' Rates are compared as parsed numbers, so a stored "21,00" matches an
                    ' incoming 21.
                    If iva = ivaGrupo Then
                        baseGrupo = baseGrupo + base
                        ' The cuota is recomputed from the whole accumulated base rather than
                        ' added line by line.
                        cuotaIva = baseGrupo * ivaGrupo / 100
                        If baseGrupo <> 0 Then
                            lvTotalesPartida.Items(n).SubItems(1).Text = FormatNumber(baseGrupo)
                        Else
                            lvTotalesPartida.Items(n).SubItems(1).Text = ""
                        End If
                        If cuotaIva <> 0 Then
                            lvTotalesPartida.Items(n).SubItems(3).Text = FormatNumber(cuotaIva)
                        Else
                            lvTotalesPartida.Items(n).SubItems(3).Text = ""
                        End If
                        lvTotalesPartida.Items(n).SubItems(4).Text = FormatNumber(baseGrupo + cuotaIva)
                        bloque = True
                        ' At most one summary row per rate exists, so the search can stop at the
                        ' first match.
                        Exit For
                    End If
                Next

                If bloque = False Then
                    cuotaIva = base * iva / 100
                    ' Index of the row about to be added; sub-items are appended to it in column
                    ' order, so the Add order must match the column layout.
                    ultimaFila = lvTotalesPartida.Items.Count
                    lvTotalesPartida.Items.Add("")
                    If base <> 0 Then
                        lvTotalesPartida.Items(ultimaFila).SubItems.Add(FormatNumber(base))
                    Else
                        lvTotalesPartida.Items(ultimaFila).SubItems.Add("")
                    End If
                    If iva <> 0 Then
                        lvTotalesPartida.Items(ultimaFila).SubItems.Add(FormatNumber(iva))
                    Else
                        lvTotalesPartida.Items(ultimaFila).SubItems.Add("")
                    End If
                    If cuotaIva <> 0 Then
                        lvTotalesPartida.Items(ultimaFila).SubItems.Add(FormatNumber(cuotaIva))
                    Else
                        lvTotalesPartida.Items(ultimaFila).SubItems.Add("")
                    End If

                    lvTotalesPartida.Items(ultimaFila).SubItems.Add(FormatNumber(base + cuotaIva))
                End If
            End If
        Next
        ' The grand total is summed from column 4 of the summary, i.e. base plus cuota across all
        ' rates.
        For i = 0 To lvTotalesPartida.Items.Count - 1
            totalPartidas = totalPartidas + lvTotalesPartida.Items(i).SubItems(4).Text
        Next
        txtTotalPartidas.Text = FormatNumber(totalPartidas)
    End Sub
    ''' <summary>
    ''' Loads the header and partidas of the albarán whose id is in lbid. lvPartidas must be empty
    ''' beforehand, because each new item is addressed by the loop index x.
    ''' </summary>
    Friend Sub cargarDatos()
        ' Takes Rows(0) directly, so the id must exist in ing_albaranes.
        Dim dtAlbaranGuarda As DataRow = consultar("SELECT * FROM ing_albaranes WHERE id =" & CLng(Me.lbid.Text), bdEmpresaServer).Rows(0)
        txtActividad.SelectedValue = dtAlbaranGuarda("idactividad")
        txtNumero.Text = dtAlbaranGuarda("numero")
        ' The date is split into "dd/MM" in txtFecha and "/yyyy" in lbejercicio; other methods
        ' concatenate both back into a full date for CDate.
        txtFecha.Text = Format(CDate(dtAlbaranGuarda("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(dtAlbaranGuarda("fecha")), "yyyy")
        lbidcliente.Text = dtAlbaranGuarda("idcliente")
        ' The client id is set first so that this call can fill the client-dependent combos before
        ' their SelectedValue is assigned below.
        cargarDatosCliente("id")
        txtNombreComercial.SelectedValue = dtAlbaranGuarda("idclientelocal")
        txtVehiculo.SelectedValue = dtAlbaranGuarda("idVehiculo")
        txtKms.Text = dtAlbaranGuarda("kms")
        If dtAlbaranGuarda("estado") = "FACTURADO" Then
            chFacturado.Checked = True

        End If
        ' Columns are added in the same order gravarPartida uses: id, referencia, concepto,
        ' cantidad, precio, subtotal, dto, total, iva, tipoiva.
        Dim dtAlbaranPartidas As DataTable = consultar("SELECT * FROM ing_albaranespartidas WHERE idalbaran = " & CLng(Me.lbid.Text), bdEmpresaServer)
        For x = 0 To dtAlbaranPartidas.Rows.Count - 1
            With lvPartidas
                .Items.Add(dtAlbaranPartidas.Rows(x)("idproducto"))
                .Items(x).SubItems.Add(dtAlbaranPartidas.Rows(x)("referencia"))
                .Items(x).SubItems.Add(dtAlbaranPartidas.Rows(x)("concepto"))
                ' Zero amounts are shown as blank cells, the same convention the rest of the form
                ' uses.
                If dtAlbaranPartidas.Rows(x)("cantidad") <> 0 Then
                    .Items(x).SubItems.Add(dtAlbaranPartidas.Rows(x)("cantidad"))
                Else
                    .Items(x).SubItems.Add("")
                End If
                If dtAlbaranPartidas.Rows(x)("precio") <> 0 Then
                    .Items(x).SubItems.Add(dtAlbaranPartidas.Rows(x)("precio"))
                Else
                    .Items(x).SubItems.Add("")
                End If
                If dtAlbaranPartidas.Rows(x)("subtotal") <> 0 Then
                    .Items(x).SubItems.Add(dtAlbaranPartidas.Rows(x)("subtotal"))
                Else
                    .Items(x).SubItems.Add("")
                End If
                If dtAlbaranPartidas.Rows(x)("dto") <> 0 Then
                    .Items(x).SubItems.Add(dtAlbaranPartidas.Rows(x)("dto"))
                Else
                    .Items(x).SubItems.Add("")
                End If
                If dtAlbaranPartidas.Rows(x)("total") <> 0 Then
                    .Items(x).SubItems.Add(dtAlbaranPartidas.Rows(x)("total"))
                Else
                    .Items(x).SubItems.Add("")
                End If
                If dtAlbaranPartidas.Rows(x)("iva") <> 0 Then
                    .Items(x).SubItems.Add(dtAlbaranPartidas.Rows(x)("iva"))
                Else
                    .Items(x).SubItems.Add("")
                End If
                .Items(x).SubItems.Add(dtAlbaranPartidas.Rows(x)("tipoiva"))
            End With
        Next

        ' Recomputes the IVA summary from the rows just loaded.
        calcularTotalesPartida()
    End Sub
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        cancelarPartida()
    End Sub
    ''' <summary>
    ''' Closes the edit panel, re-enables the list and clears the fields for the next partida.
    ''' </summary>
    Private Sub cancelarPartida()
        pnEditarPartida.Visible = False
        lvPartidas.Enabled = True
        limpiarPartida()
    End Sub
    ''' <summary>
    ''' Resets the edit fields. The IVA rate goes back to the default from frmPrincipal.lbTipoIva
    ''' for the albarán date, so txtFecha and lbejercicio must form a valid date or CDate throws.
    ''' </summary>
    Private Sub limpiarPartida()
        lbFilaPartida.Text = ""
        lbIdProducto.Text = 0
        txtReferenciaPartida.Text = ""
        txtConceptoPartida.Text = ""
        txtCantidadPartida.Text = ""
        txtPrecioPartida.Text = ""
        txtSubTotalPartida.Text = ""
        txtDtoPartida.Text = ""
        txtTotalPartida.Text = ""
        txtIvaPartida.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
    End Sub
    ''' <summary>
    ''' Saves the edit panel into lvPartidas. A blank lbFilaPartida appends a new row; otherwise it
    ''' holds the index of the row to overwrite.
    ''' </summary>
    Private Sub gravarPartida()
        If txtConceptoPartida.Text = "" Then
            MsgBox("Debe poner el concepto de la Partida", vbOKOnly + vbInformation, "Aviso")
            txtConceptoPartida.Select()
            Exit Sub
        End If
        ' A blank lbIdProducto is stored as product id 0.
        Dim idProducto As Integer = 0
        If lbIdProducto.Text <> "" Then
            idProducto = lbIdProducto.Text
        End If
        Dim referencia As String = txtReferenciaPartida.Text
        Dim concepto As String = txtConceptoPartida.Text
        Dim cantidad As String = ""
        If txtCantidadPartida.Text <> "" Then
            cantidad = FormatNumber(txtCantidadPartida.Text)
        End If
        Dim precio As String = ""
        If txtPrecioPartida.Text <> "" Then
            precio = FormatNumber(txtPrecioPartida.Text)
        End If
        Dim subtotal As String = ""
        If txtSubTotalPartida.Text <> "" Then
            subtotal = FormatNumber(txtSubTotalPartida.Text)
        End If
        Dim dto As String = ""
        If txtDtoPartida.Text <> "" Then
            ' The discount is kept exactly as typed, unlike the other amounts, which are
            ' reformatted.
            dto = txtDtoPartida.Text
        End If
        Dim total As String = ""
        Dim iva As String = ""
        ' IVA is only kept for lines that have a total, so a line without a total carries no rate.
        If txtTotalPartida.Text <> "" Then
            total = FormatNumber(txtTotalPartida.Text)
            iva = txtIvaPartida.Text
        End If
        Dim tipoIva As String = lbtipoIvaPartida.Text
        Dim fila As Integer
        If lbFilaPartida.Text = "" Then
            fila = lvPartidas.Items.Count
            With lvPartidas
                .Items.Add(idProducto)
                .Items(fila).SubItems.Add(referencia)
                .Items(fila).SubItems.Add(concepto)
                .Items(fila).SubItems.Add(cantidad)
                .Items(fila).SubItems.Add(precio)
                .Items(fila).SubItems.Add(subtotal)
                .Items(fila).SubItems.Add(dto)
                .Items(fila).SubItems.Add(total)
                .Items(fila).SubItems.Add(iva)
                .Items(fila).SubItems.Add(tipoIva)
            End With
            ' After an append the panel stays open and cleared, with focus on the reference, so
            ' the next partida can be entered straight away.
            limpiarPartida()
            txtReferenciaPartida.Select()
        Else
            fila = lbFilaPartida.Text
            With lvPartidas
                .Items(fila).Text = idProducto
                .Items(fila).SubItems(1).Text = referencia
                .Items(fila).SubItems(2).Text = concepto
                .Items(fila).SubItems(3).Text = cantidad
                .Items(fila).SubItems(4).Text = precio
                .Items(fila).SubItems(5).Text = subtotal
                .Items(fila).SubItems(6).Text = dto
                .Items(fila).SubItems(7).Text = total
                .Items(fila).SubItems(8).Text = iva
                .Items(fila).SubItems(9).Text = tipoIva
            End With
            ' After an edit the panel closes and the list is enabled again.
            cancelarPartida()
        End If
        calcularTotalesPartida()
    End Sub
    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click
        buscarPartida()
    End Sub
    ''' <summary>
    ''' Opens the warehouse listing modally, tagged with this form as its destination. If the
    ''' concept box is filled once the dialog closes, the amounts are recalculated and focus moves
    ''' to the quantity.
    ''' </summary>
    Private Sub buscarPartida()
        With frmListadoAlmacen
            .lbDestino.Text = "editarAlbaranMecanica"
            .txtEscasos.Text = "Todos"
            cargarComboAlmacenes(.txtAlmacen)
            .cargarGrupos()
            .cargarListado()
            .ShowDialog()
            If txtConceptoPartida.Text <> "" Then
                calcularPartida()
                txtCantidadPartida.Select()
            End If

        End With
    End Sub
    ''' <summary>
    ''' Computes subtotal = cantidad × precio and total = subtotal less dto percent. Example: 2 × 50
    ''' with dto 10 gives subtotal 100 and total 90. Blank inputs count as zero, and zero results
    ''' are shown blank.
    ''' </summary>
    Private Sub calcularPartida()
        Dim cantidad As Double
        Dim precio As Double
        ' A non-numeric quantity, price or discount leaves the previous subtotal and total untouched.
        Try
            If txtCantidadPartida.Text <> "" Then
                cantidad = txtCantidadPartida.Text
            End If
            If txtPrecioPartida.Text <> "" Then
                precio = txtPrecioPartida.Text
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        Dim dto As Double
        Try
            If txtDtoPartida.Text <> "" Then
                dto = txtDtoPartida.Text
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        Dim subTotal As Double = cantidad * precio
        Dim total As Double = subTotal - subTotal * dto / 100
        If subTotal <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(subTotal)
        Else
            txtSubTotalPartida.Text = ""
        End If
        If total <> 0 Then
            txtTotalPartida.Text = FormatNumber(total)
        Else
            txtTotalPartida.Text = ""
        End If
    End Sub
    Private Sub txtReferenciaPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaPartida.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarPartida()
        End Select
    End Sub
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIvaPartida.SelectedIndexChanged
        lbtipoIvaPartida.Text = ivaTipo(txtIvaPartida.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
    End Sub
    ''' <summary>
    ''' Enter saves the partida. A typed "." is swallowed and replaced by a "," through SendKeys.
    ''' Any other key outside digits, separators, minus and backspace is discarded.
    ''' </summary>
    Private Sub txtCantidadPrecioPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadPartida.KeyPress, txtPrecioPartida.KeyPress
        If e.KeyChar = ChrW(13) Then
            gravarPartida()
            e.Handled = True
        End If
        ' Si el caracter pulsado es un punto
        If e.KeyChar = "." Then
            ' Evita que se escriba el punto
            e.Handled = True
            ' Envia una coma .
            SendKeys.Send(",")
        End If

        ' InStr returns 0 when the key is not in the allowed set.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            ' Devolver la entrada nula para que se ignore el keypress
            e.KeyChar = ""
        End If
    End Sub
    ''' <summary>
    ''' Same key handling as for quantity and price, applied to the discount box.
    ''' </summary>
    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtoPartida.KeyPress
        If e.KeyChar = ChrW(13) Then
            gravarPartida()
            e.Handled = True
        End If
        ' Si el caracter pulsado es un punto
        If e.KeyChar = "." Then
            ' Evita que se escriba el punto
            e.Handled = True
            ' Envia una coma .
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            ' Devolver la entrada nula para que se ignore el keypress
            e.KeyChar = ""
        End If
    End Sub
    ''' <summary>
    ''' The quantity, price and discount handlers recalculate on each key release, so the totals
    ''' follow the typing live.
    ''' </summary>
    Private Sub txtCantidadPartida_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCantidadPartida.KeyUp
        calcularPartida()
    End Sub
    Private Sub txtPrecioPartida_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPrecioPartida.KeyUp
        calcularPartida()
    End Sub
    Private Sub txtDtoPartida_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDtoPartida.KeyUp
        calcularPartida()
    End Sub
    ''' <summary>
    ''' Enter in the reference box saves the current partida.
    ''' </summary>
    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferenciaPartida.KeyPress
        If e.KeyChar = ChrW(13) Then
            gravarPartida()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Restarts the timer on every key, so the reference lookup runs once after typing pauses for
    ''' the timer interval, not on each keystroke.
    ''' </summary>
    Private Sub txtReferenciaPartida_KeyUp(sender As Object, e As KeyEventArgs) Handles txtReferenciaPartida.KeyUp
        tmBuscarPartida.Stop()
        tmBuscarPartida.Start()
    End Sub
    Private Sub tmBuscarPartida_Tick(sender As Object, e As EventArgs) Handles tmBuscarPartida.Tick
        ' Stopping first makes each pause trigger a single lookup.
        tmBuscarPartida.Stop()
        buscarPartidaReferencia()
    End Sub
    ''' <summary>
    ''' Looks up the typed reference in alm_productos and fills the concept, quantity 1, price and
    ''' IVA rate; only the first matching row is used.
    ''' </summary>
    Private Sub buscarPartidaReferencia()
        Dim dtProducto As DataTable = consultar("SELECT alm_productos.id, alm_productos.referencia, alm_productos.concepto, alm_productos.precio, alm_inventario.precioCompra, alm_productos.margen, alm_productos.tipoiva, alm_productos.tipo
FROM alm_productos LEFT JOIN alm_inventario ON alm_productos.id=alm_inventario.idproducto
WHERE alm_productos.referencia='" & txtReferenciaPartida.Text.Trim().Replace("\", "\\").Replace("'", "''") & "' ", bdEmpresaServer)
        If dtProducto.Rows.Count > 0 Then
            lbIdProducto.Text = 0
            ' Only products of type "Material" keep their id in lbIdProducto; any other type is
            ' saved with id 0.
            If dtProducto.Rows(0)("tipo") = "Material" Then
                lbIdProducto.Text = dtProducto.Rows(0)("id")
            End If
            txtConceptoPartida.Text = dtProducto.Rows(0)("concepto")
            txtCantidadPartida.Text = 1
            Dim precio As Decimal = 0
            If dtProducto.Rows(0)("tipo") = "Material" Then
                Dim precioCompra As Decimal = 0
                ' The LEFT JOIN yields a null precioCompra when there is no inventory row, and
                ' that case is treated as a cost of 0.
                If Not IsDBNull(dtProducto.Rows(0)("precioCompra")) Then
                    precioCompra = dtProducto.Rows(0)("precioCompra")
                End If
                Dim margen As Decimal = dtProducto.Rows(0)("margen")
                ' Sale price is cost plus margin percent. Example: cost 40 with margen 25 gives 40
                ' + 10 = 50.
                precio = precioCompra + ((precioCompra * margen) / 100)
            Else
                precio = dtProducto.Rows(0)("precio")
            End If
            txtPrecioPartida.Text = FormatNumber(precio)
            txtIvaPartida.Text = ivaValor(dtProducto.Rows(0)("tipoiva"), formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
            calcularPartida()
        Else
            lbIdProducto.Text = 0
            txtConceptoPartida.Text = ""
            txtCantidadPartida.Text = 1
            txtPrecioPartida.Text = ""
            txtIvaPartida.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
            calcularPartida()
        End If
    End Sub
    Private Sub lvPartidas_DoubleClick(sender As Object, e As EventArgs) Handles lvPartidas.DoubleClick
        ' Rows can only be opened for editing while chBloqueo is unchecked.
        If chBloqueo.Checked = False Then
            modificarPartida()
        End If
    End Sub
    ''' <summary>
    ''' Same save path as pressing Enter in the edit fields.
    ''' </summary>
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub

End Class
