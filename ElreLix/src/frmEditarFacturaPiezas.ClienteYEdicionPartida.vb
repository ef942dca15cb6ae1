' Handles the customer and line-item side of the parts-invoice form: finding and loading a
' customer, numbering the invoice, splitting the invoice total into due dates, and adding or
' changing invoice lines. Loading a customer fills the payment-method, instalment and IBAN boxes,
' and changing the number of instalments rebuilds the due-date list from the invoice total and the
' per-instalment day offsets. Adding and modifying a line share one edit panel, which shrinks and
' disables the line list until accept or cancel restores it. Saving a line saves the invoice
' header first, then inserts or updates the line depending on whether lbidpieza is empty, reloads
' the list and saves the header again.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json
Imports System.Web
Imports System.Security.Cryptography
Imports System.Math
Imports Spire.Pdf
Imports Spire.Pdf.Security
Imports QRCoder
Imports System.Drawing.Imaging
Imports Renci.SshNet


Partial Public Class frmEditarFacturaPiezas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F4 in the CIF box opens the customer list, the same as the search button.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub
    ''' <summary>
    ''' Shows the customer list modally, then loads by id rather than by CIF, so the customer is
    ''' taken from lbidcliente as it stands after the dialog closes.
    ''' </summary>
    Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarFacturaPiezas"
            .ShowDialog()
        End With
        cargarCliente(True)
    End Sub
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente(False)
    End Sub
    ''' <summary>
    ''' When id is True the lookup uses lbidcliente, and nothing happens if that label is empty;
    ''' otherwise it uses the CIF typed in txtCif, which is first normalised by letraCif.
    ''' </summary>
    Sub cargarCliente(ByVal id As Boolean)
        Dim consulta As DataTable
        If id = True Then
            If lbidcliente.Text <> "" Then
                consulta = consultar("SELECT * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer)
            End If
        Else
            If txtCif.Text = "" Then Exit Sub
            txtCif.Text = letraCif(txtCif.Text)
            ' Backslashes and single quotes are doubled so the CIF can sit inside the quoted SQL
            ' literal.
            consulta = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("\", "\\").Replace("'", "''") & "'", bdEmpresaServer)
        End If
        If Not IsNothing(consulta) Then
            If consulta.Rows.Count Then
                lbidcliente.Text = consulta.Rows(0).Item("id")
                txtCif.Text = consulta.Rows(0).Item("cif")
                ' The display name joins nombre, apellido1 and apellido2 with single spaces.
                txtNombreCliente.Text = consulta.Rows(0).Item("nombre") & " " & consulta.Rows(0).Item("apellido1") & " " & consulta.Rows(0).Item("apellido2")
                ' Payment data is copied only when the customer has a payment method, so a
                ' customer without one leaves the current payment boxes untouched.
                If consulta.Rows(0).Item("formapago") <> "" Then
                    txtFormaPago.Text = consulta.Rows(0).Item("formapago")
                    txtPlazos.Value = consulta.Rows(0).Item("numpagos")
                    ' Errors while reading the four day offsets are ignored, and any offsets
                    ' already filled stay in place.
                    Try
                        txtPlazo1.Text = consulta.Rows(0).Item("pago1").ToString
                        txtPlazo2.Text = consulta.Rows(0).Item("pago2").ToString
                        txtPlazo3.Text = consulta.Rows(0).Item("pago3").ToString
                        txtPlazo4.Text = consulta.Rows(0).Item("pago4").ToString
                    Catch ex As Exception
                    End Try
                    ' The IBAN is split into six consecutive 4-character groups, characters 1–4,
                    ' 5–8 and so on up to 21–24.
                    txtCcc1.Text = Mid(consulta.Rows(0).Item("iban"), 1, 4)
                    txtCcc2.Text = Mid(consulta.Rows(0).Item("iban"), 5, 4)
                    txtCcc3.Text = Mid(consulta.Rows(0).Item("iban"), 9, 4)
                    txtCcc4.Text = Mid(consulta.Rows(0).Item("iban"), 13, 4)
                    txtCcc5.Text = Mid(consulta.Rows(0).Item("iban"), 17, 4)
                    txtCcc6.Text = Mid(consulta.Rows(0).Item("iban"), 21, 4)
                    chImprIbam.Checked = consulta.Rows(0).Item("imprimircuentaempresa")
                End If
                btnAñadirPartida.Focus()
            Else
                ' After the new-customer form closes, the lookup by CIF runs again, so if no
                ' customer was saved the same question is asked again.
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", vbYesNo + vbInformation, "Aviso") = vbYes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtFormaPago.Text = "EFECTIVO"
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                        cargarCliente(False)
                    End With
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The number starts at 1 and becomes the highest number plus one among non-deleted invoices of
    ''' the same year, activity and series. For example, a maximum of 41 gives 42, and no matching
    ''' invoices leaves 1.
    ''' </summary>
    Sub numeroFactura()
        txtNumero.Text = 1
        ' The invoice date is built by appending lbejercicio to the text of txtFecha, and only its
        ' year is used to bound the search from 1 January to 31 December.
        Dim consultaNum As DataRow = consultar("SELECT Max(ing_facturasPiezas.numero) AS MaxDenumero" & _
                                    " FROM ing_facturasPiezas" & _
                                    " WHERE fecha Between '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-1' AND '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' And idactividad=" & txtActividad.SelectedValue & " And serie='" & txtSerie.Text.Replace("\", "\\").Replace("'", "''") & "' AND papelera=0", bdEmpresaServer).Rows(0)
        If Not IsDBNull(consultaNum("MaxDenumero")) Then
            txtNumero.Text = Val(consultaNum("MaxDenumero")) + 1
        End If
    End Sub
    ''' <summary>
    ''' Fills the series combo with the distinct series already used by the selected activity, in
    ''' sorted order. With no activity selected (value 0), the combo keeps its current items.
    ''' </summary>
    Sub cargarSeries()
        If txtActividad.SelectedValue <> 0 Then
            Dim consultaSerie As DataTable = consultar("Select serie FROM ing_facturasPiezas WHERE idactividad=" & txtActividad.SelectedValue & " GROUP BY serie ORDER BY serie", bdEmpresaServer)
            txtSerie.Items.Clear()
            For i As Integer = 0 To consultaSerie.Rows.Count - 1
                txtSerie.Items.Add(consultaSerie.Rows(i).Item("serie"))
            Next
        End If
    End Sub

    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        ' The payment-method UI logic is shared with other forms through seleccionarFormaPago,
        ' which receives this form's panels and boxes.
        seleccionarFormaPago(txtFormaPago, pnPlazos, pnIbam, chImprIbam, 47, txtPlazos, txtCcc1, txtCcc2, txtCcc3, txtCcc4, txtCcc5, txtCcc6)
    End Sub

    ''' <summary>
    ''' Changing the instalment count updates the offset boxes first, so the due-date list is
    ''' rebuilt from the current offsets.
    ''' </summary>
    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged
        cambiarNumeroPlazos(txtPlazos, txtPlazo1, txtPlazo2, txtPlazo3, txtPlazo4)
        cargarVencimientos()
    End Sub
    ''' <summary>
    ''' Rebuilds the due-date list from txtTotalFactura. An empty total leaves the list empty, and
    ''' zero instalments gives a single row numbered 0, due on the invoice date, for the whole
    ''' total.
    ''' </summary>
    Sub cargarVencimientos()
        lvVencimientos.Items.Clear()
        If txtTotalFactura.Text <> "" Then
            Dim totalVencimientos As Double = txtTotalFactura.Text
            If txtPlazos.Value = 0 Then
                lvVencimientos.Items.Add(0)
                lvVencimientos.Items(0).SubItems.Add(DateValue(txtFecha.Text & lbejercicio.Text))
                lvVencimientos.Items(0).SubItems.Add(FormatNumber(txtTotalFactura.Text))
                Exit Sub
            End If
            ' Instalment i falls due the number of days in txtPlazo<i> after the invoice date, and
            ' Val turns non-numeric text into 0 days.
            For i As Decimal = 1 To txtPlazos.Value
                ' Every instalment except the last gets the total divided by the count, rounded by
                ' FormatNumber, and that rounded amount is subtracted from the running remainder.
                If i <> txtPlazos.Value Then
                    lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                    If i = 1 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 2 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 3 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 4 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(txtTotalFactura.Text / txtPlazos.Value))
                    totalVencimientos = totalVencimientos - FormatNumber(txtTotalFactura.Text / txtPlazos.Value)
                Else
                    lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                    If i = 1 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 2 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 3 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    If i = 4 Then
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                    End If
                    lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(totalVencimientos))
                End If
            Next
        End If
    End Sub

    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub

    ''' <summary>
    ''' A line can only be added once a customer is loaded, because lbidcliente must be filled.
    ''' </summary>
    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", vbInformation, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        limpiarPartida()
        ' Moving the list down and shrinking it by 20 keeps its bottom edge at 270 (61+209 =
        ' 41+229), making room for the panel above it. The list stays disabled until the line is
        ' accepted or cancelled.
        lvListado.Top = 61
        lvListado.Height = 209
        lvListado.Enabled = False
        txtConceptoPartida.Select()
        cargarIvasRetenciones()
        ' Unless the main form's VAT type is EXENTO, the VAT box is preset to that type's rate on
        ' the invoice date.
        If frmPrincipal.lbTipoIva.Text <> "EXENTO" Then
            txtIvaPartida.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
        End If
    End Sub
    ''' <summary>
    ''' Both combos are filled with the rates that apply on the invoice date.
    ''' </summary>
    Sub cargarIvasRetenciones()
        CargarComboIvas(txtIvaPartida, CDate(txtFecha.Text & lbejercicio.Text), "")
        CargarComboRetenciones(txtRetPartida, CDate(txtFecha.Text & lbejercicio.Text))
    End Sub
    ''' <summary>
    ''' Restores the list to its full size without writing anything.
    ''' </summary>
    Private Sub btnCancelarPartida_Click(sender As Object, e As EventArgs) Handles btnCancelarPartida.Click
        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True
        pnEditarPartida.Visible = False
    End Sub

    Private Sub btnModificarPartida_Click(sender As Object, e As EventArgs) Handles btnModificarPartida.Click
        modificarPartida()
    End Sub
    ''' <summary>
    ''' Does nothing when the invoice is locked. Otherwise it needs the selected line's id in
    ''' lbidpieza and reads that line back from the database.
    ''' </summary>
    Sub modificarPartida()
        If chBloqueo.Checked = True Then Exit Sub
        If lbidpieza.Text = "" Then
            MsgBox("Seleccione la partida que desea modificar", vbInformation, "Aviso")
            Exit Sub
        End If
        Dim consultaPartida As DataRow = consultar("SELECT * FROM ing_facturaspartidasPiezas WHERE id=" & lbidpieza.Text & "", bdEmpresaServer).Rows(0)
        txtConceptoPartida.Text = consultaPartida("concepto")
        ' Zero values are not written into the boxes, so those boxes are left empty.
        txtCantidadPartida.Text = ""
        txtPrecioPartida.Text = ""
        txtSubTotalPartida.Text = ""
        txtDtoPartida.Text = ""
        txtTotalPartida.Text = ""
        txtIvaPartida.Text = ""
        txtRetPartida.Text = ""
        If consultaPartida("cantidad") <> 0 Then
            txtCantidadPartida.Text = FormatNumber(consultaPartida("cantidad"))
        End If
        If consultaPartida("precio") <> 0 Then
            txtPrecioPartida.Text = FormatNumber(consultaPartida("precio"))
        End If
        If consultaPartida("subtotal") <> 0 Then
            txtSubTotalPartida.Text = FormatNumber(consultaPartida("subtotal"))
        End If
        If consultaPartida("dto") <> 0 Then
            txtDtoPartida.Text = FormatNumber(consultaPartida("dto"))
        End If
        If consultaPartida("total") <> 0 Then
            txtTotalPartida.Text = FormatNumber(consultaPartida("total"))
        End If
        If consultaPartida("iva") <> 0 Then
            txtIvaPartida.Text = FormatNumber(consultaPartida("iva"))
        End If
        If consultaPartida("retencion") <> 0 Then
            ' Unlike the other values, the retention is shown as stored, without FormatNumber.
            txtRetPartida.Text = consultaPartida("retencion")
        End If
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        lvListado.Top = 61
        lvListado.Height = 209
        lvListado.Enabled = False
        ' Focus goes to the quantity box rather than the concept box used when adding a line.
        txtCantidadPartida.Focus()
    End Sub

    Private Sub btnAceptarPartida_Click(sender As Object, e As EventArgs) Handles btnAceptarPartida.Click
        gravarPartida()
    End Sub
    ''' <summary>
    ''' A line with text but no VAT and no exemption note first asks for an exemption reason. The
    ''' header is then saved before the line, because the insert uses lbidfactura.
    ''' </summary>
    Sub gravarPartida()
        If txtIvaPartida.Text = "" And lbMencion.Text = "" And txtConceptoPartida.Text <> "" Then
            With frmMotivosExencionIva
                .lbDestino.Text = "factura"
                .cargarDatos()
                .ShowDialog()
            End With
        End If
        gravarFactura()
        ' The concept is escaped the same way as the CIF so it can sit inside the quoted SQL
        ' literal.
        Dim concepto As String = txtConceptoPartida.Text.Replace("\", "\\").Replace("'", "''")
        Dim cantidad As Double = 0
        Dim precio As Double = 0
        Dim subtotal As Double = 0
        Dim dto As Double = 0
        Dim total As Double = 0
        Dim iva As Double = 0
        Dim ret As Double = 0
        ' Unreadable text in any numeric box ends the save with nothing written, shows a message
        ' and leaves the panel open.
        Try
            If txtCantidadPartida.Text <> "" Then
                cantidad = CDbl(txtCantidadPartida.Text)
            End If
            If txtPrecioPartida.Text <> "" Then
                precio = CDbl(txtPrecioPartida.Text)
            End If
            If txtSubTotalPartida.Text <> "" Then
                subtotal = CDbl(txtSubTotalPartida.Text)
            End If
            If txtDtoPartida.Text <> "" Then
                dto = CDbl(txtDtoPartida.Text)
            End If
            If txtTotalPartida.Text <> "" Then
                total = CDbl(txtTotalPartida.Text)
            End If
            If txtIvaPartida.Text <> "" Then
                iva = CDbl(txtIvaPartida.Text)
            End If
            If txtRetPartida.Text <> "" Then
                ret = CDbl(txtRetPartida.Text)
            End If
        Catch ex As Exception
            MsgBox("Valor numérico no válido en la partida", vbInformation, "Aviso")
            Exit Sub
        End Try
        ' The panel is closed only after every number has parsed.
        lvListado.Top = 41
        lvListado.Height = 229
        lvListado.Enabled = True
        pnEditarPartida.Visible = False
        ' An empty lbidpieza means a new line. Its orden is the current item count, so the first
        ' line gets 0, and that position is passed to the list reload.
        If lbidpieza.Text = "" Then
            Dim orden As Integer = lvListado.Items.Count
            ' The VAT and retention amounts are worked out from the total box, not from quantity
            ' and price. For example, a total of 200 with 21% VAT and 15% retention stores 42 and
            ' -30, the retention amount being negative.
            execSql("INSERT INTO ing_facturaspartidasPiezas (idfactura, orden, concepto, cantidad, precio," &
                    " subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion)" &
                    "VALUES(" & lbidfactura.Text & ", " & orden & ", '" & concepto & "', '" & formatoDecimalDb(cantidad) &
                    "', '" & formatoDecimalDb(precio) & "', '" & formatoDecimalDb(subtotal) & "', '" & formatoDecimalDb(dto) &
                    "', '" & formatoDecimalDb(total) & "', '" & formatoDecimalDb(iva) & "', '" & formatoDecimalDb(total * iva / 100) & "', '" & formatoDecimalDb(ret) & "', '" & formatoDecimalDb(-total * ret / 100) & "')", bdEmpresaServer)
            cargarListaPartidas(orden)
        Else
            execSql("UPDATE ing_facturaspartidasPiezas SET " &
                    " concepto='" & concepto & "', cantidad='" & formatoDecimalDb(cantidad) &
                    "', precio='" & formatoDecimalDb(precio) & "', subtotal='" & formatoDecimalDb(subtotal) & "', dto='" & formatoDecimalDb(dto) &
                    "', total='" & formatoDecimalDb(total) & "', iva='" & formatoDecimalDb(iva) & "', cuotaiva='" & formatoDecimalDb(total * iva / 100) &
                    "', retencion='" & formatoDecimalDb(ret) & "', cuotaretencion='" & formatoDecimalDb(-total * ret / 100) & "' WHERE id=" & lbidpieza.Text & "", bdEmpresaServer)
            ' The update path reloads the list at the selected row, so a row must still be
            ' selected in lvListado.
            cargarListaPartidas(lvListado.SelectedIndices(0))
        End If
        limpiarPartida()
        ' The header is saved a second time after the line has been written.
        gravarFactura()
        btnAñadirPartida.Focus()
    End Sub

End Class
