' Fills the reservation form's client fields from ing_clientes, found either by the stored client
' id or by the document number typed in txtCifCliente. If no client matches the document, it
' offers to create one in frmEditarCliente. On acceptance, it checks the room, client, guest count
' and guest rows, may mark check-in, and saves with gravar. It then sends the saved reservation
' and its linked reservations back to the planning form before disposing this form.
Imports MySql.Data.MySqlClient

Partial Public Class frmEditarReserva
    Inherits System.Windows.Forms.Form

    Public Sub cargarCliente()
        If lbidcliente.Text = "" Then Exit Sub
        Dim dtDatosCliente As DataTable = consultar("SELECT * FROM ing_clientes WHERE id=" & lbidcliente.Text & "", bdEmpresaServer)
        ' A missing row or a client whose cif is "0T" leaves every field and btnFacturar
        ' unchanged.
        If dtDatosCliente.Rows.Count = 0 OrElse dtDatosCliente.Rows(0)("cif") = "0T" Then Exit Sub

        txtCifCliente.Text = dtDatosCliente.Rows(0)("cif")
        ' Name and both surnames are joined with single spaces, so an empty surname leaves an
        ' extra space in the text.
        txtCliente.Text = dtDatosCliente.Rows(0)("nombre") & " " & dtDatosCliente.Rows(0)("apellido1") & " " & dtDatosCliente.Rows(0)("apellido2")
        txtTelefono.Text = dtDatosCliente.Rows(0)("telefono")
        txtEmail.Text = dtDatosCliente.Rows(0)("email")
        txtFormaPago.Text = dtDatosCliente.Rows(0)("formapago")
        ' btnFacturar is only revealed here, once a client has actually been loaded.
        btnFacturar.Visible = True
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        buscarcliente()
    End Sub

    ''' <summary>
    ''' Opens frmEditarHuesped as the contract holder, prefilled from this form's client values,
    ''' including the id in lbId.
    ''' </summary>
    Private Sub buscarcliente()
        With frmEditarHuesped
            .lbTitular.Text = "Titular del contrato"
            .chTitular.Visible = False
            .chTitular.Checked = True
            .Label2.Visible = False
            .txtParentesco.Visible = False

            .lbId.Text = lbidcliente.Text
            .txtCif.Text = txtCifCliente.Text
            .txtNombre.Text = lbNombreCliente.Text
            .txtApellido1.Text = lbApellido1Cliente.Text
            .txtApellido2.Text = lbApellido2Cliente.Text
            .txtTelefono.Text = txtTelefono.Text
            .txtEmail.Text = txtEmail.Text
            ' ShowDialog blocks until the dialog closes, so nothing after this runs while it is
            ' open.
            .ShowDialog()
        End With
    End Sub

    Private Sub txtCif_LostFocus(sender As Object, e As EventArgs) Handles txtCifCliente.LostFocus
        If txtCifCliente.Text = "" Then
            lbidcliente.Text = ""
            Exit Sub
        End If

        ' The typed value is replaced by letraCif's result before the lookup, so both the search
        ' and any new client use that form of the document.
        txtCifCliente.Text = letraCif(txtCifCliente.Text)
        Try
            ' When no client matches, Rows(0) throws IndexOutOfRangeException, and the first Catch
            ' turns that into the offer to create the client.
            lbidcliente.Text = consultar("SELECT * FROM ing_clientes WHERE cif='" & MySqlHelper.EscapeString(txtCifCliente.Text) & "'", bdEmpresaServer).Rows(0)("id")
            cargarCliente()
        Catch ex As IndexOutOfRangeException
            If MsgBox("Cliente no encontrado, ¿Desea crearlo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                With frmEditarCliente
                    .txtTipoDocumento.Text = "DNI"
                    .cargarVias()
                    .cargarPaises()
                    .txtFormaPago.Text = "EFECTIVO"
                    .txtPais.Text = "ESPAÑA"
                    .txtCif.Text = txtCifCliente.Text
                    .pnOtrosDni.Visible = True
                    If txtCliente.Text <> "" Then .txtNombre.Text = txtCliente.Text
                    .ShowDialog()
                End With
                cargarCliente()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' The checks run in order, and the first one that fails shows its message and stops the
        ' save.
        If lbIdHabitacion.Text = "" Then
            MsgBox("Ponga la habitacion", vbInformation, "Aviso")
            btnBuscarHabitacion.Focus()
            Exit Sub
        End If

        If txtCliente.Text = "" Then
            MsgBox("Ponga el cliente", vbInformation, "Aviso")
            txtCliente.Focus()
            Exit Sub
        End If

        If udHuespedes.Value = 0 Then
            MsgBox("Ponga al menos un huesped", vbInformation, "Aviso")
            Exit Sub
        End If

        If chCheckIn.Checked = True Then
            For row = 0 To lvHuespedes.Items.Count - 1
                ' A row is blocked when column 2 or column 3 is empty. A removed guest leaves both
                ' empty; it passes, and saving skips it.
                If (lvHuespedes.Items(row).SubItems(2).Text = "") <> (lvHuespedes.Items(row).SubItems(3).Text = "") Then
                    MsgBox("Debe completar los datos de todos los huespedes", vbInformation, "Aviso")
                    Exit Sub
                End If
            Next
        End If

        ' Offers check-in only for an entry date of today or earlier that is not yet checked in.
        If dtpFechaEntrada.Value.Date <= Date.Today AndAlso chCheckIn.Checked = False Then
            Dim entradas As Boolean = False
            For Each hues As ListViewItem In lvHuespedes.Items
                Dim edad As Int32 = 0
                If Not hues.SubItems(1).Text = "" Then edad = hues.SubItems(1).Text
                ' A nonzero number converts to True and zero to False. For guest values "34" then
                ' "0", the loop stops at the second guest and no prompt appears. An empty list
                ' also leaves entradas False.
                entradas = edad
                If Not entradas Then Exit For
            Next
            If entradas Then
                If MsgBox("¿Los huespedes han llegado?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
                    chCheckIn.Checked = True
                End If
            End If
        End If

        ' enviarDatos re-reads the reservation from the database, so it must run after gravar for
        ' the planning form to see what was stored.
        gravar()
        enviarDatos(True)
    End Sub

    Private Sub enviarDatos(cerrar As Boolean)
        Select Case lbDestino.Text
            Case "planing"
                If lbid.Text <> "" Then
                    ' Selects the reservation and every reservation whose idVinculo points to it,
                    ' skipping rows with papelera set. Check-in and check-out become true whenever
                    ' they differ from '0001-01-01'.
                    Dim dtPlaning As DataTable = consultar("SELECT hpd_habitaciones.id, CONCAT(hpd_habitaciones.nombre,' (',hpd_tipos.tipo,')') nombre, hpd_reservas.id idReserva,hpd_reservas.idcliente, hpd_reservas.idmediador, hpd_reservas.cliente, hpd_reservas.entrada, hpd_reservas.salida, hpd_reservas.checkin<>'0001-01-01' checkin, hpd_reservas.checkout<>'0001-01-01' checkout, hpd_reservas.idVinculo
FROM hpd_habitaciones JOIN hpd_tipos ON hpd_habitaciones.idtipo=hpd_tipos.id JOIN hpd_reservas ON hpd_habitaciones.id = hpd_reservas.idhabitacion
WHERE (hpd_reservas.id=" & lbid.Text & " OR hpd_reservas.idVinculo=" & lbid.Text & ") AND hpd_reservas.papelera=0", bdEmpresaServer)
                    If dtPlaning.Rows.Count > 0 Then
                        frmHospedajePlaning.cargarReserva(dtPlaning)
                    End If
                End If
                ' For the planning destination, passing False keeps the form open. Any other
                ' destination disposes it whatever cerrar is.
                If cerrar Then Me.Dispose()
            Case Else
                Me.Dispose()
        End Select
    End Sub

End Class
