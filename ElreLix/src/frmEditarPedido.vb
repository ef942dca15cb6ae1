''' <summary>
''' Edits one order in ing_pedidos and its lines in ing_pedidospartidas, reading and writing both
''' through consultar and execSql. A client is picked by CIF, by the F4 list or by creating it.
''' Lines are typed into the pnEditarPartida panel, and gravarPartida saves them. gravarPartida
''' first calls gravarPedido, so the header has an id in lbidPedido. It then inserts or updates the
''' line and calls cargarListaPartidas, which rebuilds both lists and writes the totals back to the
''' header. State is shared through hidden labels (lbidPedido, lbidcliente, lbidpartida,
''' lbIdProducto), and every date is built as txtFecha ("dd/MM") plus lbejercicio ("/yyyy").
''' </summary>
Public Class frmEditarPedido
    Dim actualizarProducto As Boolean

    ''' <summary>
    ''' F4 in the CIF box opens the same client list as the search button.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown

        Select Case e.KeyCode

            Case Keys.F4

                buscarListaClientes()

        End Select

    End Sub


    ''' <summary>
    ''' The list form is shown modally. Once it closes, cargarCliente reloads from whatever txtCif
    ''' then holds, and does nothing if the box is empty.
    ''' </summary>
    Sub buscarListaClientes()

        With frmListadoClientes
            .lbDestino.Text = "editarpedido"
            .ShowDialog()
        End With

        cargarCliente()

    End Sub

    ''' <summary>
    ''' The CIF is passed through letraCif before the lookup. Because this runs every time focus
    ''' leaves the box, a found client rebinds the commercial-name combo each time.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus

        txtCif.Text = letraCif(txtCif.Text)

        cargarCliente()

    End Sub

    ''' <summary>
    ''' Looks the client up by exact CIF. On a match it fills lbidcliente, the commercial-name
    ''' combo, the two address labels and the surcharge check, then moves focus to the add-line
    ''' button. On no match it offers to create the client. An empty CIF box skips everything.
    ''' </summary>
    Sub cargarCliente()

        If txtCif.Text <> "" Then

            Dim dtdatosCliente As DataTable
            ' Single quotes in the CIF are doubled so the SQL literal stays closed.
            dtdatosCliente = consultar("SELECT * FROM ing_clientes WHERE cif='" & Replace(txtCif.Text, "'", "''") & "'", bdEmpresaServer)

            If dtdatosCliente.Rows.Count <> 0 Then

                lbidcliente.Text = dtdatosCliente.Rows(0)("id")

                Dim dtNombresComercial As DataTable
                dtNombresComercial = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & dtdatosCliente.Rows(0)("id") & "", bdEmpresaServer)

                ' The combo lists this client's rows from ing_clientes_locales and uses their id
                ' as the value. gravarPedido stores that value as idclientelocal, and cargarPedido
                ' finds the client again through it.
                txtNombreComercial.DataSource = dtNombresComercial
                txtNombreComercial.ValueMember = "id"
                txtNombreComercial.DisplayMember = "nombrecomercial"

                lbCliente.Text = dtdatosCliente.Rows(0)("nombre")

                ' The address is rebuilt from empty on every load, and only non-empty parts are
                ' added. For example, via "C/", direccion "Mayor", numero "5", escalera "A", piso
                ' "2" and puerta "B" give "C/ Mayor, 5 Esc:A - 2B".
                lbdireccion.Text = ""
                lbPoblacion.Text = ""
                If dtdatosCliente.Rows(0)("via") <> "" Then

                    lbdireccion.Text = dtdatosCliente.Rows(0)("via")

                End If

                If dtdatosCliente.Rows(0)("direccion") <> "" Then

                    lbdireccion.Text = lbdireccion.Text & " " & dtdatosCliente.Rows(0)("direccion")

                End If

                If dtdatosCliente.Rows(0)("numero") <> "" Then

                    lbdireccion.Text = lbdireccion.Text & ", " & dtdatosCliente.Rows(0)("numero")

                End If


                If dtdatosCliente.Rows(0)("escalera") <> "" Then

                    lbdireccion.Text = lbdireccion.Text & " Esc:" & dtdatosCliente.Rows(0)("escalera")

                End If

                If dtdatosCliente.Rows(0)("piso") <> "" Then

                    lbdireccion.Text = lbdireccion.Text & " - " & dtdatosCliente.Rows(0)("piso")

                End If

                If dtdatosCliente.Rows(0)("puerta") <> "" Then

                    lbdireccion.Text = lbdireccion.Text & dtdatosCliente.Rows(0)("puerta")

                End If

                ' The second line joins postcode, town and "(province)", for example "28001 Madrid
                ' (Madrid)". The country is appended only when it is non-empty and not "ESPAÑA".
                If dtdatosCliente.Rows(0)("codigopostal") <> "" Then

                    lbPoblacion.Text = dtdatosCliente.Rows(0)("codigopostal")

                End If

                If dtdatosCliente.Rows(0)("poblacion") <> "" Then

                    lbPoblacion.Text = lbPoblacion.Text & " " & dtdatosCliente.Rows(0)("poblacion")

                End If

                If dtdatosCliente.Rows(0)("provincia") <> "" Then

                    lbPoblacion.Text = lbPoblacion.Text & " (" & dtdatosCliente.Rows(0)("provincia") & ")"

                End If

                If dtdatosCliente.Rows(0)("pais") <> "" And dtdatosCliente.Rows(0)("pais") <> "ESPAÑA" Then

                    lbPoblacion.Text = lbPoblacion.Text & " " & dtdatosCliente.Rows(0)("pais")

                End If


                lbCif.Text = dtdatosCliente.Rows(0)("cif")
                ' Setting Checked from code does not raise the Click event, so loading a client
                ' does not run chRecargo_Click or write the flag back.
                chRecargo.Checked = dtdatosCliente.Rows(0)("recargo")

                btnAñadirPartida.Focus()

            Else

                ' On Yes, frmEditarCliente opens with its vias and countries loaded and the typed
                ' CIF filled in.
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", vbInformation + vbYesNo, "Aviso") = vbYes Then

                    With frmEditarCliente

                        .cargarVias()
                        .cargarPaises()
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()

                    End With

                    ' This reload repeats the lookup. If the client still does not exist, the
                    ' question is asked again, so the cycle ends only when the client is found or
                    ' the user answers No.
                    cargarCliente()


                End If

            End If

        End If

    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click

        buscarListaClientes()

    End Sub

    ''' <summary>
    ''' Opens the panel for a new line. A client must be loaded first, because gravarPedido writes
    ''' lbidcliente into the header.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click

        If lbidcliente.Text = "" Then

            MsgBox("Ponga primero los datos del cliente", vbInformation, "Aviso")
            txtCif.Focus()
            Exit Sub

        End If


        ' The panel is placed at the top, and the list is moved down and disabled so no other line
        ' can be selected while editing.
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True

        ' limpiarPartida also empties lbidpartida, which sends the next gravarPartida down the
        ' INSERT branch.
        limpiarPartida()

        ' Moving the list from 41 to 61 and shrinking it from 229 to 209 keeps its bottom edge at
        ' 270, the same as in the normal layout restored by the cancel and edit-save paths.
        lvListado.Top = 61
        lvListado.Height = 209

        lvListado.Enabled = False

        txtReferenciaPartida.Focus()

        ' Both combos are filled for the order date before the default VAT is written into the VAT
        ' box.
        cargarIvasRetenciones()

        If frmPrincipal.lbTipoIva.Text <> "EXENTO" Then
            ' Unless the main form's VAT type is "EXENTO", the rate for that type on the order
            ' date becomes the default for the new line.
            txtIvaPartida.Text = ivaValor(frmPrincipal.lbTipoIva.Text, (formatoFechaDb(txtFecha.Text & lbejercicio.Text)))
        End If


    End Sub

    ''' <summary>
    ''' Both combos depend on the order date, so they are reloaded whenever the date changes or an
    ''' order is loaded. CDate throws if txtFecha plus lbejercicio is not a valid date;
    ''' txtFecha_LostFocus checks this before calling.
    ''' </summary>
    Sub cargarIvasRetenciones()


        CargarComboIvas(txtIvaPartida, CDate(txtFecha.Text & lbejercicio.Text), "")
        CargarComboRetenciones(txtRetPartida, CDate(txtFecha.Text & lbejercicio.Text))

    End Sub

    ''' <summary>
    ''' Closes the panel without saving and restores the list's normal position, height and enabled
    ''' state.
    ''' </summary>
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click

        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True

        pnEditarPartida.Visible = False
        ' The boxes are cleared so the next line opened does not keep these values where its own
        ' are zero; the selected line's id stays for Modify and Delete.
        Dim idPartida As String = lbidpartida.Text
        limpiarPartida()
        lbidpartida.Text = idPartida

    End Sub


    Friend Sub cargarSeriesReparto()

    End Sub
    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click

        modificarPartida()

    End Sub
    ''' <summary>
    ''' Loads the selected line into the panel. lbidpartida holds the id shown as the list item's
    ''' text, set by a click on the list. Zero amounts are not written, so those boxes keep whatever
    ''' they held before.
    ''' </summary>
    Sub modificarPartida()

        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea modificar", vbInformation, "Aviso")
            Exit Sub
        End If

        Dim dtpartida As DataTable
        dtpartida = consultar("SELECT * FROM ing_pedidospartidas WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)

        lbIdProducto.Text = dtpartida.Rows(0)("idproducto")
        txtReferenciaPartida.Text = dtpartida.Rows(0)("referencia")
        txtConceptoPartida.Text = dtpartida.Rows(0)("concepto")
        ' Setting quantity, price and discount raises TextChanged, so calcularPartida runs between
        ' these assignments. A non-zero discount recomputes the subtotal after the stored one is
        ' set. The stored total is set last, so it is the value that stays when it is non-zero.
        If dtpartida.Rows(0)("cantidad") <> 0 Then txtCantidadPartida.Text = FormatNumber(dtpartida.Rows(0)("cantidad"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        If dtpartida.Rows(0)("precio") <> 0 Then txtPrecioPartida.Text = FormatNumber(dtpartida.Rows(0)("precio"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        If dtpartida.Rows(0)("subtotal") <> 0 Then txtSubTotalPartida.Text = FormatNumber(dtpartida.Rows(0)("subtotal"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        If dtpartida.Rows(0)("dto") <> 0 Then txtDtoPartida.Text = FormatNumber(dtpartida.Rows(0)("dto"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        If dtpartida.Rows(0)("total") <> 0 Then txtTotalPartida.Text = FormatNumber(dtpartida.Rows(0)("total"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        If dtpartida.Rows(0)("iva") <> 0 Then txtIvaPartida.Text = dtpartida.Rows(0)("iva")
        If dtpartida.Rows(0)("retencion") <> 0 Then txtRetPartida.Text = dtpartida.Rows(0)("retencion")


        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True

        lvListado.Top = 61
        lvListado.Height = 209

        lvListado.Enabled = False

        ' Focus goes to the quantity box, where Enter saves the line back through gravarPartida.
        txtCantidadPartida.Focus()


    End Sub
    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click

        gravarPartida()

    End Sub
    ''' <summary>
    ''' Saves the line in the panel. It writes the header first, inserts the line when lbidpartida
    ''' is empty and updates it otherwise, then reloads the list and totals and saves the header
    ''' again. Any amount box left empty is stored as 0.
    ''' </summary>
    Sub gravarPartida()

        Dim ref() As String
        ' Only the part before the first dot is stored as the reference, so "ABC.01" is saved as
        ' "ABC".
        ref = Split(txtReferenciaPartida.Text, ".")

        ' For a new order, this call creates the header and fills lbidPedido, which the INSERT
        ' below uses as idpedido.
        gravarPedido()

        ' Val turns an empty lbIdProducto into 0, so a line typed without choosing a catalogue
        ' product gets idproducto 0 in the INSERT.
        Dim pidproducto As Integer = Val(lbIdProducto.Text)
        Dim preferencia As String = ref(0)
        Dim pconcepto As String = txtConceptoPartida.Text

        Dim pcantidad As Double = 0
        Try
            ' If the quantity cannot be parsed, the method returns with a message without saving
            ' the line, even though the header has already been written.
            If txtCantidadPartida.Text <> "" Then pcantidad = txtCantidadPartida.Text
        Catch ex As Exception
            MsgBox("La cantidad no es válida", MsgBoxStyle.Information, "Aviso")
            txtCantidadPartida.Focus()
            Exit Sub
        End Try

        Dim pprecio As Double = 0
        If txtPrecioPartida.Text <> "" Then pprecio = txtPrecioPartida.Text

        Dim psubtotal As Double = 0
        If txtSubTotalPartida.Text <> "" Then psubtotal = txtSubTotalPartida.Text

        Dim pdto As Double = 0
        If txtDtoPartida.Text <> "" Then pdto = txtDtoPartida.Text

        Dim ptotal As Double = 0
        If txtTotalPartida.Text <> "" Then ptotal = txtTotalPartida.Text
        Dim piva As Double = 0
        If txtIvaPartida.Text <> "" Then piva = txtIvaPartida.Text

        Dim pretencion As Double = 0
        If txtRetPartida.Text <> "" Then pretencion = txtRetPartida.Text

        ' lbidpartida decides between insert and update. It is filled by a click on the list and
        ' emptied by limpiarPartida.
        If lbidpartida.Text = "" Then

            ' The VAT amount is total × VAT / 100, and the withholding amount is stored negated.
            ' For a total of 33,75 with VAT 21 and withholding 15, that gives 7,0875 and -5,0625.
            ' The header totals add these amounts together.
            execSql("INSERT INTO ing_pedidospartidas (idpedido, idproducto, referencia, concepto, " &
                    " cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                    "VALUES(" & lbidPedido.Text & ", " & pidproducto & ", " &
                    " '" & Replace(preferencia, "'", "''") & "', '" & Replace(pconcepto, "'", "''") & "', " &
                    "'" & formatoDecimalDb(pcantidad) & "', '" & formatoDecimalDb(pprecio) & "', " &
                    "'" & formatoDecimalDb(psubtotal) & "', " &
                    "'" & formatoDecimalDb(pdto) & "', '" & formatoDecimalDb(ptotal) & "', " &
                    "'" & formatoDecimalDb(piva) & "', " &
                    "'" & formatoDecimalDb(ptotal * piva / 100) & "', '" & formatoDecimalDb(pretencion) & "', " &
                    "'" & formatoDecimalDb(-(ptotal * pretencion / 100)) & "')", bdEmpresaServer)

            'ALMACEN
            modAlmacen.guardarProducto(preferencia, pconcepto, "", formatoDecimalDb(pprecio), lbtipoIvaPartida.Text,
                            lbTipoRetencionPartida.Text, (txtFecha.Text & lbejercicio.Text), "Material", "Uds.")

        Else

            ' When an existing line is saved, the panel closes and the list returns to its normal
            ' layout. After an insert the panel stays open for the next line.
            lvListado.Top = 41
            lvListado.Height = 229
            lvListado.Enabled = True

            pnEditarPartida.Visible = False

            ' The UPDATE rewrites every column of the line, including both amounts, which are
            ' recomputed from the current total, VAT and withholding.
            execSql("UPDATE ing_pedidospartidas SET idproducto=" & lbIdProducto.Text & ", referencia='" & Replace(preferencia, "'", "''") & "', " &
                    "concepto='" & Replace(pconcepto, "'", "''") & "',  " &
                    "cantidad='" & formatoDecimalDb(pcantidad) & "', " &
                    "precio='" & formatoDecimalDb(pprecio) & "', " &
                    "subtotal='" & formatoDecimalDb(psubtotal) & "', " &
                    "dto='" & formatoDecimalDb(pdto) & "', " &
                    "total='" & formatoDecimalDb(ptotal) & "', " &
                    "iva='" & formatoDecimalDb(piva) & "', " &
                    "cuotaiva='" & formatoDecimalDb(ptotal * piva / 100) & "', " &
                    "retencion='" & formatoDecimalDb(pretencion) & "', " &
                    "cuotaretencion='" & formatoDecimalDb(-(ptotal * pretencion / 100)) & "' " &
                    "WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)

        End If

        ' The list and totals are reloaded before the boxes are cleared. Clearing also empties
        ' lbidpartida, so the next Enter inserts a new line.
        cargarListaPartidas()
        limpiarPartida()

        ' This second call rewrites the header fields and its sincronizado timestamp after the
        ' totals have been stored.
        gravarPedido()

        txtReferenciaPartida.Focus()

    End Sub

    ''' <summary>
    ''' Rebuilds the line list ordered by orden and then id, groups the totals by VAT and
    ''' withholding rate into lvTotales, adds the surcharge when chRecargo is checked, and writes
    ''' the order's base, VAT, surcharge, withholding and total to ing_pedidos.
    ''' </summary>
    Sub cargarListaPartidas()


        Dim dtPartidas As DataTable
        dtPartidas = consultar("SELECT * FROM ing_pedidospartidas WHERE idpedido=" & lbidPedido.Text & " " &
                               "ORDER BY orden, id", bdEmpresaServer)


        lvListado.Items.Clear()
        ' Each list item's text is the line id, which lvListado_Click, the delete button and the
        ' closing handler rely on. The columns follow it as concept, quantity, price, subtotal,
        ' discount, total, VAT and withholding, and a zero is shown blank.
        For i As Integer = 0 To dtPartidas.Rows.Count - 1

            lvListado.Items.Add(dtPartidas.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(dtPartidas.Rows(i)("concepto"))
            If dtPartidas.Rows(i)("cantidad") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPartidas.Rows(i)("cantidad"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            If dtPartidas.Rows(i)("precio") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPartidas.Rows(i)("precio"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If

            If dtPartidas.Rows(i)("subtotal") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPartidas.Rows(i)("subtotal"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If dtPartidas.Rows(i)("dto") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPartidas.Rows(i)("dto"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
            If dtPartidas.Rows(i)("total") <> 0 Then
                lvListado.Items(i).SubItems.Add(FormatNumber(dtPartidas.Rows(i)("total"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If


            If dtPartidas.Rows(i)("iva") <> 0 Then
                lvListado.Items(i).SubItems.Add(dtPartidas.Rows(i)("iva"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If


            If dtPartidas.Rows(i)("retencion") <> 0 Then
                lvListado.Items(i).SubItems.Add(dtPartidas.Rows(i)("retencion"))
            Else
                lvListado.Items(i).SubItems.Add("")
            End If
        Next

        ' Scrolls to the last line. With no lines the index is -1, and the resulting exception is
        ' swallowed.
        Try
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        Catch ex As Exception

        End Try


        Dim dtTotales As DataTable
        ' Produces one row per VAT and withholding pair of this order, highest VAT first. Lines at
        ' 21 % and 10 % with no withholding give two rows.
        dtTotales = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, " &
                              "retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idpedido " &
                              "FROM ing_pedidospartidas  " &
                              "GROUP BY iva, retencion, idpedido " &
                              "HAVING idpedido=" & lbidPedido.Text & " ORDER BY iva DESC", bdEmpresaServer)

        lvTotales.Items.Clear()
        Dim pbaseImponible As Double
        Dim piva As Double
        Dim pcuotaiva As Double
        Dim precargo As Double
        Dim pcuotaRecargo As Double
        Dim pretencion As Double
        Dim pcuotaretencion As Double

        ' The surcharge rate and amount are set only in the chRecargo branches, so they stay 0 for
        ' every row when the box is unchecked.
        Dim sumarecargo As Double
        Dim sumatotal As Double

        For i As Integer = 0 To dtTotales.Rows.Count - 1

            If dtTotales.Rows(i)("SumaDetotal") <> 0 Then
                ' Converting FormatNumber's text back to Double rounds to the regional number of
                ' decimals. With two decimals, a VAT sum of 7,0875 becomes 7,09 in this table.
                pbaseImponible = FormatNumber(dtTotales.Rows(i)("SumaDetotal"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            Else
                pbaseImponible = 0
            End If
            If dtTotales.Rows(i)("iva") <> 0 Then
                piva = CDbl(dtTotales.Rows(i)("iva"))
            Else
                piva = 0
            End If
            If dtTotales.Rows(i)("SumaDecuotaiva") <> 0 Then
                pcuotaiva = FormatNumber(dtTotales.Rows(i)("SumaDecuotaiva"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            Else
                pcuotaiva = 0
            End If

            ' The surcharge rate comes from recargoValor for the row's VAT rate and the order
            ' date. The amount is base × rate / 100, so a base of 100 at 5,2 gives 5,2.
            If chRecargo.Checked = True Then precargo = recargoValor(piva, formatoFechaDb(txtFecha.Text & lbejercicio.Text), 0)
            If chRecargo.Checked = True Then pcuotaRecargo = FormatNumber(pbaseImponible * precargo / 100, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            If dtTotales.Rows(i)("retencion") <> 0 Then
                pretencion = dtTotales.Rows(i)("retencion")
            Else
                pretencion = 0
            End If
            If dtTotales.Rows(i)("SumaDecuotaretencion") <> 0 Then
                pcuotaretencion = FormatNumber(dtTotales.Rows(i)("SumaDecuotaretencion"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            Else
                pcuotaretencion = 0
            End If


            ' The first column is the row's position i, not a database id.
            lvTotales.Items.Add(i)
            If pbaseImponible <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(pbaseImponible, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If piva <> 0 Then
                lvTotales.Items(i).SubItems.Add(piva)
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If pcuotaiva <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(pcuotaiva, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If precargo <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(precargo, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If pcuotaRecargo <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(pcuotaRecargo, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If pretencion <> 0 Then
                lvTotales.Items(i).SubItems.Add(pretencion)
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            If pcuotaretencion <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(pcuotaretencion, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If
            ' The row total is base + VAT + surcharge + withholding, and the withholding is
            ' already negative. For example, 100 + 21 + 5,2 - 15 = 111,2.
            If pbaseImponible + pcuotaiva + pcuotaRecargo + pcuotaretencion <> 0 Then
                lvTotales.Items(i).SubItems.Add(FormatNumber(pbaseImponible + pcuotaiva + pcuotaRecargo + pcuotaretencion, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            Else
                lvTotales.Items(i).SubItems.Add("")
            End If


            ' These running sums add up the rounded values of each row. sumatotal is shown as the
            ' order total, and sumarecargo is the only rounded figure written to the header.
            sumarecargo += pcuotaRecargo

            sumatotal = sumatotal + pbaseImponible + pcuotaiva + pcuotaRecargo + pcuotaretencion

        Next

        txtTotalPedido.Text = FormatNumber(sumatotal, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)


        ' The stored header takes its base, VAT and withholding from unrounded SQL sums, and its
        ' surcharge from the rounded loop above. When the order has no lines, the header is set to
        ' zero.
        Dim dtTotalesGuardar As DataTable
        dtTotalesGuardar = consultar("SELECT idpedido, Sum(total) AS SumaDetotal, Sum(cuotaiva) AS SumaDecuotaiva, " &
                    "Sum(cuotaretencion) AS SumaDecuotaretencion FROM ing_pedidospartidas " &
                    "GROUP BY idpedido HAVING idpedido=" & lbidPedido.Text & "", bdEmpresaServer)
        ' With no lines, the UPDATE below reads Rows(0) of an empty table. The exception is
        ' swallowed, so the zeros written here remain.
        If dtTotalesGuardar.Rows.Count = 0 Then
            execSql("UPDATE ing_pedidos SET base='" & formatoDecimalDb(0) & "', iva='" & formatoDecimalDb(0) & "', recargo='" & formatoDecimalDb(0) & "', retencion='" & formatoDecimalDb(0) & "', total='" & formatoDecimalDb(0) & "' WHERE id=" & lbidPedido.Text & "", bdEmpresaServer)
        End If

        Try

            execSql("UPDATE ing_pedidos SET " &
                    "base='" & formatoDecimalDb(dtTotalesGuardar.Rows(0)("SumaDetotal")) & "', " &
                    "iva='" & formatoDecimalDb(dtTotalesGuardar.Rows(0)("SumaDecuotaiva")) & "', " &
                    "recargo='" & formatoDecimalDb(sumarecargo) & "', " &
                    "retencion='" & formatoDecimalDb(dtTotalesGuardar.Rows(0)("SumaDecuotaretencion")) & "', " &
                    "total='" & formatoDecimalDb(dtTotalesGuardar.Rows(0)("SumaDetotal") +
                                dtTotalesGuardar.Rows(0)("SumaDecuotaiva") +
                                sumarecargo +
                                dtTotalesGuardar.Rows(0)("SumaDecuotaretencion")) & "' " &
                    "WHERE id=" & lbidPedido.Text & "", bdEmpresaServer)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Binds the activity combo to modFunciones_comunes.cargarActividades(False), values by id, and
    ''' selects the given activity. gravarPedido stores the selected value as idactividad.
    ''' </summary>
    Friend Sub cargarActividades(actividad As Integer)

        Dim dtactividad As DataTable
        dtactividad = modFunciones_comunes.cargarActividades(False)
        txtActividad.DataSource = dtactividad
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad

    End Sub


    ''' <summary>
    ''' Defaults the number to 1. Otherwise it takes the next number after the highest one in
    ''' ing_pedidos for the order date's year with an empty series, excluding rows flagged as
    ''' papelera. When there are no such rows, MAX is NULL, the assignment throws, and the number
    ''' stays at 1.
    ''' </summary>
    Friend Sub numeroPedido()

        txtNumero.Text = 1

        Try
            txtNumero.Text = consultar("SELECT MAX(numero)+1 maxNumero " &
                                       "FROM ing_pedidos " &
                                       "WHERE fecha BETWEEN '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-1' AND '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' " &
                                       "AND serie='' " &
                                       " AND papelera=0", bdEmpresaServer).Rows(0)("maxNumero")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears every box and id of the line editor. Clearing quantity, price and discount raises
    ''' calcularPartida, which leaves subtotal and total blank.
    ''' </summary>
    Sub limpiarPartida()

        lbIdProducto.Text = ""
        lbidpartida.Text = ""
        txtReferenciaPartida.Text = ""
        txtConceptoPartida.Text = ""
        txtCantidadPartida.Text = ""
        txtPrecioPartida.Text = ""
        txtSubTotalPartida.Text = ""
        txtDtoPartida.Text = ""
        txtTotalPartida.Text = ""

        txtIvaPartida.Text = ""

        txtRetPartida.Text = ""
        lbTipoRetencionPartida.Text = ""

    End Sub

    ''' <summary>
    ''' Enter saves the line. A typed dot is swallowed and a comma is sent in its place, so decimals
    ''' are entered with a comma. Any other character outside digits, dot, comma, minus and
    ''' Backspace is replaced by a null character.
    ''' </summary>
    Private Sub txtIvaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIvaPartida.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then

            gravarPartida()

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        ' InStr returns 0 when the typed character is not in the allowed set. The Enter key is not
        ' in that set either, so it is also blanked after the save.
        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then e.KeyChar = vbNullChar
    End Sub

    ''' <summary>
    ''' Keeps lbtipoIvaPartida in step with the chosen rate for the order date. The INSERT branch of
    ''' gravarPartida passes it to modAlmacen.guardarProducto.
    ''' </summary>
    Private Sub txtIvaPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtIvaPartida.SelectedIndexChanged
        lbtipoIvaPartida.Text = ivaTipo(txtIvaPartida.Text, (formatoFechaDb(txtFecha.Text & lbejercicio.Text)))
    End Sub

    Private Sub txtCantidadPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCantidadPartida.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then

            gravarPartida()
            e.Handled = True

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then e.KeyChar = vbNullChar
    End Sub


    ''' <summary>
    ''' The subtotal and total are recomputed on every keystroke in quantity, price or discount.
    ''' </summary>
    Private Sub txtCantidadPartida_TextChanged(sender As Object, e As EventArgs) Handles txtCantidadPartida.TextChanged

        calcularPartida()

    End Sub

    ''' <summary>
    ''' Recomputes the line as subtotal = quantity × price and total = subtotal less the discount
    ''' percentage. For example, 3 × 12,50 = 37,50, and with a 10 discount the total is 33,75. If
    ''' the quantity, price or discount text cannot be parsed, the existing figures are left unchanged.
    ''' </summary>
    Sub calcularPartida()

        Dim pcantidad As Double
        Dim pprecio As Double
        Dim pdto As Double
        Try
            If txtCantidadPartida.Text <> "" Then pcantidad = txtCantidadPartida.Text
            If txtPrecioPartida.Text <> "" Then pprecio = txtPrecioPartida.Text
            If txtDtoPartida.Text <> "" Then pdto = txtDtoPartida.Text
        Catch ex As Exception
            Exit Sub
        End Try

        Dim psubtotal As Double = pcantidad * pprecio
        Dim ptotal As Double = psubtotal - (psubtotal * pdto / 100)

        ' A zero result is shown as an empty box, matching how zeros appear in the list.
        If psubtotal <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(psubtotal, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Else
            txtSubTotalPartida.Text = ""
        End If
        If ptotal <> 0 Then
            txtTotalPartida.Text = FormatNumber(ptotal, , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Else
            txtTotalPartida.Text = ""
        End If

    End Sub

    Private Sub txtPrecioPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrecioPartida.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then

            gravarPartida()
            e.Handled = True

        End If
        ' "+" replaces the typed price with cambiarPrecioSinIva of the current price, VAT and
        ' withholding, and the "+" itself is not inserted. Changing the text then reruns
        ' calcularPartida.
        If e.KeyChar = "+" Then

            e.Handled = True
            Dim pprecio As Double = 0
            If txtPrecioPartida.Text <> "" Then pprecio = txtPrecioPartida.Text
            Dim piva As Double = 0
            If txtIvaPartida.Text <> "" Then piva = txtIvaPartida.Text
            Dim pret As Double = 0
            If txtRetPartida.Text <> "" Then pret = txtRetPartida.Text
            txtPrecioPartida.Text = FormatNumber(cambiarPrecioSinIva(pprecio, piva, pret), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

        End If

        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then e.KeyChar = vbNullChar
    End Sub

    Private Sub txtPrecioPartida_TextChanged(sender As Object, e As EventArgs) Handles txtPrecioPartida.TextChanged

        calcularPartida()

    End Sub

    Private Sub txtDtoPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtoPartida.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then

            gravarPartida()
            e.Handled = True

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then e.KeyChar = vbNullChar
    End Sub

    Private Sub txtDtoPartida_TextChanged(sender As Object, e As EventArgs) Handles txtDtoPartida.TextChanged

        calcularPartida()

    End Sub

    ''' <summary>
    ''' Creates or updates the order header from the form. The estado is "SERVIDO" or "PTE SERVIR"
    ''' from chServido, and an empty number is stored as 0. Both branches need lbidcliente, the
    ''' commercial-name combo and the activity combo to hold values. Totals are not touched here;
    ''' cargarListaPartidas writes them.
    ''' </summary>
    Sub gravarPedido()

        Dim pestado As String = "PTE SERVIR"
        If chServido.Checked = True Then pestado = "SERVIDO"

        Dim pnumero As Integer = 0
        If txtNumero.Text <> "" Then pnumero = txtNumero.Text

        If lbidPedido.Text = "" Then

            ' The new order's id is read back on the same connection as the insert. Every later
            ' statement on this form relies on it.
            lbidPedido.Text = consultar("INSERT INTO ing_pedidos(fecha, numero, serie, idcliente, " &
                    " idclientelocal, estado, idactividad, sincronizado)" &
                    "VALUES ('" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', " & pnumero & ", '" & Replace(txtSerie.Text, "'", "''") & "', " &
                    "" & lbidcliente.Text & ", " & CInt(txtNombreComercial.SelectedValue) & ", " &
                    "'" & pestado & "', " & txtActividad.SelectedValue & ", '" & formatoFechaHoraDb(Date.Now) & "'); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer).Rows(0)("MaxDeId")

        Else


            ' An existing order gets every header field rewritten and sincronizado set to the
            ' current time.
            execSql("UPDATE ing_pedidos SET fecha='" & formatoFechaDb(txtFecha.Text & lbejercicio.Text) & "', " &
                    " numero=" & pnumero & ", serie='" & Replace(txtSerie.Text, "'", "''") & "', " &
                    "idcliente=" & lbidcliente.Text & ", idclientelocal=" & CInt(txtNombreComercial.SelectedValue) & ", estado='" & pestado & "', " &
                    "idactividad=" & txtActividad.SelectedValue & ", " &
                    " sincronizado= '" & formatoFechaHoraDb(Date.Now) & "' " &
                    " WHERE id=" & lbidPedido.Text & "", bdEmpresaServer)

        End If

    End Sub

    ''' <summary>
    ''' Unless the order is locked, this saves the header when a total is shown, then stores each
    ''' line's current list position in orden so reorders made with Ctrl+Up or Ctrl+Down persist.
    ''' The form is disposed whether or not anything was saved.
    ''' </summary>
    Private Sub frmEditarPedido_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If chBloqueo.Checked = False Then

            If txtTotalPedido.Text <> "" Then

                gravarPedido()

            End If

            If lvListado.Items.Count > 0 Then

                frmProgreso.Show()

                Dim cuantos As Integer
                Dim jj As Integer = 0
                cuantos = lvListado.Items.Count

                frmProgreso.pbProceso.Maximum = cuantos

                Dim i As Integer = 0
                Dim orden As Integer = 1

                For i = 0 To cuantos - 1

                    ' orden is written as the 0-based position i. cargarListaPartidas sorts by
                    ' orden and then id, so the next load shows the same order.
                    execSql("UPDATE ing_pedidospartidas SET orden=" & i & " WHERE id=" & lvListado.Items(i).Text & "", bdEmpresaServer)

                    orden += 1

                    jj = jj + 1
                    frmProgreso.progreso(jj)

                Next

                frmProgreso.Close()

            End If

        End If

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Remembers the clicked line's id for Modify and Delete.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click

        lbidpartida.Text = lvListado.SelectedItems(0).Text

    End Sub

    ''' <summary>
    ''' Deletes the selected line after confirmation. The list and totals are reloaded and the
    ''' selection id cleared even when the user answers No.
    ''' </summary>
    Private Sub btnEliminarPartida_Click(sender As Object, e As EventArgs) Handles btnEliminarPartida.Click

        If lbidpartida.Text = "" Then

            MsgBox("Seleccione la partida que desea eliminar", vbInformation, "Aviso")
            Exit Sub

        End If

        If MsgBox("Seguro que desea eliminar la partida seleccionada", vbQuestion + vbYesNo, "Pregunta") = vbYes Then

            execSql("DELETE FROM ing_pedidospartidas WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)

        End If

        cargarListaPartidas()
        lbidpartida.Text = ""


    End Sub

    ''' <summary>
    ''' Loads an existing order whose id the caller has already put in lbidPedido. It fills the
    ''' number, series, date parts and status, finds the client through idclientelocal, then loads
    ''' the lines, totals and tax combos.
    ''' </summary>
    Public Sub cargarPedido()

        Dim dtPedidos As DataTable
        Dim dr As DataRow
        dtPedidos = consultar("SELECT * FROM ing_pedidos WHERE Id=" & lbidPedido.Text & "", bdEmpresaServer)
        dr = dtPedidos.Rows(0)

        If Not IsDBNull(dr.Item("numero")) Then txtNumero.Text = dr.Item("numero")
        If Not IsDBNull(dr.Item("serie")) Then txtSerie.Text = dr.Item("serie")

        ' The stored date is split into the "dd/MM" box and the "/yyyy" label, and every later
        ' date on the form is rebuilt by joining the two.
        txtFecha.Text = Format(CDate(dr.Item("fecha")), "dd/MM")
        lbejercicio.Text = "/" & Format(CDate(dr.Item("fecha")), "yyyy")

        ' Checking chServido from code raises CheckedChanged when the value changes, and that
        ' handler writes the estado and a new sincronizado timestamp to this order.
        If dr.Item("estado") = "SERVIDO" Then chServido.Checked = True
        If dr.Item("estado") = "PTE SERVIR" Then chServido.Checked = False

        ' pidcliente holds idclientelocal; the client's CIF is found by joining
        ' ing_clientes_locales to ing_clientes.
        Dim pidcliente As Integer = dr.Item("idclientelocal")

        Dim dtCliente As DataTable
        dtCliente = consultar("SELECT ing_clientes.* FROM ing_clientes_locales, ing_clientes WHERE ing_clientes_locales.idcliente= ing_clientes.id AND ing_clientes_locales.id=" & pidcliente & " ", bdEmpresaServer)

        txtCif.Text = dtCliente.Rows(0)("cif")
        ' cargarCliente sets chRecargo from the client before cargarListaPartidas runs, so the
        ' totals use that client's surcharge setting.
        cargarCliente()

        Try
            ' The commercial name saved with the order is reselected after cargarCliente rebinds
            ' the combo. A failure here is swallowed and leaves the combo's default choice.
            txtNombreComercial.SelectedValue = pidcliente
        Catch ex As Exception

        End Try

        cargarListaPartidas()
        cargarIvasRetenciones()

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick

        modificarPartida()

    End Sub

    ''' <summary>
    ''' Enter saves the line, and the dot is converted to a comma with the same character filter as
    ''' the other amount boxes.
    ''' </summary>
    Private Sub txtRetPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRetPartida.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then

            gravarPartida()
            e.Handled = True

        End If
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & vbBack, e.KeyChar) = 0 Then e.KeyChar = vbNullChar
    End Sub

    ''' <summary>
    ''' In the total box only Enter is handled; it saves the line, and no character filter applies.
    ''' </summary>
    Private Sub txtTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTotalPartida.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Then

            gravarPartida()
            e.Handled = True

        End If


    End Sub

    ''' <summary>
    ''' In the subtotal box only Enter is handled, to save the line.
    ''' </summary>
    Private Sub txtSubTotalPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubTotalPartida.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Then

            gravarPartida()
            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Accepts a day and month that form a valid date with the year in lbejercicio. Four digits
    ''' typed as ddMM get a slash inserted after the second character. If the text is still not a
    ''' date it is cleared, and the tax combos are not reloaded.
    ''' </summary>
    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus

        If txtFecha.Text <> "" Then

            If Not IsDate(txtFecha.Text & lbejercicio.Text) Then
                txtFecha.Text = Mid(txtFecha.Text, 1, 2) & "/" & Mid(txtFecha.Text, 3, 2)

                If Not IsDate(txtFecha.Text & lbejercicio.Text) Then
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtFecha.Text = ""
                    Exit Sub
                End If

            End If

            cargarIvasRetenciones()

        End If

    End Sub


    ''' <summary>
    ''' Saves the header unless the order is locked or shows no total, then prints it through
    ''' imprimirPedido with the order id.
    ''' </summary>
    Private Sub btmImprimir_Click(sender As Object, e As EventArgs) Handles btmImprimir.Click


        If chBloqueo.Checked = False Then

            If txtTotalPedido.Text <> "" Then

                gravarPedido()

            End If

        End If

        imprimirPedido(lbidPedido.Text, 1)


    End Sub

    Private Sub txtRetPartida_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtRetPartida.SelectedIndexChanged
        lbTipoRetencionPartida.Text = retencionTipo(txtRetPartida.Text, (formatoFechaDb(txtFecha.Text & lbejercicio.Text)))
    End Sub

    ''' <summary>
    ''' Saves the header under the same conditions as printing, then asks for a file name that
    ''' defaults to "Pedido Num. " plus the order number. Cancelling the dialog stops before any PDF
    ''' is made.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

        If chBloqueo.Checked = False Then

            If txtTotalPedido.Text <> "" Then

                gravarPedido()

            End If
        End If


        Dim pEnlace As String = ""

        With sfdPdf

            .Filter = ""
            .Title = "Impresion de Pedido en PDF"
            .FileName = "Pedido Num. " & txtNumero.Text

            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            If .FileName <> "" Then

                pEnlace = .FileName

            End If

        End With


        ' ".pdf" is appended by this code to whatever name the dialog returned.
        pdfPedido(lbidPedido.Text, pEnlace & ".pdf", "Guardar")

    End Sub

    Private Sub txtReferenciaPartida_KeyDown(sender As Object, e As KeyEventArgs) Handles txtReferenciaPartida.KeyDown

        Select Case e.KeyCode

            Case Keys.F4

                buscarProducto()

        End Select

    End Sub

    ''' <summary>
    ''' Fills the line from the first product whose reference starts with the typed text. It sets
    ''' the concept, price, discount, VAT (blank when 0) and withholding for the order date, then
    ''' applies this client's own price and discount when ing_clientes_productos has one. With no
    ''' match, the product fields are cleared.
    ''' </summary>
    Sub productoReferencia()

        actualizarProducto = True

        Try

            Dim dtProducto As DataTable
            Dim dr As DataRow

            ' LIKE with a trailing % is a prefix match, so "AB" also matches "ABC". There is no
            ' ORDER BY, so which match comes first is left to the database.
            dtProducto = consultar("SELECT * FROM alm_productos WHERE referencia LIKE '" & Replace(txtReferenciaPartida.Text, "'", "''") & "%' " &
                                            " AND papelera=0", bdEmpresaServer)

            dr = dtProducto.Rows(0)

            Dim pPrecio As Double = dr.Item("precio")

            lbIdProducto.Text = dr.Item("id")
            txtConceptoPartida.Text = dr.Item("concepto")
            txtPrecioPartida.Text = FormatNumber(dr.Item("precio"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            txtDtoPartida.Text = ""
            If dr.Item("dto") <> 0 Then
                txtDtoPartida.Text = dr.Item("dto")
            End If

            Dim pipIva As String = ivaValor(dr.Item("tipoiva"), (formatoFechaDb(txtFecha.Text & lbejercicio.Text)))

            If CDbl(pipIva) = 0 Then
                pipIva = ""
            End If

            txtIvaPartida.Text = pipIva

            txtRetPartida.Text = retencionValor(dr.Item("tiporetencion"), (formatoFechaDb(txtFecha.Text & lbejercicio.Text)))

            ' When the client has no special price, Rows(0) throws. The inner Catch swallows it,
            ' so the catalogue price and discount stay.
            Try

                Dim dtPrecios As DataTable
                Dim dr2 As DataRow
                dtPrecios = consultar("SELECT ing_clientes_productos.id, ing_clientes_productos.idproducto, alm_productos.referencia, " &
                                                    "alm_productos.concepto, ing_clientes_productos.precio, ing_clientes_productos.dto " &
                                                    "FROM ing_clientes_productos " &
                                                    "JOIN alm_productos ON ing_clientes_productos.idproducto=alm_productos.id " &
                                                    "WHERE idcliente=" & lbidcliente.Text & " " &
                                                    "And idproducto=" & lbIdProducto.Text & "", bdEmpresaServer)

                dr2 = dtPrecios.Rows(0)
                txtPrecioPartida.Text = FormatNumber(dr2.Item("precio"), , TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                txtDtoPartida.Text = dr2.Item("dto")

            Catch ex As Exception
            End Try

        Catch ex As Exception

            lbIdProducto.Text = ""
            txtConceptoPartida.Text = ""
            txtPrecioPartida.Text = ""
            txtDtoPartida.Text = ""

        End Try

    End Sub

    Private Sub txtReferenciaPartida_TextChanged(sender As Object, e As EventArgs) Handles txtReferenciaPartida.TextChanged

    End Sub

    ''' <summary>
    ''' Leaving the reference box moves focus to the quantity when a product concept was found, and
    ''' otherwise to the concept for manual entry.
    ''' </summary>
    Private Sub txtReferenciaPartida_LostFocus(sender As Object, e As EventArgs) Handles txtReferenciaPartida.LostFocus
        If txtConceptoPartida.Text <> "" Then
            txtCantidadPartida.Focus()
            Exit Sub
        End If

        txtConceptoPartida.Focus()
    End Sub

    Private Sub btnBuscarPartida_Click(sender As Object, e As EventArgs) Handles btnBuscarPartida.Click

        buscarProducto()

    End Sub

    ''' <summary>
    ''' Opens the product list with a comma-separated list of tabs built from the company flags. All
    ''' three flags give "tpServicios,tpMateriales,tpMaquinaria". Only the materials tab also widens
    ''' two columns and loads groups. Afterwards focus goes back to the reference when a concept was
    ''' filled, or to the concept box otherwise.
    ''' </summary>
    Private Sub buscarProducto()

        With frmListaProductos
            .lbDestino.Text = "editarpedido"

            Dim pTipo As String = ""

            If RWEMPRESA("almServicios") Then
                pTipo = pTipo & "tpServicios"
            End If
            If RWEMPRESA("almMateriales") Then
                If pTipo <> "" Then pTipo = pTipo & ","
                pTipo = pTipo & "tpMateriales"
                .lvMateriales.Columns(2).Width = 200
                .lvMateriales.Columns(3).Width = 420
                .cargarGrupos()
            End If
            If RWEMPRESA("almMaquinaria") Then
                If pTipo <> "" Then pTipo = pTipo & ","
                pTipo = pTipo & "tpMaquinaria"
            End If

            .tabActivos(pTipo)
            .cargarListado()
            .ShowDialog()

        End With


        If txtConceptoPartida.Text <> "" Then

            txtReferenciaPartida.Focus()

            txtReferenciaPartida.Text = txtReferenciaPartida.Text
            ' Puts the caret at the end of the reference text.
            txtReferenciaPartida.SelectionStart = txtReferenciaPartida.Text.Length


        Else

            txtConceptoPartida.Focus()

        End If

    End Sub

    ''' <summary>
    ''' A user click stores the surcharge flag on the client record itself, so it carries over to
    ''' that client's other orders. The totals are then recalculated when any are shown.
    ''' </summary>
    Private Sub chRecargo_Click(sender As Object, e As EventArgs) Handles chRecargo.Click

        execSql("UPDATE ing_clientes SET" &
        " recargo=" & chRecargo.Checked & " " &
        " WHERE id=" & lbidcliente.Text & "", bdEmpresaServer)

        If lvTotales.Items.Count <> 0 Then
            cargarListaPartidas()
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the quantity. Any other key resets the counter to 0 and starts the
    ''' timer, so the product search waits for a pause in typing instead of running on every
    ''' keystroke.
    ''' </summary>
    Private Sub txtReferenciaPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReferenciaPartida.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Then

            txtCantidadPartida.Focus()
            e.Handled = True

        Else

            lbTiempoBusquedaProducto.Text = 0
            tmBusqueda.Start()

        End If

    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick

        ' Each tick adds one to the counter label. Its TextChanged handler checks whether the
        ' counter has reached the search threshold.
        lbTiempoBusquedaProducto.Text = CDbl(lbTiempoBusquedaProducto.Text) + 1

    End Sub

    Private Sub lbTiempoBusquedaProducto_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusquedaProducto.TextChanged
        ' Three ticks after the last key the timer stops and the reference is looked up. A key
        ' pressed before then sets the counter back to 0.
        If CDbl(lbTiempoBusquedaProducto.Text) = 3 Then
            tmBusqueda.Stop()
            productoReferencia()
        End If
    End Sub


    ''' <summary>
    ''' Locking disables the three group boxes. Closing, printing and saving to PDF also skip saving
    ''' the header while the order is locked.
    ''' </summary>
    Private Sub chBloqueoPedido_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Select Case chBloqueo.Checked
            Case True
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                GroupBox3.Enabled = False
            Case False
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                GroupBox3.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Updates the caption and colour, then writes the new estado and a sincronizado timestamp
    ''' straight to the order identified by lbidPedido. This runs for changes made from code as well
    ''' as by the user.
    ''' </summary>
    Private Sub chFacturado_CheckedChanged(sender As Object, e As EventArgs) Handles chServido.CheckedChanged

        Dim pservido As String = ""

        If chServido.Checked = True Then
            chServido.Text = "Servido"
            chServido.ForeColor = Color.PaleGreen
            pservido = "SERVIDO"
        End If

        If chServido.Checked = False Then
            chServido.Text = "Pte de SERVIR"
            chServido.ForeColor = Color.LightYellow
            pservido = "PTE SERVIR"
        End If


        execSql("UPDATE ing_pedidos SET estado='" & pservido & "', " &
            " sincronizado= '" & formatoFechaHoraDb(Date.Now) & "' " &
            "WHERE id=" & lbidPedido.Text & "", bdEmpresaServer)

    End Sub

    ''' <summary>
    ''' Ctrl+Up and Ctrl+Down move the selected line, and only when there are at least two lines.
    ''' The first function stops the move at the top or bottom, and the second gives the target
    ''' index.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        If lvListado.Items.Count > 1 Then

            Select Case e.KeyData
                Case (Keys.Control Or Keys.Up)
                    MoverSeleccion(Function(index) index = 0, Function(index) index - 1)
                Case (Keys.Control Or Keys.Down)
                    MoverSeleccion(Function(index) index = lvListado.Items.Count - 1, Function(index) index + 1)
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Moves the selected item by removing it and reinserting it at the new index. For example, the
    ''' item at index 2 moved up is reinserted at 1. Only the list changes here; the new order is
    ''' written to orden when the form closes.
    ''' </summary>
    Private Sub MoverSeleccion(validacion As Func(Of Integer, Boolean), operacion As Func(Of Integer, Integer))

        If lvListado.SelectedItems.Count = 0 Then Return
        Dim partidaSeleccionada As ListViewItem = lvListado.SelectedItems(0)

        If validacion(partidaSeleccionada.Index) Then Exit Sub

        Dim indice As Integer = operacion(partidaSeleccionada.Index)

        lvListado.Items.RemoveAt(partidaSeleccionada.Index)
        lvListado.Items.Insert(indice, partidaSeleccionada)

        lvListado.Focus()

        lvListado.Items(indice).Selected = True

    End Sub

    Private Sub frmEditarPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub lbTiempoBusquedaProducto_Click(sender As Object, e As EventArgs) Handles lbTiempoBusquedaProducto.Click

    End Sub
End Class
