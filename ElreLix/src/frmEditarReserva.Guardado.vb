' Saves the reservation form to hpd_reservas and its guests to hpd_huespedes, and creates
' room-blocking reservations. gravar takes one of three paths: a new single-room reservation, a
' new multi-room one when lbIdHabitacion holds "ar" and arrayHabitaciones lists the rooms, or an
' update of the reservation in lbid. Extra rooms become separate rows whose idVinculo points at
' the main reservation. lbid holds that main id for guardarCargos, the guest inserts and facturar.
' btnBloquear_Click writes linked rows the same way, but with empty client data and numero 0.
Partial Public Class frmEditarReserva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the ids of the reservation rows written or updated, with the main reservation first.
    ''' </summary>
    Public Function gravar() As ArrayList
        Dim array As New ArrayList

        '-Ponemos el regimen
        Dim regimen As String
        ' With no regime button checked, regimen stays Nothing and is written as empty text. The
        ' checks are independent, so a later checked button would win.
        If rbRegimenAd.Checked Then
            regimen = "AD"
        End If
        If rbRegimenMp.Checked Then
            regimen = "MP"
        End If
        If rbRegimenPc.Checked Then
            regimen = "PC"
        End If

        ' Formatting and converting back strips the time of day from the date pickers.
        Dim fechaEntrada As Date = Format(dtpFechaEntrada.Value, "dd/MM/yyyy")
        Dim fechaSalida As Date = Format(dtpFechaSalida.Value, "dd/MM/yyyy")

        '-Si lo tenemos le damos valor al importe del deposito de garantia
        Dim deposito As Double
        ' The deposit text is converted implicitly to Double and stays 0 when the box is empty.
        If txtDepositoCargo.Text <> "" Then deposito = txtDepositoCargo.Text

        '-Si lo tenemos le damos su valor al id del cliente sino al cliente ficticio
        Dim idcliente As Integer
        If lbidcliente.Text <> "" Then
            idcliente = lbidcliente.Text
        Else
            ' Without a selected client, the reservation is attached to the ing_clientes row whose
            ' nombre is CLIENTES.
            idcliente = consultar("SELECT * FROM ing_clientes WHERE nombre='CLIENTES'", bdEmpresaServer).Rows(0)("id")
        End If

        Dim cliente As String
        cliente = txtCliente.Text
        Dim nombreCliente As String
        nombreCliente = lbNombreCliente.Text
        Dim ap1Cliente As String = lbApellido1Cliente.Text
        Dim ap2Cliente As String = lbApellido2Cliente.Text

        ' The reservation date passed to formatoFechaDb is the txtFecha text joined with the
        ' lbejercicio text.
        Dim fechaDb As String = formatoFechaDb(txtFecha.Text & lbejercicio.Text)
        Dim numero As Integer = lbNumeroContrato.Text

        ' When checkin or checkout is Nothing, this fixed text is written in place of a date.
        Dim checkinDatabase As String = "0001-01-01 00:00:00"
        If Not IsNothing(checkin) Then
            checkinDatabase = formatoFechaHoraDb(checkin)
        End If

        Dim checkoutDatabase As String = "0001-01-01 00:00:00"
        If Not IsNothing(checkout) Then
            checkoutDatabase = formatoFechaHoraDb(checkout)
        End If

        If lbid.Text = "" Then
            ' Multi-room new reservation: on the first pass lbid is empty, so idVinculo is 0 and
            ' that row becomes the main one. lbid then takes its id, and every later row links to
            ' it. Rooms 3, 5 and 7 inserted as ids 120, 121 and 122 get idVinculo 0, 120 and 120.
            If lbIdHabitacion.Text = "ar" Then
                Dim idVinculo As Integer = 0
                For Each habitacion In arrayHabitaciones
                    If lbid.Text <> "" Then
                        idVinculo = lbid.Text
                    End If
                    ' Every row of the group repeats the same dates, regime, client, guest count
                    ' and deposit; only idhabitacion and idVinculo differ.
                    execSql("INSERT INTO hpd_reservas (fecha, numero, entrada, salida, idhabitacion, regimen, idcliente, cliente, nombreCliente, apellido1Cliente, apellido2Cliente, telefono, email, formapago, adultos, otras, checkin, checkout, deposito, idmediador, idVinculo, sincronizado)VALUES ('" & fechaDb & "', " & numero & ",  '" & formatoFechaDb(fechaEntrada) & "', '" & formatoFechaDb(fechaSalida) & "', " & habitacion & ", '" & regimen & "', " & idcliente & ", '" &
                            textoSql(txtCliente.Text) & "', '" & textoSql(nombreCliente) & "', '" & textoSql(ap1Cliente) & "', '" & textoSql(ap2Cliente) & "', '" & textoSql(txtTelefono.Text) & "', '" & textoSql(txtEmail.Text) & "', '" & textoSql(txtFormaPago.Text) & "', " & udHuespedes.Value & ", '" & textoSql(txtOtras.Text) & "', '" & checkinDatabase & "', '" & checkoutDatabase & "', '" & deposito & "', " & txtMediador.SelectedValue & ", " & idVinculo & ",  '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

                    '-Añdimos a array de reservas
                    Dim idReserva As Integer = consultar("SELECT Max(id) AS MaxDeid FROM hpd_reservas", bdEmpresaServer).Rows(0)("MaxDeid")
                    ' Each new id is read back as the largest id in hpd_reservas, and only the
                    ' first one is kept in lbid.
                    If lbid.Text = "" Then
                        lbid.Text = idReserva
                    End If
                    array.Add(idReserva)
                Next
                ' Charges and guests are saved once, after the loop, against the main id in lbid,
                ' so the linked rows get no guest rows.
                guardarCargos()

                '-Añadimos los huespedes
                For i As Integer = 0 To lvHuespedes.Items.Count - 1
                    ' An empty id column is stored as idcliente 0. On new reservations every list
                    ' row is inserted, blanked ones included.
                    Dim idcc As Integer = 0
                    If lvHuespedes.Items(i).SubItems(1).Text <> "" Then
                        idcc = lvHuespedes.Items(i).SubItems(1).Text
                    End If
                    Dim cif As String = lvHuespedes.Items(i).SubItems(2).Text
                    Dim parentesco As String = lvHuespedes.Items(i).SubItems(4).Text
                    Dim nombre As String = lvHuespedes.Items(i).SubItems(6).Text
                    Dim apellido1 As String = lvHuespedes.Items(i).SubItems(7).Text
                    Dim apellido2 As String = lvHuespedes.Items(i).SubItems(8).Text
                    Dim telefono As String = lvHuespedes.Items(i).SubItems(9).Text
                    Dim telefono2 As String = lvHuespedes.Items(i).SubItems(10).Text
                    Dim email As String = lvHuespedes.Items(i).SubItems(11).Text

                    Dim titularContrato As Boolean = False

                    ' The holder is the row marked "x", and the Boolean is concatenated into the
                    ' SQL as True or False.
                    If lvHuespedes.Items(i).SubItems(5).Text = "x" Then titularContrato = True

                    execSql("INSERT INTO hpd_huespedes (idreserva, idcliente, cif, nombre, apellido1, apellido2, titularContrato, telefono, telefono2, email, parentesco) VALUES (" & lbid.Text & "," & idcc & ", '" & textoSql(cif) & "', '" & textoSql(nombre) & "', '" & textoSql(apellido1) & "', '" & textoSql(apellido2) & "', " & titularContrato & ", '" & textoSql(telefono) & "', '" & textoSql(telefono2) & "', '" & textoSql(email) & "', '" & textoSql(parentesco) & "')", bdEmpresaServer)
                Next

            Else

                ' Single-room new reservation: no idVinculo is written, and the new id is read
                ' back as the largest id in the table.
                execSql("INSERT INTO hpd_reservas (fecha, numero, entrada, salida, idhabitacion, regimen, idcliente, cliente, nombreCliente, apellido1Cliente, apellido2Cliente, telefono, email, formapago, adultos, otras, checkin, checkout, deposito, idmediador, sincronizado)VALUES ('" & fechaDb & "', " & numero & ", '" &
                        formatoFechaDb(fechaEntrada) & "', '" & formatoFechaDb(fechaSalida) & "', " & lbIdHabitacion.Text & ", '" & regimen & "', " & idcliente & ", '" & textoSql(txtCliente.Text) & "', '" & textoSql(nombreCliente) & "', '" & textoSql(ap1Cliente) & "', '" & textoSql(ap2Cliente) &
                        "', '" & textoSql(txtTelefono.Text) & "', '" & textoSql(txtEmail.Text) & "', '" & textoSql(txtFormaPago.Text) & "', " & udHuespedes.Value & ", '" & textoSql(txtOtras.Text) & "', '" & checkinDatabase & "', '" & checkoutDatabase & "', '" & deposito & "', " & txtMediador.SelectedValue & ",  '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

                lbid.Text = consultar("SELECT Max(id) AS MaxDeid FROM hpd_reservas", bdEmpresaServer).Rows(0)("MaxDeid")

                array.Add(lbid.Text)

                guardarCargos()

                '-Añadimos los huespedes
                For i As Integer = 0 To lvHuespedes.Items.Count - 1
                    Dim idcc As Integer = 0
                    If lvHuespedes.Items(i).SubItems(1).Text <> "" Then
                        idcc = lvHuespedes.Items(i).SubItems(1).Text
                    End If
                    Dim cif As String = lvHuespedes.Items(i).SubItems(2).Text
                    Dim parentesco As String = lvHuespedes.Items(i).SubItems(4).Text
                    Dim nombre As String = lvHuespedes.Items(i).SubItems(6).Text
                    Dim apellido1 As String = lvHuespedes.Items(i).SubItems(7).Text
                    Dim apellido2 As String = lvHuespedes.Items(i).SubItems(8).Text
                    Dim telefono As String = lvHuespedes.Items(i).SubItems(9).Text
                    Dim telefono2 As String = lvHuespedes.Items(i).SubItems(10).Text
                    Dim email As String = lvHuespedes.Items(i).SubItems(11).Text

                    Dim titularContrato As Boolean = False

                    If lvHuespedes.Items(i).SubItems(5).Text = "x" Then titularContrato = True

                    execSql("INSERT INTO hpd_huespedes (idreserva, idcliente, cif, nombre, apellido1, apellido2, titularContrato, telefono, telefono2, email, parentesco) VALUES (" & lbid.Text & "," & idcc & ", '" & textoSql(cif) & "', '" & textoSql(nombre) & "', '" & textoSql(apellido1) & "', '" & textoSql(apellido2) & "', " & titularContrato & ", '" & textoSql(telefono) & "', '" & textoSql(telefono2) & "', '" & textoSql(email) & "', '" & textoSql(parentesco) & "')", bdEmpresaServer)
                Next

            End If

        Else

            ' Update path: rows linked to the main reservation are deleted first and rebuilt from
            ' arrayHabitaciones below, while the main row keeps its id.
            Dim idvinculo As Integer = lbid.Text

            '-borramos las reservas menos la principal
            execSql("DELETE FROM hpd_reservas WHERE idVinculo=" & idvinculo & "", bdEmpresaServer)

            '-Actualizamos la reserva principal
            Dim habitacion As String = ""

            ' In multi-room mode the main row takes the first room of arrayHabitaciones, and the
            ' other rooms become linked rows from index 1.
            If lbIdHabitacion.Text <> "ar" Then
                habitacion = " idhabitacion=" & lbIdHabitacion.Text & ","
            Else
                habitacion = " idhabitacion=" & arrayHabitaciones(0) & ","
            End If

            ' The OR idVinculo condition matches no extra rows here, because the linked rows were
            ' just deleted, so only the main row changes.
            execSql("UPDATE hpd_reservas SET fecha='" & fechaDb & "', numero=" & numero & ", entrada='" & formatoFechaDb(fechaEntrada) & "', salida='" & formatoFechaDb(fechaSalida) & "', " & habitacion & " regimen= '" &
                        regimen & "', idcliente=" & idcliente & ", cliente='" & textoSql(txtCliente.Text) & "',  nombreCliente='" & textoSql(nombreCliente) & "', apellido1Cliente='" & textoSql(ap1Cliente) & "', apellido2Cliente='" & textoSql(ap2Cliente) & "', telefono='" & textoSql(txtTelefono.Text) & "', email='" & textoSql(txtEmail.Text) &
                        "', formapago='" & textoSql(txtFormaPago.Text) & "', adultos=" & udHuespedes.Value & ", otras='" & textoSql(txtOtras.Text) & "', checkin= '" & checkinDatabase & "', checkout= '" & checkoutDatabase & "', deposito='" & deposito & "', idmediador=" & txtMediador.SelectedValue & ", sincronizado='" & formatoFechaHoraDb(Date.Now) &
                        "'" & " WHERE (id=" & lbid.Text & " OR idVinculo=" & idvinculo & ")", bdEmpresaServer)

            ' The main id is added first, so the returned list starts with it.
            array.Add(lbid.Text)

            '-Añdimos las demas reservas
            For i As Integer = 1 To arrayHabitaciones.Count - 1
                ' Each insert gets its own sincronizado text, and the new id is read back as the
                ' largest id carrying that stamp.
                Dim sinc As String = formatoFechaHoraDb(Date.Now)
                execSql("INSERT INTO hpd_reservas (fecha, numero, entrada, salida, idhabitacion, regimen, idcliente, cliente, nombreCliente, apellido1Cliente, apellido2Cliente, telefono, email, formapago, adultos, otras, checkin, checkout, deposito, idmediador, idVinculo, sincronizado)VALUES ('" & fechaDb & "', " & numero & ",  '" & formatoFechaDb(fechaEntrada) & "', '" & formatoFechaDb(fechaSalida) & "', " & arrayHabitaciones(i) & ", '" & regimen & "', " & idcliente & ", '" &
                            textoSql(txtCliente.Text) & "', '" & textoSql(nombreCliente) & "', '" & textoSql(ap1Cliente) & "', '" & textoSql(ap2Cliente) & "', '" & textoSql(txtTelefono.Text) & "', '" & textoSql(txtEmail.Text) & "', '" & textoSql(txtFormaPago.Text) & "', " & udHuespedes.Value & ", '" & textoSql(txtOtras.Text) & "', '" & checkinDatabase & "', '" & checkoutDatabase & "', '" & deposito & "', " & txtMediador.SelectedValue & ", " & idvinculo & ",  '" & sinc & "')", bdEmpresaServer)


                '-Añadimos a array de reservas
                Dim idReserva As Integer = consultar("SELECT Max(id) AS MaxDeid FROM hpd_reservas WHERE sincronizado='" & sinc & "'", bdEmpresaServer).Rows(0)("MaxDeid")
                ' lbid is already set on this path, so this branch never replaces it.
                If lbid.Text = "" Then
                    lbid.Text = idReserva
                End If
                array.Add(idReserva)

            Next
            ' Charges are saved after all rows exist. The guests of the main reservation are then
            ' deleted and reinserted from the list, so edits made in lvHuespedes take effect.
            guardarCargos()

            '-Borramos los huespedes para añadirlos ahora
            execSql("DELETE FROM hpd_huespedes WHERE idreserva=" & lbid.Text & "", bdEmpresaServer)

            '-Añadimos los huespedes
            For i As Integer = 0 To lvHuespedes.Items.Count - 1
                Dim idcc As Integer = 0
                If lvHuespedes.Items(i).SubItems(1).Text <> "" Then
                    idcc = lvHuespedes.Items(i).SubItems(1).Text
                End If
                Dim cif As String = lvHuespedes.Items(i).SubItems(2).Text
                Dim parentesco As String = lvHuespedes.Items(i).SubItems(4).Text
                Dim nombre As String = lvHuespedes.Items(i).SubItems(6).Text
                Dim apellido1 As String = lvHuespedes.Items(i).SubItems(7).Text
                Dim apellido2 As String = lvHuespedes.Items(i).SubItems(8).Text
                Dim telefono As String = lvHuespedes.Items(i).SubItems(9).Text
                Dim telefono2 As String = lvHuespedes.Items(i).SubItems(10).Text
                Dim email As String = lvHuespedes.Items(i).SubItems(11).Text

                Dim titularContrato As Boolean = False

                If lvHuespedes.Items(i).SubItems(5).Text = "x" Then titularContrato = True

                ' Rows blanked by btnEliminarHuesped_Click have no CIF and no name and are
                ' skipped, so deleted guests do not return.
                If cif <> "" OrElse nombre <> "" Then
                    execSql("INSERT INTO hpd_huespedes (idreserva, idcliente, cif, nombre, apellido1, apellido2, titularContrato, telefono, telefono2, email, parentesco) VALUES (" & lbid.Text & "," & idcc & ", '" & textoSql(cif) & "', '" & textoSql(nombre) & "', '" & textoSql(apellido1) & "', '" & textoSql(apellido2) & "', " & titularContrato & ", '" & textoSql(telefono) & "', '" & textoSql(telefono2) & "', '" & textoSql(email) & "', '" & textoSql(parentesco) & "')", bdEmpresaServer)
                End If
            Next
        End If

        Return array

    End Function

    ''' <summary>
    ''' Blocks rooms for the chosen dates by inserting reservations with numero 0, idcliente 0,
    ''' empty client fields and the fixed checkin and checkout text. Unlike gravar, it writes no
    ''' deposit, charges or guests.
    ''' </summary>
    Private Sub btnBloquear_Click(sender As Object, e As EventArgs) Handles btnBloquear.Click

        If lbIdHabitacion.Text = "" Then
            MsgBox("Ponga la habitacion/es", vbInformation + vbOKOnly, "Aviso")
            btnBuscarHabitacion.Focus()
            Exit Sub
        End If

        If MsgBox("¿Esta seguro de bloquear las habitaciones seleccionadas entre estas fechas?", vbYesNo + vbInformation, "Aviso") = vbYes Then

            Dim array As New ArrayList

            '-ponemos la fecha de la reserva
            Dim fechaDb As String = formatoFechaDb(txtFecha.Text & lbejercicio.Text)
            Dim fechaEntrada As Date = Format(dtpFechaEntrada.Value, "dd/MM/yyyy")
            Dim fechaSalida As Date = Format(dtpFechaSalida.Value, "dd/MM/yyyy")

            Dim idVinculo As Integer = 0
            ' Multi-room blocking chains idVinculo as gravar does. The first row stays unlinked
            ' unless lbid already held an id, and later rows link to the first. The progress
            ' form's maximum is the room count, and it advances once per room.
            If lbIdHabitacion.Text = "ar" Then

                frmProgreso.Show()
                Dim maxi As Integer = arrayHabitaciones.Count
                frmProgreso.pbProceso.Maximum = maxi

                '-Añdimos los demas pasomos a tener varias habitaciones
                For i As Integer = 0 To maxi - 1
                    If lbid.Text <> "" Then
                        idVinculo = lbid.Text
                    End If

                    execSql("INSERT INTO hpd_reservas (fecha, numero, entrada, salida, idhabitacion, regimen, idcliente, cliente, nombreCliente, apellido1Cliente, apellido2Cliente, telefono, email, formapago, adultos, otras, checkin, checkout, idmediador, idVinculo, sincronizado)VALUES ('" & fechaDb & "', 0,  '" & formatoFechaDb(fechaEntrada) & "', '" & formatoFechaDb(fechaSalida) & "', " & arrayHabitaciones(i) & ", '', 0, '', '', '', '', '', '', '', 0, '', '0001-01-01 00:00:00', '0001-01-01 00:00:00', 0, " & idVinculo & ",  '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

                    '-Añadimos a array de reservas
                    Dim idReserva As Integer = consultar("SELECT Max(id) AS MaxDeid FROM hpd_reservas", bdEmpresaServer).Rows(0)("MaxDeid")
                    ' If lbid was empty, the first blocked row becomes the form's reservation.
                    If lbid.Text = "" Then
                        lbid.Text = idReserva
                    End If
                    array.Add(idReserva)
                    'ProgressBar
                    frmProgreso.progreso(i)
                Next
                frmProgreso.Close()

            Else
                ' A single-room block keeps idVinculo 0, so it is never linked, even when lbid
                ' already has a value.
                execSql("INSERT INTO hpd_reservas (fecha, numero, entrada, salida, idhabitacion, regimen, idcliente, cliente, nombreCliente, apellido1Cliente, apellido2Cliente, telefono, email, formapago, adultos, otras, checkin, checkout, idmediador, idVinculo, sincronizado)VALUES ('" & fechaDb & "', 0,  '" & formatoFechaDb(fechaEntrada) & "', '" & formatoFechaDb(fechaSalida) & "', " & lbIdHabitacion.Text & ", '', 0, '', '', '', '', '', '', '', 0, '', '0001-01-01 00:00:00', '0001-01-01 00:00:00', 0, " & idVinculo & ",  '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)

                '-Añadimos a array de reservas
                Dim idReserva As Integer = consultar("SELECT Max(id) AS MaxDeid FROM hpd_reservas", bdEmpresaServer).Rows(0)("MaxDeid")
                If lbid.Text = "" Then
                    lbid.Text = idReserva
                End If
                array.Add(idReserva)
            End If
            enviarDatos(True)
        End If
    End Sub
End Class
