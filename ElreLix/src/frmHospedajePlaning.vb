''' <summary>
''' Shows the booking planner as a grid with one row per room and one column for each of the 31 days
''' from primerDia, and paints each reservation into the nights it occupies. cargardias rebuilds the
''' whole grid and then hands its reservation query to cargarReserva, which is Friend and accepts
''' any table with the same columns. borrarReserva and its two list wrappers clear painted
''' reservations again. Rows carry the room id in Tag and painted cells carry the reservation id,
''' and painting, clearing and double-clicks all rely on those tags. primerDia is shared state that
''' cargardias must set before reservations are painted or the view is moved, searched or booked
''' from.
''' </summary>
Public Class frmHospedajePlaning
    ' Días que muestra el planning a partir del primero.
    Const DIAS As Integer = 31
    ''' <summary>
    ''' First day shown; column index d always stands for primerDia plus d days, so it must stay in
    ''' step with the columns cargardias builds.
    ''' </summary>
    Dim primerDia As Date

    Friend Sub cargarPlaning()
        cargardias(Date.Today)
    End Sub

    ''' <summary>
    ''' Una fila por habitación y una columna por día desde la fecha dada, con las reservas que
    ''' caen en esos días.
    ''' </summary>
    Friend Sub cargardias(fecha As Date)
        primerDia = fecha.Date
        dgPlaning.RowHeadersWidth = 180
        dgPlaning.ReadOnly = True
        lbFecha.Text = Format(primerDia, "MMMM yyyy")
        dgPlaning.Rows.Clear()
        dgPlaning.Columns.Clear()
        For d As Integer = 0 To DIAS - 1
            dgPlaning.Columns.Add("d" & d, Format(primerDia.AddDays(d), "ddd dd/MM"))
            dgPlaning.Columns(d).Width = 90
        Next
        Dim habitaciones As DataTable = consultar("SELECT h.id, CONCAT(h.nombre,' (',t.tipo,')') nombre FROM hpd_habitaciones h JOIN hpd_tipos t ON h.idtipo=t.id ORDER BY h.nombre", bdEmpresaServer)
        For Each habitacion As DataRow In habitaciones.Rows
            Dim fila As Integer = dgPlaning.Rows.Add()
            dgPlaning.Rows(fila).HeaderCell.Value = habitacion("nombre")
            ' The room id kept in Tag is what cargarReserva matches against each reservation's id
            ' column and what a double-click passes on as the room.
            dgPlaning.Rows(fila).Tag = habitacion("id")
        Next
        ' A reservation is fetched when it overlaps the window, arriving before the day after the
        ' last column and leaving after the first day. For example, with primerDia 01/03 the
        ' window ends 01/04, so a stay from 28/02 to 02/03 is included. checkin and checkout come
        ' back true once their date differs from 0001-01-01.
        cargarReserva(consultar("SELECT h.id, r.id idReserva, r.cliente, r.entrada, r.salida, r.checkin<>'0001-01-01' checkin, r.checkout<>'0001-01-01' checkout FROM hpd_reservas r JOIN hpd_habitaciones h ON h.id=r.idhabitacion " &
            "WHERE r.papelera=0 AND r.entrada<@p1 AND r.salida>@p0", bdEmpresaServer, primerDia, primerDia.AddDays(DIAS)))
    End Sub

    ''' <summary>
    ''' Pinta cada reserva (id de habitación, idReserva, cliente, entrada, salida, checkin,
    ''' checkout) en las noches que ocupa, quitando antes lo que tuviera pintado.
    ''' </summary>
    Friend Sub cargarReserva(dtPlaning As DataTable)
        For Each reserva As DataRow In dtPlaning.Rows
            ' Clearing first lets a reservation be repainted after its dates or room change
            ' without leaving its old cells painted.
            borrarReserva(reserva("idReserva"))
            For Each fila As DataGridViewRow In dgPlaning.Rows
                If fila.Tag.ToString <> reserva("id").ToString Then Continue For
                For d As Integer = 0 To DIAS - 1
                    Dim dia As Date = primerDia.AddDays(d)
                    ' The arrival night is painted and the departure day is not: entrada 03/03 and
                    ' salida 05/03 paint only 03/03 and 04/03.
                    If dia >= CDate(reserva("entrada")) AndAlso dia < CDate(reserva("salida")) Then
                        fila.Cells(d).Value = reserva("cliente")
                        fila.Cells(d).Tag = reserva("idReserva")
                        ' Checkout takes priority over checkin: gray once checked out, green if
                        ' only checked in, blue before either.
                        fila.Cells(d).Style.BackColor = If(CBool(reserva("checkout")), Color.LightGray, If(CBool(reserva("checkin")), Color.LightGreen, Color.LightSkyBlue))
                    End If
                Next
            Next
        Next
    End Sub

    Friend Sub borrarReservasAr(lista As ArrayList)
        For Each idReserva In lista
            borrarReserva(idReserva)
        Next
    End Sub

    Friend Sub borrarReservasTb(tbReservas As DataTable)
        For Each reserva As DataRow In tbReservas.Rows
            ' Reads the reservation id from a column named id, unlike cargarReserva, which reads
            ' idReserva.
            borrarReserva(reserva("id"))
        Next
    End Sub

    Private Sub borrarReserva(idReserva As Integer)
        For Each fila As DataGridViewRow In dgPlaning.Rows
            For Each celda As DataGridViewCell In fila.Cells
                ' Every cell of every row is checked, so the reservation is cleared wherever it
                ' was painted.
                If celda.Tag IsNot Nothing AndAlso CInt(celda.Tag) = idReserva Then
                    celda.Value = Nothing
                    celda.Tag = Nothing
                    celda.Style.BackColor = Color.Empty
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sobre una reserva la abre; sobre un bloqueo (reserva sin cliente) abre su desbloqueo; sobre
    ''' un hueco abre una reserva nueva para esa habitación.
    ''' </summary>
    Private Sub dgPlaning_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgPlaning.CellDoubleClick
        ' Clicks on a row or column header give an index of -1 and are ignored.
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        Dim celda As DataGridViewCell = dgPlaning.Rows(e.RowIndex).Cells(e.ColumnIndex)
        If celda.Tag IsNot Nothing AndAlso celda.Value & "" = "" Then
            With frmDesbloquearReservas
                .lbid.Text = celda.Tag
                .cargarDatos()
                .ShowDialog()
            End With
            Exit Sub
        End If
        With frmEditarReserva
            .cargarTipos()
            .lbDestino.Text = "planing"
            .cargarActividades()
            .cargarMediadores()
            If celda.Tag IsNot Nothing Then
                .lbid.Text = celda.Tag
                .btnFacturar.Visible = True
                .cargarDatos()
            Else
                .txtFecha.Text = Format(Date.Today, "dd/MM")
                .lbejercicio.Text = "/" & Date.Today.Year
                .numeroReserva()
                ' A new booking starts on the clicked column's day for one night: with primerDia
                ' 01/03, column 4 gives entry 05/03 and exit 06/03.
                .dtpFechaEntrada.Value = primerDia.AddDays(e.ColumnIndex)
                .dtpFechaSalida.Value = primerDia.AddDays(e.ColumnIndex + 1)
                ' The room's type, then the form's own search of the free rooms of that type on
                ' those dates: the room stays chosen only if it is free.
                .lbIdHabitacion.Text = dgPlaning.Rows(e.RowIndex).Tag
                .cargarHabitacion()
                .lbIdHabitacion.Text = ""
                .buscarHabitacionesDisponibles()
                If .arrayHabitaciones.Contains(dgPlaning.Rows(e.RowIndex).Tag) Then
                    .lbIdHabitacion.Text = dgPlaning.Rows(e.RowIndex).Tag
                    .cargarHabitacion()
                End If
            End If
            .ShowDialog()
        End With
    End Sub

    Private Sub btnFecha_Click(sender As Object, e As EventArgs) Handles btnFecha.Click
        With frmCalendario
            .lbDestino.Text = "planingreservas"
            .ShowDialog()
        End With
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        With frmBuscarReserva
            ' The search covers the whole calendar year of the first day shown, not just the 31
            ' visible days.
            .txtDesdeFecha.Text = "01/01/" & primerDia.Year
            .txtHastaFecha.Text = "31/12/" & primerDia.Year
            .cargarDatos()
            .ShowDialog()
        End With
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        ' Moves the window by a week while it shows 31 days, so consecutive views overlap.
        cargardias(primerDia.AddDays(-7))
    End Sub

    Private Sub btnSiguiente_Click(sender As Object, e As EventArgs) Handles btnSiguiente.Click
        cargardias(primerDia.AddDays(7))
    End Sub

    Private Sub frmHospedajePlaning_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
