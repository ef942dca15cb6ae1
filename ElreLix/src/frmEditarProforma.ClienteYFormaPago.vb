' Handles the customer and payment-terms part of the proforma editing form. A customer is found by
' tax id, either typed in or picked from a list opened with F4 or the search button. If the tax id
' is not found, the user is offered to create the customer. The found record fills the name and
' address labels, the payment terms and the account boxes. The code also works out the next
' proforma number, lists the series in use, and splits the proforma total into due-dated
' installments. Throughout, dates are built by appending lbejercicio to txtFecha.
Imports MySql.Data.MySqlClient

Partial Public Class frmEditarProforma
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only F4 is handled; every other key passes through untouched.
    ''' </summary>
    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        Dim ky As Keys
        ky = e.KeyCode
        Select Case ky
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub
    ''' <summary>
    ''' After the modal list closes, cargarCliente runs on whatever txtCif then holds.
    ''' </summary>
    Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarProforma"
            .ShowDialog()
        End With
        cargarCliente()
    End Sub
    ''' <summary>
    ''' Leaving the tax id box loads the customer as well, so the F4 path can end up loading it
    ''' twice.
    ''' </summary>
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente()
    End Sub
    Sub cargarCliente()
        ' An empty tax id does nothing and keeps the previous customer's data.
        If txtCif.Text <> "" Then
            ' The tax id is normalised by letraCif before the query, so the box and the lookup use
            ' the same value.
            txtCif.Text = letraCif(txtCif.Text)
            Dim dtCliente As DataTable
            dtCliente = consultar("SELECT * FROM ing_clientes WHERE cif='" & MySqlHelper.EscapeString(txtCif.Text) & "'", bdEmpresaServer)
            ' Only the first matching row is used if several customers share the tax id.
            If dtCliente.Rows.Count <> 0 Then
                lbidcliente.Text = dtCliente.Rows(0)("id")

                txtNombreCliente.Text = dtCliente.Rows(0)("nombre") & " " & dtCliente.Rows(0)("apellido1") & " " & dtCliente.Rows(0)("apellido2")
                lbCliente.Text = dtCliente.Rows(0)("nombre") & " " & dtCliente.Rows(0)("apellido1") & " " & dtCliente.Rows(0)("apellido2")
                ' Both labels are reset first so parts of the previous customer's address do not
                ' remain.
                lbdireccion.Text = ""
                lbPoblacion.Text = ""
                ' Each non-empty part is appended with its own separator, e.g. via "CALLE",
                ' direccion "MAYOR", numero "5", piso "2", puerta "B" gives "CALLE MAYOR, 5 - 2B";
                ' the door is appended with no separator.
                If dtCliente.Rows(0)("via") <> "" Then
                    lbdireccion.Text = dtCliente.Rows(0)("via")
                End If

                If dtCliente.Rows(0)("direccion") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " " & dtCliente.Rows(0)("direccion")
                End If
                If dtCliente.Rows(0)("numero") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & ", " & dtCliente.Rows(0)("numero")
                End If
                If dtCliente.Rows(0)("escalera") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " Esc:" & dtCliente.Rows(0)("escalera")
                End If
                If dtCliente.Rows(0)("piso") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " - " & dtCliente.Rows(0)("piso")
                End If
                If dtCliente.Rows(0)("puerta") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & dtCliente.Rows(0)("puerta")
                End If

                ' This builds e.g. "28001 MADRID (MADRID)"; the country is appended only when it
                ' is neither empty nor "ESPAÑA".
                If dtCliente.Rows(0)("codigopostal") <> "" Then
                    lbPoblacion.Text = dtCliente.Rows(0)("codigopostal")
                End If

                If dtCliente.Rows(0)("poblacion") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dtCliente.Rows(0)("poblacion")
                End If
                If dtCliente.Rows(0)("provincia") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " (" & dtCliente.Rows(0)("provincia") & ")"
                End If
                If dtCliente.Rows(0)("pais") <> "" And dtCliente.Rows(0)("pais") <> "ESPAÑA" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dtCliente.Rows(0)("pais")
                End If

                lbRuta.Text = dtCliente.Rows(0)("ruta")

                lbCif.Text = dtCliente.Rows(0)("cif")


                chRecargo.Checked = dtCliente.Rows(0)("recargo")

                ' Payment data is copied only when the customer has a payment method; otherwise
                ' the form keeps whatever values it already showed.
                If dtCliente.Rows(0)("formapago") <> "" Then
                    txtFormaPago.Text = dtCliente.Rows(0)("formapago")
                    txtPlazos.Value = dtCliente.Rows(0)("numpagos")
                    ' If one installment field fails to load, the rest are skipped silently and
                    ' the boxes already filled keep their new values.
                    Try
                        txtPlazo1.Text = dtCliente.Rows(0)("pago1").ToString
                        txtPlazo2.Text = dtCliente.Rows(0)("pago2").ToString
                        txtPlazo3.Text = dtCliente.Rows(0)("pago3").ToString
                        txtPlazo4.Text = dtCliente.Rows(0)("pago4").ToString
                    Catch ex As Exception

                    End Try
                    ' The stored account is cut into six 4-character groups (24 characters); a
                    ' shorter value leaves the trailing boxes short or empty.
                    txtCcc1.Text = Mid(dtCliente.Rows(0)("iban"), 1, 4)
                    txtCcc2.Text = Mid(dtCliente.Rows(0)("iban"), 5, 4)
                    txtCcc3.Text = Mid(dtCliente.Rows(0)("iban"), 9, 4)
                    txtCcc4.Text = Mid(dtCliente.Rows(0)("iban"), 13, 4)
                    txtCcc5.Text = Mid(dtCliente.Rows(0)("iban"), 17, 4)
                    txtCcc6.Text = Mid(dtCliente.Rows(0)("iban"), 21, 4)
                    chImprIbam.Checked = dtCliente.Rows(0)("imprimircuentaempresa")
                End If

                ' The "alfabetico" order is chosen only for this exact customer name and cleared
                ' for every other customer.
                If txtNombreCliente.Text = "P- VENTA PARTICULARES" Then
                    orden = "alfabetico"
                Else
                    orden = ""
                End If

                btnAñadirPartida.Focus()
            Else
                ' The new-customer editor is prefilled with this tax id, "EFECTIVO" and "ESPAÑA".
                ' Afterwards cargarCliente runs again, so the prompt repeats if the customer still
                ' does not exist.
                If MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtFormaPago.Text = "EFECTIVO"
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCif.Text
                        .ShowDialog()
                    End With
                    cargarCliente()
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Defaults to 1 and otherwise uses the highest number plus one. The search covers the same
    ''' calendar year as the proforma date, the same activity and series, and only rows where
    ''' papelera is 0. For example, a max of 41 gives 42, and no rows (a NULL max) keeps 1.
    ''' </summary>
    Sub numeroProforma()
        txtNumero.Text = 1

        Dim dtDatos As DataRow
        dtDatos = consultar("SELECT Max(ing_proformas.numero) AS MaxDenumero " &
                            "FROM ing_proformas WHERE fecha Between '" & Format(CDate(txtFecha.Text + lbejercicio.Text), "yyyy") & "-01-1' AND '" & Format(CDate(txtFecha.Text + lbejercicio.Text), "yyyy") & "-12-31' And idactividad=" & txtActividad.SelectedValue & " And serie='" & MySqlHelper.EscapeString(txtSerie.Text) & "' AND papelera=0", bdEmpresaServer).Rows(0)
        If Not IsDBNull(dtDatos("MaxDenumero")) Then
            txtNumero.Text = Val(dtDatos("MaxDenumero")) + 1
        End If
    End Sub
    ''' <summary>
    ''' The series list stays unchanged when no activity is selected (value 0); otherwise it is
    ''' replaced by the distinct series already used by that activity.
    ''' </summary>
    Public Sub cargarSeries()
        If txtActividad.SelectedValue <> 0 Then
            Dim dtSerie As DataTable
            dtSerie = consultar("Select serie FROM ing_proformas WHERE idactividad=" & txtActividad.SelectedValue & " GROUP BY serie ORDER BY serie", bdEmpresaServer)
            txtSerie.Items.Clear()
            For i = 0 To dtSerie.Rows.Count - 1
                txtSerie.Items.Add(dtSerie.Rows(i)("serie"))
            Next
        End If
    End Sub
    ''' <summary>
    ''' The form's controls are passed to the shared seleccionarFormaPago routine, which decides
    ''' which panels apply to the chosen method.
    ''' </summary>
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        seleccionarFormaPago(txtFormaPago, pnPlazos, pnIbam, chImprIbam, 47, txtPlazos, txtCcc1, txtCcc2, txtCcc3, txtCcc4, txtCcc5, txtCcc6)
    End Sub

    ''' <summary>
    ''' The installment boxes are adjusted first, so the due dates below read the updated day
    ''' offsets.
    ''' </summary>
    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged

        cambiarNumeroPlazos(txtPlazos, txtPlazo1, txtPlazo2, txtPlazo3, txtPlazo4)
        cargarVencimientos()
    End Sub
    ''' <summary>
    ''' Rebuilds the due-date list from the proforma total; with no total the list stays empty.
    ''' </summary>
    Sub cargarVencimientos()
        lvVencimientos.Items.Clear()
        If txtTotalProforma.Text <> "" Then
            Dim totalVencimientos As Double = CDbl(txtTotalProforma.Text)
            ' With zero installments there is a single row due on the proforma date for the full
            ' total.
            If txtPlazos.Value = 0 Then
                lvVencimientos.Items.Add(0)
                lvVencimientos.Items(0).SubItems.Add(DateValue(txtFecha.Text & lbejercicio.Text))
                lvVencimientos.Items(0).SubItems.Add(FormatNumber(txtTotalProforma.Text))
            Else
                ' Every installment except the last gets the total divided by the count, due the
                ' number of days in its matching txtPlazo box after the proforma date. The last
                ' installment gets what remains.
                For i = 1 To txtPlazos.Value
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
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(CDbl(txtTotalProforma.Text) / Convert.ToDouble(txtPlazos.Value)))
                        ' The formatted, rounded share is subtracted rather than the exact
                        ' quotient, so the last installment absorbs the rounding. For example, 100
                        ' in 3 gives 33.33, 33.33 and then 100 − 66.66 = 33.34.
                        totalVencimientos = totalVencimientos - FormatNumber(CDbl(txtTotalProforma.Text) / Convert.ToDouble(txtPlazos.Value))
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
                        ' The remainder makes the listed amounts add up to the displayed total.
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(totalVencimientos))
                    End If

                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The search button opens the same customer list as F4 in the tax id box.
    ''' </summary>
    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()

    End Sub

    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        ' lbidcliente is filled only by a successful cargarCliente, so lines cannot be added
        ' before a customer is loaded.
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", MsgBoxStyle.Information, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If
        ' The line editor panel is shown at the top of the form, and the lines list is shrunk and
        ' disabled while a line is being edited.
        pnEditarPartida.Top = 0
        pnEditarPartida.Visible = True
        limpiarPartida()
        lvListado.Top = 61
        lvListado.Height = 209
        lvListado.Enabled = False
        txtReferenciaPartida.Focus()
        cargarIvasRetenciones()
        ' A default VAT rate is preset for the proforma date unless the main form's VAT type is
        ' "EXENTO".
        If frmPrincipal.lbTipoIva.Text <> "EXENTO" Then
            txtIvaPartida.Text = ivaValor(frmPrincipal.lbTipoIva.Text, formatoFechaDb(CDate(txtFecha.Text & lbejercicio.Text)))
        End If

    End Sub


    ''' <summary>
    ''' The VAT and retention combos are loaded for the proforma date, built from txtFecha and
    ''' lbejercicio, so that a date change calls for a reload.
    ''' </summary>
    Sub cargarIvasRetenciones()

        CargarComboIvas(txtIvaPartida, CDate(txtFecha.Text & lbejercicio.Text), "")
        CargarComboRetenciones(txtRetPartida, CDate(txtFecha.Text & lbejercicio.Text))

    End Sub


End Class
