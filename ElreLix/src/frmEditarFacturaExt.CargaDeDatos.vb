' Loads an existing invoice, its customer and its lines into the invoice editing form, and builds
' the due-date schedule for its payments. cargarfactura reads the invoice row and sets the CIF. It
' then calls cargarCliente, overwrites the customer's default payment terms with the invoice's
' own, and lists the invoice lines. Changing the payment method or the instalment count runs
' shared helpers and rebuilds the schedule through cargarVencimientos. State is shared through the
' form's controls: the date is split between txtFecha ("dd/MM") and lbejercicio ("/yyyy") and
' re-joined wherever a date is needed, and lbidcliente must be filled before lines can be added.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports System.Drawing.Printing
Imports License

Partial Public Class frmEditarFacturaExt
    Inherits Form

    Friend Sub cargarCliente()
        ' An empty CIF does nothing, so all customer fields keep whatever they showed before.
        If txtCif.Text <> "" Then

            txtCif.Text = letraCif(txtCif.Text)
            ' Backslashes and single quotes are doubled before the CIF is concatenated into the
            ' SQL, so a CIF containing a quote stays inside the string literal; only the first
            ' matching row is read.
            Dim dtCliente As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("\", "\\").Replace("'", "''") & "'", bdEmpresaServer)

            If dtCliente.Rows.Count <> 0 Then
                lbidcliente.Text = dtCliente.Rows(0)("id")
                txtNombreCliente.Text = dtCliente.Rows(0)("nombre") & " " & dtCliente.Rows(0)("apellido1") & " " & dtCliente.Rows(0)("apellido2")
                lbCliente.Text = dtCliente.Rows(0)("nombre") & " " & dtCliente.Rows(0)("apellido1") & " " & dtCliente.Rows(0)("apellido2")


                ' Both labels are cleared first so that parts missing on this customer do not keep
                ' text from the previous one. Example: via CALLE, direccion MAYOR, escalera B,
                ' numero 12, piso 3, puerta A gives "CALLE MAYOR Esc:B, 12 - 3A".
                lbdireccion.Text = ""
                lbPoblacion.Text = ""
                If Not IsDBNull(dtCliente.Rows(0)("via")) Then
                    lbdireccion.Text = dtCliente.Rows(0)("via")
                End If

                If Not IsDBNull(dtCliente.Rows(0)("direccion")) Then
                    lbdireccion.Text = lbdireccion.Text & " " & dtCliente.Rows(0)("direccion")
                End If

                If Not IsDBNull(dtCliente.Rows(0)("escalera")) AndAlso dtCliente.Rows(0)("escalera") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " Esc:" & dtCliente.Rows(0)("escalera")
                End If

                If Not IsDBNull(dtCliente.Rows(0)("numero")) AndAlso dtCliente.Rows(0)("numero") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & ", " & dtCliente.Rows(0)("numero")
                End If

                If Not IsDBNull(dtCliente.Rows(0)("piso")) AndAlso dtCliente.Rows(0)("piso") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & " - " & dtCliente.Rows(0)("piso")
                End If

                If Not IsDBNull(dtCliente.Rows(0)("puerta")) AndAlso dtCliente.Rows(0)("puerta") <> "" Then
                    lbdireccion.Text = lbdireccion.Text & dtCliente.Rows(0)("puerta")
                End If

                ' The postcode replaces the label text, and the town and "(provincia)" are
                ' appended to it, e.g. "28001 MADRID (MADRID)".
                If Not IsDBNull(dtCliente.Rows(0)("codigopostal")) AndAlso dtCliente.Rows(0)("codigopostal") <> "" Then
                    lbPoblacion.Text = dtCliente.Rows(0)("codigopostal")
                End If

                If Not IsDBNull(dtCliente.Rows(0)("poblacion")) AndAlso dtCliente.Rows(0)("poblacion") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dtCliente.Rows(0)("poblacion")
                End If

                If Not IsDBNull(dtCliente.Rows(0)("provincia")) AndAlso dtCliente.Rows(0)("provincia") <> "" Then
                    lbPoblacion.Text = lbPoblacion.Text & " (" & dtCliente.Rows(0)("provincia") & ")"
                End If

                ' The country is appended only when it is something other than ESPAÑA.
                If Not IsDBNull(dtCliente.Rows(0)("pais")) AndAlso dtCliente.Rows(0)("pais") <> "" And dtCliente.Rows(0)("pais") <> "ESPAÑA" Then
                    lbPoblacion.Text = lbPoblacion.Text & " " & dtCliente.Rows(0)("pais")
                End If

                ' The IGIC checkbox is only made visible and set when the customer has igic.
                ' Otherwise it is cleared and hidden, so a previous client's IGIC does not stay.
                If dtCliente.Rows(0)("igic") Then
                    chIgic.Visible = True
                    chIgic.Checked = dtCliente.Rows(0)("igic")
                Else
                    chIgic.Checked = False
                    chIgic.Visible = False
                    ' Only the no-IGIC branch touches chRecargo's visibility; with IGIC it keeps
                    ' whatever visibility it already had.
                    chRecargo.Visible = True
                End If


                lbRuta.Text = dtCliente.Rows(0)("ruta")
                lbCif.Text = dtCliente.Rows(0)("cif")

                ' A null recargo leaves the checkbox in its previous state instead of clearing it.
                If Not IsDBNull(dtCliente.Rows(0)("recargo")) Then
                    chRecargo.Checked = dtCliente.Rows(0)("recargo")
                End If

                ' Payment terms are copied only when the customer has a payment method; otherwise
                ' these controls keep their earlier values.
                If Not IsDBNull(dtCliente.Rows(0)("formapago")) AndAlso dtCliente.Rows(0)("formapago") <> "" Then
                    txtFormaPago.Text = dtCliente.Rows(0)("formapago")
                    ' Setting the count can raise txtPlazos.ValueChanged, which rebuilds the
                    ' schedule before the day offsets below are filled.
                    txtPlazos.Value = dtCliente.Rows(0)("numpagos")

                    ' A failure reading any of the four day offsets is swallowed, and the load
                    ' carries on with whichever offsets were already set.
                    Try
                        txtPlazo1.Text = dtCliente.Rows(0)("pago1").ToString
                        txtPlazo2.Text = dtCliente.Rows(0)("pago2").ToString
                        txtPlazo3.Text = dtCliente.Rows(0)("pago3").ToString
                        txtPlazo4.Text = dtCliente.Rows(0)("pago4").ToString
                    Catch ex As Exception
                    End Try

                    ' The IBAN is split into six 4-character groups; Mid returns "" past the end
                    ' of the string, so a shorter IBAN leaves the trailing boxes empty.
                    txtCcc1.Text = Mid(dtCliente.Rows(0)("iban"), 1, 4)
                    txtCcc2.Text = Mid(dtCliente.Rows(0)("iban"), 5, 4)
                    txtCcc3.Text = Mid(dtCliente.Rows(0)("iban"), 9, 4)
                    txtCcc4.Text = Mid(dtCliente.Rows(0)("iban"), 13, 4)
                    txtCcc5.Text = Mid(dtCliente.Rows(0)("iban"), 17, 4)
                    txtCcc6.Text = Mid(dtCliente.Rows(0)("iban"), 21, 4)

                    chImprIbam.Checked = dtCliente.Rows(0)("imprimircuentaempresa")

                End If
                btnAñadirPartida.Focus()
            Else
                ' When no customer matches, the user is offered the customer editor, prefilled
                ' with this CIF, EFECTIVO and ESPAÑA.
                Dim response = MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso")
                If response = MsgBoxResult.Yes Then
                    With frmEditarCliente
                        .cargarVias()
                        .cargarPaises()
                        .txtFormaPago.Text = "EFECTIVO"
                        .txtPais.Text = "ESPAÑA"
                        .txtCif.Text = txtCif.Text

                        .ShowDialog()

                        ' Re-running the lookup after the dialog closes loads the new customer; if
                        ' it still is not found, the question is asked again until one is created
                        ' or the user answers No.
                        cargarCliente()
                    End With
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the customer search list.
    ''' </summary>
    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged

        seleccionarFormaPago(txtFormaPago, pnPlazos, pnIbam, chImprIbam, 47, txtPlazos, txtCcc1, txtCcc2, txtCcc3, txtCcc4, txtCcc5, txtCcc6)
        ' The checkbox is set back to Top 47 after the shared helper has laid out the payment
        ' panels.
        chImprIbam.Top = 47
    End Sub

    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged

        ' The schedule is rebuilt after the helper adjusts the per-instalment fields.
        cambiarNumeroPlazos(txtPlazos, txtPlazo1, txtPlazo2, txtPlazo3, txtPlazo4)
        cargarVencimientos()
    End Sub
    Sub cargarVencimientos()
        ' The schedule is always cleared; with an empty total it stays empty.
        lvVencimientos.Items.Clear()

        If txtTotal.Text <> "" Then
            ' importeTotal holds what is left to assign, so the last instalment absorbs the
            ' rounding.
            Dim importeTotal As Double = txtTotal.Text

            ' With zero instalments there is one row, numbered 0, due on the invoice date for the
            ' full total.
            If txtPlazos.Value = 0 Then
                lvVencimientos.Items.Add(0)
                lvVencimientos.Items(0).SubItems.Add(DateValue(txtFecha.Text & lbejercicio.Text))
                lvVencimientos.Items(0).SubItems.Add(FormatNumber(txtTotal.Text))
            Else

                ' Each row's due date is the invoice date plus that instalment's day offset (Val
                ' gives 0 for non-numeric text).
                For i = 1 To txtPlazos.Value
                    If i <> txtPlazos.Value Then
                        lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                        If i = 1 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        If i = 2 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        If i = 3 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        If i = 4 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))

                        ' Non-final instalments get total/n rounded by FormatNumber, and the
                        ' rounded amount is subtracted from the remainder. Example: 100 over 3
                        ' gives 33.33, 33.33, then 33.34.
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(txtTotal.Text / txtPlazos.Value))
                        importeTotal = importeTotal - FormatNumber(txtTotal.Text / txtPlazos.Value)
                    Else
                        lvVencimientos.Items.Add(lvVencimientos.Items.Count + 1)
                        If i = 1 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo1.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        If i = 2 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo2.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        If i = 3 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo3.Text), DateValue(txtFecha.Text & lbejercicio.Text)))
                        If i = 4 Then lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(DateAdd("d", Val(txtPlazo4.Text), DateValue(txtFecha.Text & lbejercicio.Text)))

                        ' The last instalment takes the exact remainder, so the rows add up to the
                        ' total.
                        lvVencimientos.Items(lvVencimientos.Items.Count - 1).SubItems.Add(FormatNumber(importeTotal))
                    End If

                Next
            End If
        End If
    End Sub
    Friend Sub cargarfactura()
        ' Rows(0) requires the invoice with this Id to exist; Val turns a non-numeric label into
        ' 0.
        Dim dtfac As DataRow = consultar("SELECT * FROM ing_facturas WHERE Id=" & Val(lbId.Text) & "", bdEmpresaServer).Rows(0)

        txtActividad.SelectedValue = dtfac("idactividad")

        ' The date is split into day/month and "/year", the two pieces the other methods
        ' concatenate back together.
        txtFecha.Text = Format(dtfac("fecha"), "dd/MM")
        lbejercicio.Text = "/" & Format(dtfac("fecha"), "yyyy")
        txtNumero.Text = dtfac("numero")

        ' A failure assigning the series is ignored and leaves the field unchanged.
        Try
            txtSerie.Text = dtfac("serie")
        Catch ex As Exception

        End Try
        txtCif.Text = dtfac("cIf")
        ' The customer is loaded before the payment fields below, so the values stored on the
        ' invoice override the customer's defaults.
        cargarCliente()


        txtFormaPago.Text = dtfac("formapago")
        txtPlazos.Value = dtfac("numpagos")

        txtPlazo1.Text = dtfac("pago1")
        txtPlazo2.Text = dtfac("pago2")
        txtPlazo3.Text = dtfac("pago3")
        txtPlazo4.Text = dtfac("pago4")


        txtCcc1.Text = Mid(dtfac("iban"), 1, 4)
        txtCcc2.Text = Mid(dtfac("iban"), 5, 4)
        txtCcc3.Text = Mid(dtfac("iban"), 9, 4)
        txtCcc4.Text = Mid(dtfac("iban"), 13, 4)
        txtCcc5.Text = Mid(dtfac("iban"), 17, 4)
        txtCcc6.Text = Mid(dtfac("iban"), 21, 4)

        chImprIbam.Checked = dtfac("imprimircuentaempresa")

        If Not IsDBNull(dtfac("obra")) Then txtObra.Text = dtfac("obra")
        lbIdMencion.Text = dtfac("idExencionIva")
        If Not IsDBNull(dtfac("exencionIva")) Then lbMencion.Text = dtfac("exencionIva")


        ' An IGIC invoice ticks the checkbox and renames the tax columns of both lists to IGIC;
        ' otherwise they are left as they are.
        If dtfac("igic") Then
            chIgic.Checked = True
            lvListado.Columns(8).Text = "IGIC"
            lvTotales.Columns(3).Text = "IGIC"
        End If

        ' Only a status of exactly "Correcto" shows the image and hides the lock checkbox; null or
        ' any other status does the opposite.
        If Not IsDBNull(dtfac("estadoVerifactu")) AndAlso dtfac("estadoVerifactu").ToString = "Correcto" Then
            imgVerifactu.Visible = True
            chBloqueo.Visible = False
        Else
            imgVerifactu.Visible = False
            chBloqueo.Visible = True
        End If

        ' Ordering by orden and then id keeps lines with equal orden in a repeatable order.
        Dim dtpartidas As DataTable = consultar("SELECT * FROM ing_facturaspartidas WHERE idfactura=" & Val(lbId.Text) & " ORDER BY orden, id", bdEmpresaServer)

        lvListado.Items.Clear()

        Dim referencia As String

        Dim cantidad, precio, subTotal, dto, total, iva, retencion As Double

        Dim descripcion, detalle As String
        For i = 0 To dtpartidas.Rows.Count - 1

            referencia = ""
            If Not IsDBNull(dtpartidas.Rows(i)("referencia")) Then referencia = dtpartidas.Rows(i)("referencia")
            descripcion = dtpartidas.Rows(i)("concepto")
            detalle = ""
            If Not IsDBNull(dtpartidas.Rows(i)("detalle")) Then detalle = dtpartidas.Rows(i)("detalle")
            ' The numbers are reset on every row so that a null column reads as 0 instead of
            ' keeping the previous line's value.
            cantidad = 0 : precio = 0 : subTotal = 0 : dto = 0 : total = 0 : iva = 0 : retencion = 0
            If Not IsDBNull(dtpartidas.Rows(i)("cantidad")) Then cantidad = dtpartidas.Rows(i)("cantidad")
            If Not IsDBNull(dtpartidas.Rows(i)("precio")) Then precio = dtpartidas.Rows(i)("precio")
            If Not IsDBNull(dtpartidas.Rows(i)("subtotal")) Then subTotal = dtpartidas.Rows(i)("subtotal")
            If Not IsDBNull(dtpartidas.Rows(i)("dto")) Then dto = dtpartidas.Rows(i)("dto")
            If Not IsDBNull(dtpartidas.Rows(i)("total")) Then total = dtpartidas.Rows(i)("total")
            If Not IsDBNull(dtpartidas.Rows(i)("iva")) Then iva = dtpartidas.Rows(i)("iva")
            If Not IsDBNull(dtpartidas.Rows(i)("retencion")) Then retencion = dtpartidas.Rows(i)("retencion")

            mostarFila("", referencia, descripcion, detalle, cantidad, precio, subTotal, dto, total, iva, retencion)
        Next

        ' With no lines the index is -1 and the call throws; the empty Catch turns that into a
        ' no-op.
        Try
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnAñadirPartida_Click(sender As Object, e As EventArgs) Handles btnAñadirPartida.Click
        ' lbidcliente is filled only by a successful cargarCliente, so lines cannot be added
        ' without a loaded customer.
        If lbidcliente.Text = "" Then
            MsgBox("Ponga primero los datos del cliente", vbInformation, "Aviso")
            txtCif.Focus()
            Exit Sub
        End If

        With frmEditarPartidasFacturaExt
            Dim dentroEspaña As String = ""
            ' The region string is passed to cargarIvasRetenciones when IGIC is ticked; otherwise
            ' an empty string is passed.
            If chIgic.Checked Then dentroEspaña = "Canarias, Ceuta y Melilla"



            .lbFecha.Text = txtFecha.Text & lbejercicio.Text
            .cargarIvasRetenciones(dentroEspaña)
            ' The date is parsed, reduced to its short date string and parsed again, so only the
            ' calendar day is passed when the GENERAL rate in force on the invoice date is looked
            ' up.
            .txtIva.Text = ivaValor("GENERAL", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))

            ' The default retention uses an empty type and the same invoice date.
            .txtRet.Text = retencionValor("", formatoFechaDb(CDate(CDate(txtFecha.Text & lbejercicio.Text).ToShortDateString)))

            .ShowDialog()


        End With
    End Sub

End Class
