' Fills the header of the proforma editor: it proposes the next proforma number, lists the stored
' series, binds the activity list and loads a customer by tax id into the name, address, payment
' and bank account fields. The customer is looked up when the tax id box loses focus, after F4 or
' the search button opens the customer list, and again after a new customer is created from the
' not-found prompt. Changes to the payment method or to the number of instalments are passed to
' shared helpers.
Partial Public Class frmEditarProformaExt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts at 1 and replaces it with the highest stored number plus one. Only proformas with the
    ''' same activity and series, dated in the same calendar year and not in the recycle bin
    ''' (papelera=0) count, so a maximum of 41 gives 42. The year comes from the date text joined to
    ''' lbejercicio and formatted as "yyyy", and the range runs from January 1 to December 31. An
    ''' activity must be selected first.
    ''' </summary>
    Public Sub numeroproforma()
        txtNumero.Text = 1
        Dim consulta As DataRow = consultar("SELECT Max(ing_proformas.numero) AS MaxDenumero FROM ing_proformas " _
                                            & " WHERE fecha Between '" & Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-01-1' AND '" &
                                            Format(CDate(txtFecha.Text & lbejercicio.Text), "yyyy") & "-12-31' And idactividad=" & txtActividad.SelectedValue &
                                            " And serie='" & txtSerie.Text.Replace("\", "\\").Replace("'", "''") & "' AND papelera=0", bdEmpresaServer).Rows(0)
        ' Max over no matching rows returns NULL, and in that case the number stays at 1.
        If Not IsDBNull(consulta("MaxDenumero")) Then txtNumero.Text = Val(consulta("MaxDenumero")) + 1
    End Sub
    ''' <summary>
    ''' GROUP BY returns each series once, sorted, for the selected activity, and deleted proformas
    ''' are ignored.
    ''' </summary>
    Public Sub cargarSeries()
        Dim consulta As DataTable = consultar("Select serie FROM ing_proformas WHERE idactividad=" & txtActividad.SelectedValue & " AND papelera=0 " &
                                              "GROUP BY serie ORDER BY serie", bdEmpresaServer)
        txtSerie.Items.Clear()
        For i As Integer = 0 To consulta.Rows.Count - 1
            ' Series names are listed exactly as stored.
            txtSerie.Items.Add(consulta.Rows(i)("serie").ToString)
        Next
    End Sub
    Friend Sub cargarActividades(ByVal actividad As Integer)
        Dim consulta As DataTable = modFunciones_comunes.cargarActividades(False)
        ' The data source and both members are set before SelectedValue, so the given id is
        ' matched against the "id" column.
        txtActividad.DataSource = consulta
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.SelectedValue = actividad
    End Sub

    Private Sub txtCif_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCif.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                buscarListaClientes()
        End Select
    End Sub
    ''' <summary>
    ''' lbDestino tells the list dialog which form it serves. Once the modal dialog closes, the
    ''' customer is reloaded from whatever tax id is then in txtCif.
    ''' </summary>
    Public Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarproformaExt"
            .ShowDialog()
            cargarCliente()
        End With
    End Sub
    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCif.LostFocus
        cargarCliente()
    End Sub
    Public Sub cargarCliente()
        ' An empty tax id does nothing. Otherwise the id is run through letraCif and written back
        ' before the lookup, and only the first matching row is used.
        If txtCif.Text = "" Then Exit Sub
        txtCif.Text = letraCif(txtCif.Text)
        Dim consulta As DataTable = consultar("SELECT * FROM ing_clientes WHERE cif='" & txtCif.Text.Replace("\", "\\").Replace("'", "''") & "'", modConexionServer.bdEmpresaServer)
        If consulta.Rows.Count <> 0 Then
            lbidcliente.Text = consulta.Rows(0)("id")
            txtNombreCliente.Text = consulta.Rows(0)("nombre") & " " & consulta.Rows(0)("apellido1") & " " & consulta.Rows(0)("apellido2")
            lbCliente.Text = consulta.Rows(0)("nombre") & " " & consulta.Rows(0)("apellido1") & " " & consulta.Rows(0)("apellido2")
            lbdireccion.Text = ""
            lbPoblacion.Text = ""
            ' Each address part is appended only when it is non-empty, so via "C/", direccion
            ' "Mayor", numero "5", piso "2", puerta "B" gives "C/ Mayor, 5 - 2B".
            If consulta.Rows(0)("via") <> "" Then
                lbdireccion.Text = consulta.Rows(0)("via")
            End If
            If consulta.Rows(0)("direccion") <> "" Then lbdireccion.Text = lbdireccion.Text & " " & consulta.Rows(0)("direccion")
            If consulta.Rows(0)("numero") <> "" Then lbdireccion.Text = lbdireccion.Text & ", " & consulta.Rows(0)("numero")
            If consulta.Rows(0)("escalera") <> "" Then lbdireccion.Text = lbdireccion.Text & " Esc:" & consulta.Rows(0)("escalera")
            If consulta.Rows(0)("piso") <> "" Then lbdireccion.Text = lbdireccion.Text & " - " & consulta.Rows(0)("piso")
            If consulta.Rows(0)("puerta") <> "" Then lbdireccion.Text = lbdireccion.Text & consulta.Rows(0)("puerta")
            If consulta.Rows(0)("codigopostal") <> "" Then lbPoblacion.Text = consulta.Rows(0)("codigopostal")
            If consulta.Rows(0)("poblacion") <> "" Then lbPoblacion.Text = lbPoblacion.Text & " " & consulta.Rows(0)("poblacion")
            If consulta.Rows(0)("provincia") <> "" Then lbPoblacion.Text = lbPoblacion.Text & " (" & consulta.Rows(0)("provincia") & ")"
            ' The country is appended only when it is not ESPAÑA.
            If consulta.Rows(0)("pais") <> "" And consulta.Rows(0)("pais") <> "ESPAÑA" Then lbPoblacion.Text = lbPoblacion.Text & " " & consulta.Rows(0)("pais")
            lbRuta.Text = consulta.Rows(0)("ruta")
            lbCif.Text = consulta.Rows(0)("cif")
            chRecargo.Checked = consulta.Rows(0)("recargo")
            ' When the customer has no payment method, the payment and account fields keep their
            ' earlier values.
            If consulta.Rows(0)("formapago") <> "" Then
                txtFormaPago.Text = consulta.Rows(0)("formapago")
                txtPlazos.Value = consulta.Rows(0)("numpagos")
                ' If reading a pago column throws, the boxes already filled keep their new values
                ' and the rest stay as they were.
                Try
                    txtPlazo1.Text = consulta.Rows(0)("pago1").ToString
                    txtPlazo2.Text = consulta.Rows(0)("pago2").ToString
                    txtPlazo3.Text = consulta.Rows(0)("pago3").ToString
                    txtPlazo4.Text = consulta.Rows(0)("pago4").ToString
                Catch ex As Exception

                End Try
                ' The stored IBAN is split into six groups of 4 characters. Mid returns an empty
                ' string past the end, so a shorter IBAN leaves the trailing boxes blank.
                txtCcc1.Text = Mid(consulta.Rows(0)("iban"), 1, 4)
                txtCcc2.Text = Mid(consulta.Rows(0)("iban"), 5, 4)
                txtCcc3.Text = Mid(consulta.Rows(0)("iban"), 9, 4)
                txtCcc4.Text = Mid(consulta.Rows(0)("iban"), 13, 4)
                txtCcc5.Text = Mid(consulta.Rows(0)("iban"), 17, 4)
                txtCcc6.Text = Mid(consulta.Rows(0)("iban"), 21, 4)
                chImprIbam.Checked = consulta.Rows(0)("imprimircuentaempresa")
            End If
            btnAñadirPartida.Focus()
        Else
            ' The new-customer editor is preset with cash payment, Spain and the typed tax id.
            ' After it closes the lookup runs again, so if no customer was saved the prompt comes
            ' back.
            If MsgBox("Cliente no encontrado, ¿Desea crearlo?", vbYesNo + vbInformation, "Aviso") = vbYes Then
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
    End Sub

    Private Sub btnCambiarEmpresa_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarListaClientes()
    End Sub
    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        seleccionarFormaPago(txtFormaPago, pnPlazos, pnIbam, chImprIbam, 47, txtPlazos, txtCcc1, txtCcc2, txtCcc3, txtCcc4, txtCcc5, txtCcc6)
    End Sub

    Private Sub txtPlazos_ValueChanged(sender As Object, e As EventArgs) Handles txtPlazos.ValueChanged
        ' The instalment boxes are reshaped first and the due dates are recalculated afterwards.
        cambiarNumeroPlazos(txtPlazos, txtPlazo1, txtPlazo2, txtPlazo3, txtPlazo4)
        cargarVencimientos()
    End Sub

End Class
