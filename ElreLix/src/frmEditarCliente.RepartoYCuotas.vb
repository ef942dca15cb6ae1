' Keeps a client editing form's tabs in step with the user's input: reservations, payment terms
' and bank account, delivery addresses, recurring fees and products. Most tabs hold their data as
' rows in ListViews, where fixed subitem positions stand for fields, so the methods that fill,
' edit and clear a list must agree on the same column numbers. Editing mostly goes through modal
' dialogs (the default instances of frmEditarLocalCliente, frmEditarCuota and frmListadoDatos),
' which this form fills from the selected row before showing. While lbid is empty, typing in the
' main address fields keeps row 0 of the delivery list mirrored by rebuilding it on each change.
' Pressing Enter in most text boxes saves through gravarCliente, and apostrophes are swallowed
' there.
Partial Public Class frmEditarCliente
    Inherits System.Windows.Forms.Form


#Region "Reservas"

    ''' <summary>
    ''' Lists every reservation in which the client in lbid appears as a guest, ordered by arrival
    ''' date. Val turns a blank or non-numeric lbid into 0, so the query still runs.
    ''' </summary>
    Private Sub cargarReservas()
        Dim rs As DataTable = consultar("SELECT hpd_reservas.id, hpd_reservas.fecha, hpd_reservas.numero, hpd_reservas.cliente, hpd_habitaciones.nombre habitacion, hpd_reservas.entrada, hpd_reservas.salida, hpd_reservas.checkin, hpd_reservas.checkout, hpd_reservas.idfactura, hpd_reservas.idmediador, hpd_reservas.idVinculo, hpd_huespedes.idcliente
FROM hpd_reservas
JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id
JOIN hpd_huespedes ON hpd_reservas.id=hpd_huespedes.idreserva
WHERE hpd_huespedes.idcliente=" & Val(lbid.Text) & " AND hpd_reservas.idcliente<>0 AND hpd_reservas.papelera=0 
ORDER BY hpd_reservas.entrada", bdEmpresaServer)
        ' The list is cleared and then gets exactly one item per row in query order, which is why
        ' Items.Item(I) below always points at the item just added for row I.
        lvReservas.Items.Clear()
        For I As Integer = 0 To rs.Rows.Count - 1
            ' A reservation linked to another shows the linked id in the first column rather than
            ' its own id.
            If rs.Rows(I).Item("idVinculo") = 0 Then
                lvReservas.Items.Add(rs.Rows(I).Item("id"))
            Else
                lvReservas.Items.Add(rs.Rows(I).Item("idVinculo"))
            End If
            lvReservas.Items.Item(I).SubItems.Add(rs.Rows(I).Item("numero"))
            lvReservas.Items.Item(I).SubItems.Add(rs.Rows(I).Item("cliente"))
            lvReservas.Items.Item(I).SubItems.Add(rs.Rows(I).Item("habitacion"))
            lvReservas.Items.Item(I).SubItems.Add(rs.Rows(I).Item("entrada"))
            lvReservas.Items.Item(I).SubItems.Add(rs.Rows(I).Item("salida"))

            'FACTURADA
            Dim factura As String = "x"
            ' The invoiced column shows "x" only when idfactura is nonzero.
            If rs.Rows(I).Item("idfactura") = 0 Then factura = ""
            lvReservas.Items.Item(I).SubItems.Add(factura)

            Dim strCheckin As String = rs.Rows(I).Item("checkin")
            Dim strCheckout As String = rs.Rows(I).Item("checkout")

            'COLOR DEL LVELEMENTO
            Dim colorFila As Color = Color.OrangeRed
            'es RESERVA DE MEDIADOR
            If rs.Rows(I).Item("idmediador") <> 0 Then colorFila = Color.DeepSkyBlue

            ' The first true case wins. Check-in done but no check-out gives yellow, and both done
            ' gives green-yellow, overriding the mediator blue. Any other mix, including check-out
            ' without check-in, keeps the base colour: orange-red, or blue for a mediator booking.
            Select Case True
                Case strCheckin <> "0:00:00" AndAlso strCheckout = "0:00:00"
                    colorFila = Color.Yellow
                Case strCheckin <> "0:00:00" AndAlso strCheckout <> "0:00:00"
                    colorFila = Color.GreenYellow
            End Select
            lvReservas.Items.Item(I).BackColor = colorFila

        Next
    End Sub


#End Region

#Region "tabFrmaPago"


    ''' <summary>
    ''' Hands the payment-method combo and the related panels, account boxes and instalment fields
    ''' to seleccionarFormaPago, together with the value 150.
    ''' </summary>
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        '-----------------------------------------------------------
        'si la celccion FORMA PAGO tiene PLAZOS
        '-----------------------------------------------------------
        seleccionarFormaPago(txtFormaPago, pnPlazos, pnIbam, chImprIbam, 150, txtPlazos, txtCcc1, txtCcc2, txtCcc3, txtCcc4, txtCcc5, txtCcc6)
    End Sub

    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged
        ' Passes the instalment count and the four instalment boxes to cambiarNumeroPlazos
        ' whenever the count changes.
        cambiarNumeroPlazos(txtPlazos, txtPlazo1, txtPlazo2, txtPlazo3, txtPlazo4)
    End Sub

    ''' <summary>
    ''' When the bank-code box loses focus, ibanCcc gets the first box's current text and the other
    ''' five boxes joined together, and its result replaces the first box. The bank name is then
    ''' looked up by that code.
    ''' </summary>
    Private Sub txtCcc2_LostFocus(sender As Object, e As EventArgs) Handles txtCcc2.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
        ' Cleared first, so a code with no match leaves the name blank. The lookup then throws on
        ' Rows(0) and the empty Catch ignores it.
        txtNombreBanco.Text = ""
        Try
            ' Backslashes and single quotes in the code are escaped before it is placed inside the
            ' SQL string literal.
            txtNombreBanco.Text = consultar("SELECT * FROM bancos WHERE codigo='" & Replace(Replace(Trim(txtCcc2.Text), "\", "\\"), "'", "''") & "'", bdComunServer).Rows(0).Item("banco")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtCcc3_LostFocus(sender As Object, e As EventArgs) Handles txtCcc3.LostFocus
        ' Each later account box repeats the same ibanCcc recalculation of the first box on losing
        ' focus.
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc4_LostFocus(sender As Object, e As EventArgs) Handles txtCcc4.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc5_LostFocus(sender As Object, e As EventArgs) Handles txtCcc5.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc6_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc6.KeyUp
    End Sub
    Private Sub txtCcc6_LostFocus(sender As Object, e As EventArgs) Handles txtCcc6.LostFocus
        txtCcc1.Text = ibanCcc(txtCcc1.Text, txtCcc2.Text & txtCcc3.Text & txtCcc4.Text & txtCcc5.Text & txtCcc6.Text)
    End Sub

    Private Sub txtCcc1_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc1.KeyUp
        ' Each box takes four characters. Once it holds four, focus jumps to the next box, running
        ' from txtCcc1 through to txtCcc6.
        If Len(txtCcc1.Text) = 4 Then txtCcc2.Focus()
    End Sub
    Private Sub txtCcc2_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc2.KeyUp
        If Len(txtCcc2.Text) = 4 Then txtCcc3.Focus()
    End Sub
    Private Sub txtCcc3_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc3.KeyUp
        If Len(txtCcc3.Text) = 4 Then txtCcc4.Focus()
    End Sub
    Private Sub txtCcc4_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc4.KeyUp
        If Len(txtCcc4.Text) = 4 Then txtCcc5.Focus()
    End Sub
    Private Sub txtCcc5_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCcc5.KeyUp
        If Len(txtCcc5.Text) = 4 Then txtCcc6.Focus()
    End Sub
#End Region

    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs)
        ' Opens the shared listing form as a modal dialog, with lbDestino telling it which caller
        ' it serves.
        Dim fila As frmListadoDatos = My.Forms.frmListadoDatos
        fila.lbDestino.Text = "editarcliente"
        fila.ShowDialog()
    End Sub

#Region "Reparto"

    ''' <summary>
    ''' A typed "." is suppressed and a comma is sent in its place, so decimals are entered with a
    ''' comma. The "." in the allowed list never gets through, because it is already handled above.
    ''' </summary>
    Private Sub txtIncrementoNormales_KeyPress(sender As Object, e As KeyPressEventArgs)

        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Anything other than digits, ".", ",", "-" or backspace (Chr(8)) is turned into Chr(0)
        ' and never reaches the box.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)
    End Sub

    Private Sub txtIncrementoMinis_KeyPress(sender As Object, e As KeyPressEventArgs)
        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = Chr(0)

    End Sub


    Private Sub btnAñadirReparto_Click(sender As Object, e As EventArgs) Handles btnAñadirReparto.Click
        ' An address can only be added once a CIF has been entered.
        If txtCif.Text = "" Then Exit Sub
        ' Opens the address editor in "nueva" mode with its street-type and country lists loaded
        ' and the country preset. The editor does all the work with the entered data.
        With frmEditarLocalCliente
            .lbAccion.Text = "nueva"
            .cargarVias()
            .cargarPaises()
            .txtpais.Text = "ESPAÑA"
            .ShowDialog()
        End With

    End Sub


    ''' <summary>
    ''' Every main-address field change goes through añadirPrimerReparto, so row 0 of the delivery
    ''' list follows the form as the user types.
    ''' </summary>
    Private Sub txtVia_SelectedIndexChanged(sender As Object, e As EventArgs)
        añadirPrimerReparto()
    End Sub

    Private Sub txtDireccion_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion.TextChanged
        añadirPrimerReparto()
    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        añadirPrimerReparto()
    End Sub

    Private Sub txtEsc_TextChanged(sender As Object, e As EventArgs) Handles txtEsc.TextChanged
        añadirPrimerReparto()
    End Sub

    Private Sub txtPiso_TextChanged(sender As Object, e As EventArgs) Handles txtPiso.TextChanged
        añadirPrimerReparto()
    End Sub

    Private Sub txtPuerta_TextChanged(sender As Object, e As EventArgs) Handles txtPuerta.TextChanged
        añadirPrimerReparto()
    End Sub

    Private Sub txtMunicipio_TextChanged(sender As Object, e As EventArgs) Handles txtMunicipio.TextChanged
        añadirPrimerReparto()
    End Sub

    Private Sub txtProvincia_TextChanged(sender As Object, e As EventArgs) Handles txtProvincia.TextChanged
        añadirPrimerReparto()
    End Sub


    Private Sub txtTelefono_TextChanged(sender As Object, e As EventArgs) Handles txtTelefono.TextChanged
        añadirPrimerReparto()
    End Sub


    Private Sub txtTelefono2_TextChanged(sender As Object, e As EventArgs) Handles txtTelefono2.TextChanged
        añadirPrimerReparto()
    End Sub


    Private Sub txtFax_TextChanged(sender As Object, e As EventArgs) Handles txtFax.TextChanged
        añadirPrimerReparto()
    End Sub


    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged
        añadirPrimerReparto()
    End Sub

    Private Sub añadirPrimerReparto()
        ' Runs only while lbid is empty and a CIF is present. Once lbid holds a value, the
        ' delivery list is no longer overwritten from the main fields.
        If lbid.Text <> "" Or txtCif.Text = "" Then Exit Sub

        Dim txtNombreComercial As String = Me.txtNombreComercial.Text
        Dim txtDireccion As String
        Dim txtVia As String = Me.txtVia.Text
        Dim txtDirecc As String = Me.txtDireccion.Text
        Dim txtNumero As String = Me.txtNumero.Text
        Dim txtEsc As String = Me.txtEsc.Text
        Dim txtPiso As String = Me.txtPiso.Text
        Dim txtPuerta As String = Me.txtPuerta.Text
        Dim txtCp As String = Me.txtCp.Text
        Dim txtMunicipio As String = Me.txtMunicipio.Text
        Dim txtProvincia As String = Me.txtProvincia.Text
        Dim txtPais As String = Me.txtPais.Text
        Dim txtTelefono As String = Me.txtTelefono.Text
        Dim txtTelefono2 As String = Me.txtTelefono2.Text
        Dim txtFax As String = Me.txtFax.Text
        Dim txtEmail As String = Me.txtEmail.Text

        ' Column 2 of a delivery row holds this one-line address built from the separate fields,
        ' while columns 3–16 keep each field on its own.
        txtDireccion = formatoDireccionLarga(txtVia, txtDirecc, txtNumero, txtEsc, txtPiso, txtPuerta, txtCp, txtMunicipio, txtProvincia)

        '1CREAR EL PRIMER REPARTO
        If lvReparto.Items.Count = 0 Then
            ' Column layout: text 0 left empty, 1 trade name, 2 full address, 3 street type, 4
            ' street, 5 number, 6 staircase, 7 floor, 8 door, 9 postcode, 10 town, 11 province, 12
            ' country, 13–14 phones, 15 fax, 16 email. modificarDireccionReparto and
            ' btnEliminarReparto use the same positions.
            With lvReparto
                .Items.Add("")
                .Items(0).SubItems.Add(txtNombreComercial)
                .Items(0).SubItems.Add(txtDireccion)
                .Items(0).SubItems.Add(txtVia)
                .Items(0).SubItems.Add(txtDirecc)
                .Items(0).SubItems.Add(txtNumero)
                .Items(0).SubItems.Add(txtEsc)
                .Items(0).SubItems.Add(txtPiso)
                .Items(0).SubItems.Add(txtPuerta)
                .Items(0).SubItems.Add(txtCp)
                .Items(0).SubItems.Add(txtMunicipio)
                .Items(0).SubItems.Add(txtProvincia)
                .Items(0).SubItems.Add(txtPais)
                .Items(0).SubItems.Add(txtTelefono)
                .Items(0).SubItems.Add(txtTelefono2)
                .Items(0).SubItems.Add(txtFax)
                .Items(0).SubItems.Add(txtEmail)
            End With
        Else
            'MODIFICAR EL PRIMER REPARTO
            With lvReparto

                ' Row 0 already exists here, so only its texts are overwritten in the same column
                ' order. No new row is added, however many times the fields change.
                .Items(0).SubItems(1).Text = txtNombreComercial
                .Items(0).SubItems(2).Text = txtDireccion
                .Items(0).SubItems(3).Text = txtVia
                .Items(0).SubItems(4).Text = txtDirecc
                .Items(0).SubItems(5).Text = txtNumero
                .Items(0).SubItems(6).Text = txtEsc
                .Items(0).SubItems(7).Text = txtPiso
                .Items(0).SubItems(8).Text = txtPuerta
                .Items(0).SubItems(9).Text = txtCp
                .Items(0).SubItems(10).Text = txtMunicipio
                .Items(0).SubItems(11).Text = txtProvincia
                .Items(0).SubItems(12).Text = txtPais
                .Items(0).SubItems(13).Text = txtTelefono
                .Items(0).SubItems(14).Text = txtTelefono2
                .Items(0).SubItems(15).Text = txtFax
                .Items(0).SubItems(16).Text = txtEmail
            End With
        End If

    End Sub

    ''' <summary>
    ''' Adds each non-empty part with its own separator. Example: via "CALLE", direccion "MAYOR",
    ''' numero "5", cp "28001", municipio "MADRID", provincia "MADRID" gives "CALLE MAYOR, 5 - 28001
    ''' MADRID (MADRID) ", keeping the trailing space. If every part is empty, nothing is ever
    ''' appended and the result is Nothing.
    ''' </summary>
    Private Function formatoDireccionLarga(via As String, direccion As String, numero As String, esc As String, piso As String, puerta As String, cp As String, municipio As String, provincia As String) As String
        Dim txtDireccion As String
        If via <> "" Then txtDireccion &= via & " "
        If direccion <> "" Then txtDireccion &= direccion
        If numero <> "" Then txtDireccion &= ", " & numero & " "
        If esc <> "" Then txtDireccion &= esc & " "
        If piso <> "" Then txtDireccion &= piso & " "
        If puerta <> "" Then txtDireccion &= puerta & " "
        If cp <> "" Then txtDireccion &= "- " & cp & " "
        If municipio <> "" Then txtDireccion &= municipio & " "
        If provincia <> "" Then txtDireccion &= "(" & provincia & ") "

        Return txtDireccion

    End Function

    Private Sub btnModificarReparto_Click(sender As Object, e As EventArgs) Handles btnModificarReparto.Click
        modificarDireccionReparto()
    End Sub

    Private Sub modificarDireccionReparto()
        ' Works on the first selected row only. With nothing selected it does nothing.
        If lvReparto.SelectedIndices.Count = 0 Then Exit Sub

        Dim fila As Integer = lvReparto.SelectedIndices(0)
        ' Fills the address editor from the row's columns 1 and 3–16 in "modificar" mode. Column
        ' 2, the built full address, is not passed.
        With frmEditarLocalCliente

            .lbAccion.Text = "modificar"
            .cargarVias()
            .cargarPaises()

            .txtNombreComercial.Text = lvReparto.Items(fila).SubItems(1).Text
            .txtVia.Text = lvReparto.Items(fila).SubItems(3).Text
            .txtDireccion.Text = lvReparto.Items(fila).SubItems(4).Text
            .txtNumero.Text = lvReparto.Items(fila).SubItems(5).Text
            .txtEsc.Text = lvReparto.Items(fila).SubItems(6).Text
            .txtPiso.Text = lvReparto.Items(fila).SubItems(7).Text
            .txtPuerta.Text = lvReparto.Items(fila).SubItems(8).Text
            .txtCp.Text = lvReparto.Items(fila).SubItems(9).Text
            .txtMunicipio.Text = lvReparto.Items(fila).SubItems(10).Text
            .txtProvincia.Text = lvReparto.Items(fila).SubItems(11).Text
            .txtpais.Text = lvReparto.Items(fila).SubItems(12).Text
            .txtTelefono.Text = lvReparto.Items(fila).SubItems(13).Text
            .txtTelefono2.Text = lvReparto.Items(fila).SubItems(14).Text
            .txtFax.Text = lvReparto.Items(fila).SubItems(15).Text
            .txtEmail.Text = lvReparto.Items(fila).SubItems(16).Text

            .ShowDialog()
        End With

    End Sub


    Private Sub btnEliminarReparto_Click(sender As Object, e As EventArgs) Handles btnEliminarReparto.Click
        ' Needs a selected row and a Yes answer before anything changes.
        If lvReparto.SelectedIndices.Count = 0 Then Exit Sub
        If MsgBox("Seguro que quieres eliminar la direccion de reparto seleccionada", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            Dim fila As Integer = lvReparto.SelectedIndices(0)


            ' Blanks columns 1–16 but keeps the row itself, so the other rows keep their
            ' positions. If row 0 is cleared while lbid is empty, the next change to a main field
            ' fills it again.
            With lvReparto
                .Items(fila).SubItems(1).Text = ""
                .Items(fila).SubItems(2).Text = ""
                .Items(fila).SubItems(3).Text = ""
                .Items(fila).SubItems(4).Text = ""
                .Items(fila).SubItems(5).Text = ""
                .Items(fila).SubItems(6).Text = ""
                .Items(fila).SubItems(7).Text = ""
                .Items(fila).SubItems(8).Text = ""
                .Items(fila).SubItems(9).Text = ""
                .Items(fila).SubItems(10).Text = ""
                .Items(fila).SubItems(11).Text = ""
                .Items(fila).SubItems(12).Text = ""
                .Items(fila).SubItems(13).Text = ""
                .Items(fila).SubItems(14).Text = ""
                .Items(fila).SubItems(15).Text = ""
                .Items(fila).SubItems(16).Text = ""
            End With


        End If
    End Sub

    Private Sub lvReparto_DoubleClick(sender As Object, e As EventArgs) Handles lvReparto.DoubleClick
        modificarDireccionReparto()
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs)
        añadirPrimerReparto()
    End Sub

    Private Sub txtNombreComercial_TextChanged(sender As Object, e As EventArgs) Handles txtNombreComercial.TextChanged
        añadirPrimerReparto()
    End Sub

    Private Sub txtNombreComercial_GotFocus(sender As Object, e As EventArgs) Handles txtNombreComercial.GotFocus
        If txtNombreComercial.Text <> "" Then Exit Sub
        ' Offers the full personal name as a default trade name, but only when the box is empty.
        ' Trim removes the outer spaces left by missing parts, while an inner gap stays doubled:
        ' "ANA", "", "GOMEZ" gives "ANA  GOMEZ".
        txtNombreComercial.Text = (txtNombre.Text & " " & txtApellido1.Text & " " & txtApellido2.Text).Trim
    End Sub

    Private Sub txtNombreComercial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNombreComercial.KeyPress
        ' Enter saves the client instead of adding a character, and an apostrophe is dropped.
        If e.KeyChar = vbCr Then
            gravarCliente()
            e.Handled = True
        End If
        If CStr(e.KeyChar) = "'" Then
            e.Handled = True
            SendKeys.Send("")
        End If
    End Sub
    Private Sub txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTelefono2.KeyPress, txtFax.KeyPress, txtEmail.KeyPress, txtTelefono.KeyPress,
        txtPuerta.KeyPress, txtProvincia.KeyPress, txtMunicipio.KeyPress, txtCp.KeyPress, txtPiso.KeyPress, txtEsc.KeyPress, txtNumero.KeyPress,
        txtDireccion.KeyPress, txtCif.KeyPress, txtApellido2.KeyPress, txtApellido1.KeyPress, txtNombre.KeyPress, txtVia.KeyPress, txtRuta.KeyPress,
        txtFechaExpedicion.KeyPress, txtSoporteDocumento.KeyPress
        ' The same rule covers the personal, address, contact and document fields: Enter calls
        ' gravarCliente and the key is marked handled, and an apostrophe is swallowed.
        If e.KeyChar = vbCr Then
            gravarCliente()
            e.Handled = True
        End If
        If CStr(e.KeyChar) = "'" Then
            e.Handled = True
            SendKeys.Send("")
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the mirrored first delivery row whenever txtRuta's text changes.
    ''' </summary>
    Private Sub txtPais_TextChanged(sender As Object, e As EventArgs) Handles txtRuta.TextChanged
        añadirPrimerReparto()
    End Sub

#End Region


    Private Sub btnBuscarDato_Click(sender As Object, e As EventArgs) Handles btnBuscarDato.Click
        Dim fila As frmListadoDatos = My.Forms.frmListadoDatos
        fila.lbDestino.Text = "editarCliente"
        ' ShowDialog blocks, so buscarDato runs only after the listing closes, and focus then
        ' moves to the trade-name box.
        fila.ShowDialog()

        buscarDato()
        txtNombreComercial.Focus()

    End Sub

#Region "Cuotas"

    Private Sub btnAñadirCuota_Click(sender As Object, e As EventArgs) Handles btnAñadirCuota.Click
        ' Prepares the fee dialog for a new entry: activities, the VAT and withholding lists valid
        ' today, the company's default VAT type from frmPrincipal resolved to today's rate, today
        ' as the next date in dd/MM/yyyy, and a monthly period.
        With frmEditarCuota
            .cargarActividades()
            CargarComboIvas(.txtIva, Date.Now, "")
            .txtIva.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(Date.Now))
            CargarComboRetenciones(.txtRet, Date.Now)
            .txtProximo.Text = Format(Date.Now, "dd/MM/yyyy")
            .txtPeriodicidad.Text = "MENSUAL"
            .ShowDialog()
        End With
    End Sub

    Private Sub btnModificarCuota_Click(sender As Object, e As EventArgs) Handles btnModificarCuota.Click
        modificarCuota()
    End Sub

    Sub modificarCuota()
        If lvCuotas.SelectedIndices.Count = 0 Then
            Exit Sub
        End If
        Dim fila As Integer = lvCuotas.SelectedIndices(0)
        With frmEditarCuota
            ' lbFila passes the row index so the dialog knows which fee row it is editing.
            .lbFila.Text = fila
            .cargarActividades()
            CargarComboIvas(.txtIva, Date.Now, "")
            CargarComboRetenciones(.txtRet, Date.Now)
            ' Fee columns: 1 reference, 2 concept, 3 quantity, 4 price, 5 discount, 6 period, 7
            ' next date, 8 end of validity, 9 VAT type, 10 withholding type, 11 activity id.
            .txtActividad.SelectedValue = lvCuotas.Items(fila).SubItems(11).Text
            .txtReferencia.Text = lvCuotas.Items(fila).SubItems(1).Text
            .txtConcepto.Text = lvCuotas.Items(fila).SubItems(2).Text
            .txtCantidad.Text = lvCuotas.Items(fila).SubItems(3).Text
            .txtPrecio.Text = lvCuotas.Items(fila).SubItems(4).Text
            .txtDto.Text = lvCuotas.Items(fila).SubItems(5).Text
            ' calcularPartida is called after quantity, price and discount are set, so it works
            ' from the selected row's values.
            .calcularPartida()
            .txtPeriodicidad.Text = lvCuotas.Items(fila).SubItems(6).Text
            .txtProximo.Text = lvCuotas.Items(fila).SubItems(7).Text
            .txtFinVigencia.Text = lvCuotas.Items(fila).SubItems(8).Text
            ' The stored VAT and withholding types go into labels, and the boxes show the rates
            ' that ivaValor and retencionValor give for those types on today's date.
            .lbtipoIva.Text = lvCuotas.Items(fila).SubItems(9).Text
            .txtIva.Text = ivaValor(lvCuotas.Items(fila).SubItems(9).Text, formatoFechaDb(Date.Now))
            .lbTipoRetencion.Text = lvCuotas.Items(fila).SubItems(10).Text
            .txtRet.Text = retencionValor(lvCuotas.Items(fila).SubItems(10).Text, formatoFechaDb(Date.Now))
            .ShowDialog()
        End With

    End Sub

    Private Sub lvCuotas_DoubleClick(sender As Object, e As EventArgs) Handles lvCuotas.DoubleClick
        modificarCuota()
    End Sub

    Private Sub btnEliminarCuota_Click(sender As Object, e As EventArgs) Handles btnEliminarCuota.Click
        eliminarCuota()
    End Sub

    Private Sub eliminarCuota()
        Dim pregunta As Integer
        If lvCuotas.SelectedIndices.Count = 0 Then
            Exit Sub
        End If
        pregunta = MsgBox("¿Esta seguro que quiere borrar la cuota seleccionada?", vbInformation + vbYesNo, "Aviso")
        If pregunta = vbYes Then
            ' Unlike delivery addresses, a fee row is removed outright after confirmation, so the
            ' rows below it move up by one.
            Dim fila As Integer = lvCuotas.SelectedItems(0).Index
            lvCuotas.Items.RemoveAt(fila)
            lvCuotas.Refresh()
        End If
    End Sub
