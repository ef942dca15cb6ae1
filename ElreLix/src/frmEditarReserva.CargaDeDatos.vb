' Loads an existing reservation and its linked sub-reservations from MySQL into the edit form, and
' handles picking rooms and clients through modal list forms. cargarDatos is the entry point: it
' reads the reservation row and may switch lbid to the linked reservation's id. It then fills
' rooms, client, charges and guests, which each query by the current lbid. The room text box uses
' lbIdHabitacion as shared state: a numeric id for one room, "ar" when several are held in
' arrayHabitaciones, or empty. Each dialog is shown modally, so the code after ShowDialog runs
' only once the user closes it.
Imports MySql.Data.MySqlClient

Partial Public Class frmEditarReserva
    Inherits System.Windows.Forms.Form

    Private Sub buscarHabitaciones()
        ' When a room is already set, available rooms are looked up first, before
        ' arrayHabitaciones is read below.
        If lbIdHabitacion.Text <> "" Then buscarHabitacionesDisponibles()

        Dim dtAr As New DataTable("habitaciones")
        dtAr.Columns.Add("id")
        dtAr.Columns.Add("nombre")
        dtAr.Columns.Add("tipo")
        dtAr.Columns.Add("capacidad")
        dtAr.Columns.Add("estado")
        dtAr.Columns.Add("situacion")

        Dim capacidad As String
        For Each item In arrayHabitaciones
            ' Each id must exist with a valid idtipo, since Rows(0) is taken without checking the
            ' row count.
            Dim rowHb As DataRow = consultar("SELECT hpd_habitaciones.*, hpd_tipos.tipo " & "FROM hpd_habitaciones " & "JOIN hpd_tipos ON hpd_habitaciones.idtipo=hpd_tipos.id " & "WHERE hpd_habitaciones.id=" & item & "", bdEmpresaServer).Rows(0)

            ' A room with adultos = 2 gets "2 huespedes "; a room with 0 gets no capacity text.
            If (rowHb.Item("adultos")) <> 0 Then capacidad = rowHb.Item("adultos") & " huespedes " Else capacidad = Nothing
            Dim row As DataRow = dtAr.NewRow
            row("id") = rowHb.Item("id")
            row("nombre") = rowHb.Item("nombre")
            row("tipo") = rowHb.Item("tipo")
            row("capacidad") = capacidad
            row("situacion") = rowHb.Item("situacion")
            dtAr.Rows.Add(row)
        Next

        With frmListaHabitaciones

            ' Tells the shared list form which caller opened it.
            .lbDestino.Text = "editarreserva"

            .gbBuscar.Visible = False
            .btnAñadir.Visible = False
            .btnModificar.Visible = False
            .btnEliminar.Visible = False

            'muestra todas las habitaciones
            If lbid.Text = "" Then
                .lvListado.Top = 48
                .lvListado.Height = 426
                .chTodos.Visible = True

            Else
                .lvListado.Top = 48
                .lvListado.Height = 458

                .lvListado.Columns(0).Width = 0
            End If

            .cargarDisponibles(dtAr)
            ' Modal, so the refresh below runs only after the dialog closes and sees any change it
            ' made to the room fields.
            .ShowDialog()
        End With

        cargarHabitacion()
        calculoCargos()
    End Sub

    ''' <summary>
    ''' Replaces the current room selection with the given list, which must hold at least one id
    ''' because Item(0) is read when there is a single room.
    ''' </summary>
    Sub cargarSeleccionHabitaciones(ByVal habitaciones As ArrayList, ByVal calcularCargos As Boolean)
        arrayHabitaciones.Clear()
        arrayHabitaciones = habitaciones
        If arrayHabitaciones.Count > 1 Then
            ' "ar" marks a multi-room selection so that cargarHabitacion skips its single-room
            ' lookup.
            lbIdHabitacion.Text = "ar"
            txtHabitacion.ForeColor = SystemColors.WindowText
            txtHabitacion.Text = arrayHabitaciones.Count & " habitaciones seleccionadas"
        Else
            lbIdHabitacion.Text = arrayHabitaciones.Item(0)
            txtHabitacion.ForeColor = SystemColors.WindowText
            cargarHabitacion()
        End If

        ' Callers that will recalculate charges themselves can pass False to avoid doing it twice.
        If calcularCargos = True Then calculoCargos()
    End Sub

    Sub cargarDatos()
        Dim row As DataRow = consultar("SELECT * FROM hpd_reservas WHERE id=" & lbid.Text & "", bdEmpresaServer).Rows(0)
        ' From here on lbid holds the linked reservation's id, so rooms, charges and guests are
        ' loaded for that reservation.
        If row("idVinculo") <> 0 Then lbid.Text = row("idVinculo")

        cargarHabitacionesReserva()

        Dim fecha As Date = Date.Now

        '###ar comprueba si existe el campo para versiones anteriores
        If Not IsDBNull(row("fecha")) Then fecha = row("fecha")

        txtFecha.Text = Format(fecha, "dd/MM")
        lbejercicio.Text = "/" & fecha.Year
        lbNumeroContrato.Text = row("numero")

        dtpFechaEntrada.Value = row("entrada")
        dtpFechaSalida.Value = row("salida")

        ' Entrada on day 1 and salida on day 4 give 3 nights; a value outside the control's range
        ' falls back to its Minimum instead of raising an error.
        Dim noches As Integer = DateDiff("d", dtpFechaEntrada.Value, dtpFechaSalida.Value)
        If noches >= nudNumeroNoches.Minimum AndAlso noches <= nudNumeroNoches.Maximum Then
            nudNumeroNoches.Value = noches
        Else
            nudNumeroNoches.Value = nudNumeroNoches.Minimum
        End If

        txtCliente.Text = row("cliente")

        If Not IsDBNull(row("nombreCliente")) Then lbNombreCliente.Text = row("nombreCliente")
        If Not IsDBNull(row("apellido1Cliente")) Then lbApellido1Cliente.Text = row("apellido1Cliente")
        If Not IsDBNull(row("apellido2Cliente")) Then lbApellido2Cliente.Text = row("apellido2Cliente")
        txtTelefono.Text = row("telefono")
        txtEmail.Text = row("email")
        txtFormaPago.Text = row("formapago")
        lbidcliente.Text = row("idcliente")

        cargarCliente()

        ' Any other regimen value leaves the radio buttons as they were.
        Select Case row("regimen")
            Case "AD"
                rbRegimenAd.Checked = True
            Case "MP"
                rbRegimenMp.Checked = True
            Case "PC"
                rbRegimenPc.Checked = True
        End Select
        txtOtras.Text = row("otras")

        'checkin
        If Trim(row("checkin")) <> "0:00:00" Then
            chCheckIn.Checked = True

            checkin = row("checkin")
            lbCheckin.Text = Format(checkin, "dddd, d 'de' MMMM 'de' yyyy 'a las' H:mm")

            ' Check-out can only be marked once check-in exists.
            chCheckOut.Enabled = True
        End If

        'checkout
        If Trim(row("checkout")) <> "0:00:00" Then
            chCheckOut.Checked = True

            checkout = row("checkout")
            lbCheckOut.Text = Format(checkout, "dddd, d 'de' MMMM 'de' yyyy 'a las' H:mm")

            ' Once checked out, check-in can no longer be changed.
            chCheckIn.Enabled = False
            lbCheckin.Enabled = False
        End If

        If Not IsDBNull(row.Item("adultos")) Then udHuespedes.Value = row("adultos")

        Try
            ' A deposit that cannot convert to Double, such as NULL, is caught and leaves the box
            ' empty; a zero deposit leaves the box unchanged.
            Dim deposito As Double = row("deposito")
            If deposito <> 0 Then txtDepositoCargo.Text = FormatNumber(deposito)
        Catch ex As Exception
            txtDepositoCargo.Text = ""
        End Try


        ' Cleared first, so calling cargarDatos again does not duplicate charge lines.
        lvListadoCargos.Items.Clear()

        'carga cargos
        Dim rowCargos As DataTable = consultar("SELECT * FROM hpd_cargosreservas WHERE  idreserva=" & lbid.Text & "", bdEmpresaServer)
        For i = 0 To rowCargos.Rows.Count - 1
            Dim concepto As String = rowCargos.Rows(i).Item("concepto")
            Dim cantidad As Double = rowCargos.Rows(i).Item("cantidad")
            Dim precio As Double = rowCargos.Rows(i).Item("precio")
            Dim dto As Double = rowCargos.Rows(i).Item("dto")
            ' The discount is not applied here: cantidad 3 at precio 50 with dto 10 shows a
            ' subtotal of 150.
            Dim subtotal As Double = cantidad * precio
            ' The tax rate is looked up for today's date, not the reservation date.
            Dim totaliva As Double = ivaValor(rowCargos.Rows(i).Item("tipoiva"), formatoFechaDb(Date.Now))
            Dim fuente As String = "estancia" 'por defecto
            ' An empty fuente is shown as "estancia".
            If rowCargos.Rows(i).Item("fuente") <> "" Then fuente = rowCargos.Rows(i).Item("fuente")

            With lvListadoCargos
                .Items.Add(rowCargos.Rows(i).Item("id"))
                .Items(.Items.Count - 1).SubItems.Add(concepto)

                ' Zero values are shown as blank cells instead of 0.
                If cantidad <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(cantidad)
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If

                If precio <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(precio))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If

                If dto <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(dto))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If

                If subtotal <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(subtotal))
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If

                If totaliva <> 0 Then
                    .Items(.Items.Count - 1).SubItems.Add(totaliva)
                Else
                    .Items(.Items.Count - 1).SubItems.Add("")
                End If

                .Items(.Items.Count - 1).SubItems.Add(fuente)
            End With
        Next
        ' Totals are computed after all charge lines are in the list.
        cargarTotales()
        cargarHuespedes()

        txtMediador.SelectedValue = row("idmediador")

        chBloqueo.Visible = True
        If row.Item("idfactura") <> 0 Then
            lbIdFactura.Text = row.Item("idfactura")
            cbFacturado.Checked = True
            cbFacturado.Visible = True
        End If
    End Sub

    Private Sub cargarHabitacionesReserva()
        ' lbid must hold a number, since it is converted to Integer here.
        Dim idb As Integer = lbid.Text
        ' Gets the room of this reservation and of every reservation linked to it through
        ' idVinculo.
        Dim habitaciones As DataTable = consultar("SELECT hpd_habitaciones.id, hpd_habitaciones.nombre, hpd_tipos.tipo" & vbNewLine &
                                                  "FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id " &
                                                  "JOIN hpd_tipos ON hpd_habitaciones.idtipo=hpd_tipos.id" & vbNewLine &
                                                  "WHERE hpd_reservas.id = " & idb & " OR hpd_reservas.idVinculo=" & idb & "", bdEmpresaServer)
        If habitaciones.Rows.Count > 1 Then
            For i = 0 To habitaciones.Rows.Count - 1
                ' Ids are appended without clearing arrayHabitaciones first.
                arrayHabitaciones.Add(habitaciones.Rows(i).Item("id"))
            Next
            lbIdHabitacion.Text = "ar"
            txtHabitacion.ForeColor = SystemColors.WindowText
            txtHabitacion.Text = arrayHabitaciones.Count & " habitaciones seleccionadas"
        Else
            ' With a single result the room is shown by name and type; with none, Rows(0) fails.
            lbIdHabitacion.Text = habitaciones.Rows(0).Item("id")
            txtHabitacion.ForeColor = SystemColors.WindowText
            txtHabitacion.Text = habitaciones.Rows(0).Item("nombre") & "  (" & habitaciones.Rows(0).Item("tipo") & ")"
            txtTipo.Text = habitaciones.Rows(0).Item("tipo")
            btnBuscarHabitacion.Image = My.Resources.system_quick_restart
        End If
    End Sub

    Private Sub cargarHuespedes()
        Dim huespedes As DataTable = consultar("SELECT hpd_huespedes.id, hpd_huespedes.idcliente, hpd_huespedes.cif, hpd_huespedes.nombre, hpd_huespedes.apellido1, hpd_huespedes.apellido2, hpd_huespedes.parentesco, hpd_huespedes.titularContrato, hpd_huespedes.telefono, hpd_huespedes.telefono2, hpd_huespedes.email, ing_clientes.pais" & vbNewLine &
                                               "FROM hpd_huespedes LEFT JOIN ing_clientes ON hpd_huespedes.idcliente=ing_clientes.id" & vbNewLine &
                                               "WHERE idreserva=" & lbid.Text & "", bdEmpresaServer)

        ' Items are indexed by i below, which is only correct because the list starts empty.
        lvHuespedes.Items.Clear()

        For i As Integer = 0 To huespedes.Rows.Count - 1
            lvHuespedes.Items.Add(huespedes.Rows(i).Item("id"))
            lvHuespedes.Items(i).SubItems.Add(huespedes.Rows(i).Item("idcliente"))
            lvHuespedes.Items(i).SubItems.Add(huespedes.Rows(i).Item("cif"))
            ' Trimming removes the extra spaces left when a surname is empty.
            lvHuespedes.Items(i).SubItems.Add((huespedes.Rows(i).Item("nombre") & " " & huespedes.Rows(i).Item("apellido1") & " " & huespedes.Rows(i).Item("apellido2")).ToString.Trim)
            lvHuespedes.Items(i).SubItems.Add(huespedes.Rows(i).Item("parentesco"))

            Dim titular As String = ""
            ' The holder of the contract is marked with "x".
            If huespedes.Rows(i).Item("titularContrato") = True Then titular = "x"
            lvHuespedes.Items(i).SubItems.Add(titular)

            lvHuespedes.Items(i).SubItems.Add(huespedes.Rows(i).Item("nombre"))
            lvHuespedes.Items(i).SubItems.Add(huespedes.Rows(i).Item("apellido1"))
            lvHuespedes.Items(i).SubItems.Add(huespedes.Rows(i).Item("apellido2"))
            lvHuespedes.Items(i).SubItems.Add(huespedes.Rows(i).Item("telefono"))
            lvHuespedes.Items(i).SubItems.Add(huespedes.Rows(i).Item("telefono2"))
            lvHuespedes.Items(i).SubItems.Add(huespedes.Rows(i).Item("email"))

            Dim idCliente As Integer = Convert.ToInt32(huespedes.Rows(i).Item("idcliente"))
            Dim paisHuesped As String = If(IsDBNull(huespedes.Rows(i).Item("pais")), "", huespedes.Rows(i).Item("pais").ToString())

            ' Sin idcliente (0) o sin país -> marcar la fila en rojo
            If idCliente = 0 OrElse String.IsNullOrWhiteSpace(paisHuesped) Then
                lvHuespedes.Items(i).BackColor = Color.Red
            End If

        Next
    End Sub

    Sub cargarHabitacion()
        ' Skips the lookup when there is no room or when "ar" marks a multi-room selection.
        If Not (lbIdHabitacion.Text = "" Or lbIdHabitacion.Text = "ar") Then
            If grupo Then
                ' In a group, the reservation id is found by client, dates and room, and a match
                ' must exist because Rows(0) is read.
                lbid.Text = consultar("SELECT id FROM hpd_reservas WHERE cliente='" & MySqlHelper.EscapeString(txtCliente.Text) & "' And entrada='" & Format(dtpFechaEntrada.Value, "yyyy-MM-dd") & "' And salida='" & Format(dtpFechaSalida.Value, "yyyy-MM-dd") & "' And idhabitacion=" & lbIdHabitacion.Text & "", bdEmpresaServer).Rows(0)("id")
            End If

            Dim rowHabitacion As DataRow = consultar("SELECT hpd_habitaciones.*, hpd_tipos.tipo FROM hpd_habitaciones JOIN hpd_tipos ON hpd_habitaciones.idtipo=hpd_tipos.id WHERE hpd_habitaciones.id=" & lbIdHabitacion.Text & "", bdEmpresaServer).Rows(0)

            txtHabitacion.Text = rowHabitacion("nombre") & "  (" & rowHabitacion("tipo") & ")"

            txtTipo.Text = rowHabitacion("tipo")
        End If
    End Sub

    Sub buscarListaClientes()
        With frmListadoClientes
            .lbDestino.Text = "editarreserva"
            ' Client data is reloaded only after the modal client list closes, so any client
            ' chosen there is applied to the form.
            .cargarListado(0)
            .ShowDialog()
            'carga datos del cliente del contrato
            cargarCliente()
        End With
    End Sub
End Class
