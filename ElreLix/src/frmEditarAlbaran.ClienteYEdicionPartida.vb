' Handles choosing the customer of a delivery note and editing its lines. The customer is looked
' up by CIF: F4 or the search button opens the customer list, and leaving the CIF box loads the
' customer's branches and fills the address labels, offering to create a customer who is missing.
' Line editing shares pnEditarPartida and lbidpartida. Adding opens an empty panel, modifying
' fills it from the stored row, and accepting inserts when lbidpartida is empty and updates
' otherwise. A line can only be added once lbidcliente holds a customer id.
Partial Public Class frmEditarAlbaran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only F4 is handled here; every other key reaches the box unchanged.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub
    Public Sub buscarListaClientes()
        With frmListadoClientes
            ' The list form gets this marker in lbDestino before it is shown modally, on its
            ' default instance.
            .lbDestino.Text = "editaralbaran"
            .ShowDialog()
        End With

    End Sub
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        ' The CIF is rewritten by letraCif before the lookup, so the query uses the rewritten
        ' value.
        txtCif.Text = letraCif(txtCif.Text)

        cargarCliente()
    End Sub
    Public Sub cargarCliente()
        ' An empty CIF does nothing, so the labels keep whatever customer was loaded before.
        If txtCif.Text <> "" Then
            ' Single quotes are doubled so the CIF can sit inside the SQL literal; if several rows
            ' share the CIF, only the first is used.
            Dim tblcliente As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & Replace(txtCif.Text, "'", "''") & "'", bdEmpresaServer)
            If tblcliente.Rows.Count <> 0 Then
                Dim rowCliente As DataRow = tblcliente.Rows(0)

                lbidcliente.Text = rowCliente("id")
                ' The branch combo lists each branch by nombrecomercial and uses its id as the
                ' value.
                Dim tblSucursales As DataTable = consultar("SELECT * FROM ing_clientes_locales WHERE idcliente=" & rowCliente("id") & "", bdEmpresaServer)
                txtNombreComercial.DataSource = tblSucursales
                txtNombreComercial.ValueMember = "id"
                txtNombreComercial.DisplayMember = "nombrecomercial"
                lbCliente.Text = rowCliente("nombre") & " " & rowCliente("apellido1") & " " & rowCliente("apellido2")

                ' The address is built only from the parts that are not empty. For example, via
                ' "C/", direccion "Mayor", numero "5", piso "2" and puerta "A" give "C/ Mayor, 5 -
                ' 2A".
                lbdireccion.Text = ""
                If rowCliente("via") <> "" Then
                    lbdireccion.Text = rowCliente("via")
                End If

                If rowCliente("direccion") <> "" Then
                    lbdireccion.Text += " " & rowCliente("direccion")
                End If

                If rowCliente("numero") <> "" Then
                    lbdireccion.Text += ", " & rowCliente("numero")
                End If

                If rowCliente("escalera") <> "" Then
                    lbdireccion.Text += " Esc:" & rowCliente("escalera")
                End If

                If rowCliente("piso") <> "" Then
                    lbdireccion.Text += " - " & rowCliente("piso")
                End If

                If rowCliente("puerta") <> "" Then
                    lbdireccion.Text += rowCliente("puerta")
                End If

                ' Postal code, town and province are joined the same way, for example "28001
                ' Madrid (Madrid)".
                lbPoblacion.Text = ""
                If rowCliente("codigopostal") <> "" Then
                    lbPoblacion.Text = rowCliente("codigopostal")

                End If

                If rowCliente("poblacion") <> "" Then
                    lbPoblacion.Text += " " & rowCliente("poblacion")
                End If


                If rowCliente("provincia") <> "" Then
                    lbPoblacion.Text += " (" & rowCliente("provincia") & ")"
                End If

                ' The country is appended only when it is set and is not ESPAÑA.
                If rowCliente("pais") <> "" And rowCliente("pais") <> "ESPAÑA" Then
                    lbPoblacion.Text += " " & rowCliente("pais")
                End If

                lbCif.Text = rowCliente("cif")

                chRecargo.Checked = rowCliente("recargo")


                ' Once the customer is loaded, focus moves to adding a line.
                btnAñadirPartida.Focus()
            Else
                ' When the customer is missing, the edit-customer form opens with defaults and the
                ' typed CIF. After it closes, cargarCliente runs again, so a saved customer loads
                ' and an unsaved one brings this question back until the user answers No.
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso") = MsgBoxResult.Yes Then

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
    ''' The number is one more than the highest non-deleted number in the same series and calendar
    ''' year. The year comes from the date made by appending lbejercicio to txtFecha.
    ''' </summary>
    Public Sub numeroAlbaran()
        ' The number starts at 1, and any exception in the lookup leaves it at 1.
        txtNumero.Text = 1
        Try
            txtNumero.Text = consultar("SELECT MAX(numero)+1 maxNumero FROM ing_albaranes " &
                                       "WHERE fecha BETWEEN '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-1' AND '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' AND serie='" & Replace(txtSerie.Text, "'", "''") & "'  AND papelera=0", bdEmpresaServer).Rows(0).Item("maxNumero")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    ''' <summary>
    ''' A line can only be added after a customer is loaded.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", MsgBoxStyle.Information, "Aviso")
            txtCif.Focus()
            Exit Sub
        Else
            ' The panel opens at the top, and the list is moved down to 61 and shrunk to 209. It
            ' is also disabled so no row can be picked while editing. Cancel and update put back
            ' 41 and 229, and both layouts end at 270.
            pnEditarPartida.Top = 0
            pnEditarPartida.Visible = True
            limpiarPartida()
            lvListado.Top = 61
            lvListado.Height = 209
            lvListado.Enabled = False
            txtReferenciaPartida.Focus()
            ' The VAT and withholding combos are loaded for the document date before the default
            ' VAT is set.
            cargarIvasRetenciones()

            ' The default VAT comes from the main form's type for the document date; with EXENTO
            ' the box is left as limpiarPartida set it.
            If frmPrincipal.lbTipoIva.Text <> "EXENTO" Then
                txtIvaPartida.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both combos are filled for the same date, built from txtFecha and lbejercicio.
    ''' </summary>
    Public Sub cargarIvasRetenciones()
        CargarComboIvas(txtIvaPartida, CDate(txtFecha.Text & lbejercicio.Text), "")
        CargarComboRetenciones(txtRetPartida, CDate(txtFecha.Text & lbejercicio.Text))
    End Sub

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

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    ''' <summary>
    ''' A line must be selected first; its stored row is then read by id.
    ''' </summary>
    Public Sub modificarPartida()
        If lbidpartida.Text = "" Then
            MsgBox("Seleccione la partida que desea modificar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        Else
            Dim rowPartida As DataRow = consultar("SELECT * FROM ing_albaranespartidas WHERE id=" & lbidpartida.Text & "", bdEmpresaServer).Rows(0)
            ' Null product or reference and zero amounts leave those boxes untouched, so the panel
            ' shows whatever they already held.
            If Not IsDBNull(rowPartida("idproducto")) Then
                lbIdProducto.Text = rowPartida("idproducto")
            End If

            If Not IsDBNull(rowPartida("referencia")) Then
                txtReferenciaPartida.Text = rowPartida("referencia")
            End If

            txtConceptoPartida.Text = rowPartida("concepto")
            If rowPartida("cantidad") <> 0 Then
                txtCantidadPartida.Text = FormatNumber(rowPartida("cantidad"))
            End If

            If rowPartida("precio") <> 0 Then
                txtPrecioPartida.Text = FormatNumber(rowPartida("precio"))
            End If

            If rowPartida("subtotal") <> 0 Then
                txtSubTotalPartida.Text = FormatNumber(rowPartida("subtotal"))
            End If

            If rowPartida("dto") <> 0 Then
                txtDtoPartida.Text = FormatNumber(rowPartida("dto"))
            End If

            If rowPartida("total") <> 0 Then
                txtTotalPartida.Text = FormatNumber(rowPartida("total"))
            End If


            If rowPartida("iva") <> 0 Then
                txtIvaPartida.Text = FormatNumber(rowPartida("iva"))
            End If
            If rowPartida("retencion") <> 0 Then
                ' The withholding is shown without FormatNumber, unlike the other amounts.
                txtRetPartida.Text = rowPartida("retencion")
            End If

            pnEditarPartida.Top = 0
            pnEditarPartida.Visible = True
            lvListado.Top = 61
            lvListado.Height = 209
            lvListado.Enabled = False
            ' Focus goes to the quantity, the usual field to change.
            txtCantidadPartida.Focus()

        End If
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub
    ''' <summary>
    ''' gravarAlbaran runs before the line is written and again after the list is reloaded.
    ''' </summary>
    Public Sub gravarPartida()

        ' Only the part of the reference before the first dot is stored; for example, "ABC.2" is
        ' saved as "ABC".
        Dim partes() As String = Split(txtReferenciaPartida.Text, ".")
        gravarAlbaran()
        Dim IdProducto As Integer = 0
        If lbIdProducto.Text <> "" Then
            IdProducto = CInt(lbIdProducto.Text)
        End If

        Dim referencia As String = partes(0)
        Dim concepto As String = txtConceptoPartida.Text
        Dim cantidad As Double = 0
        ' Empty boxes count as 0. Only an invalid quantity is reported, and it stops the save
        ' before the line is written.
        Try
            If txtCantidadPartida.Text <> "" Then
                cantidad = CDbl(txtCantidadPartida.Text)
            End If
        Catch ex As Exception
            MsgBox("La cantidad no es válida", MsgBoxStyle.Information, "Aviso")
            txtCantidadPartida.Focus()
            Exit Sub
        End Try

        Dim precio As Double = 0
        If txtPrecioPartida.Text <> "" Then
            precio = CDbl(txtPrecioPartida.Text)
        End If

        Dim subtotal As Double = 0
        If txtSubTotalPartida.Text <> "" Then
            subtotal = CDbl(txtSubTotalPartida.Text)
        End If

        Dim dto As Double = 0
        If txtDtoPartida.Text <> "" Then
            dto = CDbl(txtDtoPartida.Text)

        End If
        Dim total As Double = 0
        If txtTotalPartida.Text <> "" Then
            total = CDbl(txtTotalPartida.Text)
        End If

        Dim iva As Double = 0
        If txtIvaPartida.Text <> "" Then
            iva = CDbl(txtIvaPartida.Text)
        End If

        Dim ret As Double = 0
        If txtRetPartida.Text <> "" Then
            ret = CDbl(txtRetPartida.Text)
        End If

        If lbidpartida.Text = "" Then
            ' The VAT amount is total × iva / 100, and the withholding amount is stored negative.
            ' For example, total 200, iva 21 and ret 15 give cuotaiva 42 and cuotaretencion -30.
            ' The new line's id is read back on the same connection as the insert, so later saves
            ' update it instead of inserting again.
            lbidpartida.Text = consultar("INSERT INTO ing_albaranespartidas (idalbaran, idproducto,  referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                    "VALUES(" & lbidAlbaran.Text & ", " & IdProducto & ", '" & Replace(referencia, "'", "''") & "', '" & Replace(concepto, "'", "''") & "', '" & formatoDecimalDb(cantidad) & "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) & "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(total * iva / 100) & "', '" & formatoDecimalDb(ret) & "', '" & formatoDecimalDb(-(total * ret / 100)) & "'); SELECT LAST_INSERT_ID() AS MaxDeId", bdEmpresaServer).Rows(0)("MaxDeId")
            'guardar Producto
            modAlmacen.guardarProducto(referencia, concepto, "", formatoDecimalDb(precio), lbtipoIvaPartida.Text, lbTipoRetencionPartida.Text, CDate(txtFecha.Text & lbejercicio.Text), "Servicio", "Uds.")
        Else
            ' Updating closes the panel and restores the list; inserting keeps the panel open so
            ' the next line can be entered.
            lvListado.Top = 41
            lvListado.Height = 229
            lvListado.Enabled = True
            pnEditarPartida.Visible = False

            ' The VAT and withholding amounts use the same formulas as the insert.
            execSql("UPDATE ing_albaranespartidas SET idproducto=" & IdProducto & ",  referencia='" & Replace(referencia, "'", "''") & "', concepto='" & Replace(concepto, "'", "''") & "', cantidad='" & formatoDecimalDb(cantidad) & "', precio='" & formatoDecimalDb(precio) & "', subtotal='" & formatoDecimalDb(subtotal) & "', dto='" & formatoDecimalDb(dto) & "', total='" & formatoDecimalDb(total) & "', iva='" & formatoDecimalDb(iva) & "', cuotaiva='" & formatoDecimalDb(total * iva / 100) & "', retencion='" & formatoDecimalDb(ret) & "', cuotaretencion='" & formatoDecimalDb(-(total * ret / 100)) & "' WHERE id=" & lbidpartida.Text & "", bdEmpresaServer)
        End If

        'GUARDAR EN LISTADO CLIENTE_PRODUCTO
        If lbIdProducto.Text <> "" Then
            ' The typed price and discount are recorded for this customer only when the line is
            ' linked to a product.
            modClientes.guardarProducto(CInt(lbidcliente.Text), CInt(lbIdProducto.Text), precio, dto)
        End If


        ' The list is reloaded and the boxes cleared, then the document is saved again and focus
        ' returns to the reference for the next line.
        cargarListaPartidas()
        limpiarPartida()
        gravarAlbaran()
        txtReferenciaPartida.Focus()
    End Sub
End Class