#End Region


    Private Sub frmEditarCliente_Load(sender As Object, e As EventArgs)

        ' The three optional tabs are taken out and only the enabled ones are added back. Re-added
        ' tabs go to the end in the order stay, products, notifications, whatever the designer
        ' order was.
        With tcCliente.TabPages
            .Remove(tpNotificaciones)
            .Remove(tpProductos)
            .Remove(tpEstancia)
            ' The stay tab needs both the user's hospitality permission and the company's
            ' hospitality module.
            If RWUSUARIOACTIVO("permisoHospedaje") <> 0 AndAlso RWEMPRESA("modHospedaje") Then .Add(tpEstancia)
            If RWEMPRESA("almMateriales") OrElse RWEMPRESA("almMaquinaria") Then .Add(tpProductos)
            If RWEMPRESA("notificaciones_clientes") Then .Add(tpNotificaciones)

        End With

        ' The sales-staff group is shown only when the company has the HR module.
        If RWEMPRESA("modrrhh") Then
            gbComerciales.Visible = True
        End If

        txtCif.Select()

    End Sub

    Private Sub btnAñadirProducto_Click(sender As Object, e As EventArgs) Handles btnAñadirProducto.Click
        ' lbAccionProducto tells the shared edit panel whether it is creating or changing a
        ' product.
        lbAccionProducto.Text = "nueva"
        pnEditarproducto.Visible = True
        pnEditarproducto.Top = 0
        ' The product list is disabled while the panel is open, so the selection cannot change
        ' during an edit.
        lvProductos.Enabled = False
        txtReferenciaProducto.Focus()
    End Sub

    Private Sub btnModificarProducto_Click(sender As Object, e As EventArgs) Handles btnModificarProducto.Click
        modificarProducto()
    End Sub

    Private Sub modificarProducto()
        If lvProductos.SelectedIndices.Count = 0 Then Exit Sub
        lbAccionProducto.Text = "modificar"
        pnEditarproducto.Visible = True
        pnEditarproducto.Top = 0
        With lvProductos
            ' Column 1 of a product row holds its id and goes into lbIdProducto. Columns 2–5 fill
            ' reference, concept, price and discount.
            lbIdProducto.Text = .Items(.SelectedIndices(0)).SubItems(1).Text
            txtReferenciaProducto.Text = .Items(.SelectedIndices(0)).SubItems(2).Text
            txtConceptoProducto.Text = .Items(.SelectedIndices(0)).SubItems(3).Text
            txtPrecioProducto.Text = .Items(.SelectedIndices(0)).SubItems(4).Text
            txtDtoProducto.Text = .Items(.SelectedIndices(0)).SubItems(5).Text

        End With
        lvProductos.Enabled = False
    End Sub

    Private Sub btnCancelarProducto_Click(sender As Object, e As EventArgs) Handles btnCancelarProducto.Click
        cancelarProducto()
    End Sub

End Class
