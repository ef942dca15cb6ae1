' Handles room availability while a reservation is edited. Closing either date picker keeps
' departure after arrival, recomputes the night count, rebuilds the shared arrayHabitaciones list
' through buscarHabitacionesDisponibles and then calls calculoCargos. For a group it takes rooms
' the same client already holds for those exact dates; otherwise it checks each room against the
' reservations just before and just after the chosen arrival. btnBuscarHabitacion_Click turns
' either the assigned room or the arrayHabitaciones ids into a DataTable and shows it modally in
' frmListaHabitaciones.
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports Renci.SshNet

Partial Public Class frmEditarReserva
    Inherits System.Windows.Forms.Form

    '/- Contiene las habitaciones donde no hay reservas

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property HttpUtility As Object

    ''' <summary>
    ''' Disposes the form as it closes, so its controls and state are released rather than kept for
    ''' a later showing.
    ''' </summary>
    Private Sub frmEditarReserva_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub dtpFechaSalida_CloseUp(sender As Object, e As EventArgs) Handles dtpFechaSalida.CloseUp
        ' Equal dates move departure one day forward, as in the arrival handler below, so the stay
        ' keeps at least one night.
        If dtpFechaEntrada.Value >= dtpFechaSalida.Value Then
            dtpFechaSalida.Value = dtpFechaEntrada.Value.AddDays(1)
        End If
        ' DateDiff with "d" gives whole days between the two values; arrival on the 10th and
        ' departure on the 13th, at the same time of day, gives 3 nights.
        nudNumeroNoches.Value = DateDiff("d", dtpFechaEntrada.Value, dtpFechaSalida.Value)
        buscarHabitacionesDisponibles()
        calculoCargos()
    End Sub

    Private Sub dtpFechaEntrada_CloseUp(sender As Object, e As EventArgs) Handles dtpFechaEntrada.CloseUp
        If dtpFechaEntrada.Value >= dtpFechaSalida.Value Then
            dtpFechaSalida.Value = dtpFechaEntrada.Value.AddDays(1)
        End If
        nudNumeroNoches.Value = DateDiff("d", dtpFechaEntrada.Value, dtpFechaSalida.Value)
        buscarHabitacionesDisponibles()
        calculoCargos()
    End Sub
    Sub buscarHabitacionesDisponibles()
        ' Runs only while chBloqueo is unchecked and lbid is empty; otherwise arrayHabitaciones
        ' and txtHabitacion keep whatever they already held.
        If chBloqueo.Checked = False AndAlso lbid.Text = "" Then
            frmProgreso.Show()
            Dim fechaEntrada, fechaSalida As String
            ' The list is rebuilt from scratch, so earlier results for other dates cannot remain
            ' in it or be added twice.
            arrayHabitaciones.Clear()

            fechaEntrada = formatoFechaDb(dtpFechaEntrada.Value)
            fechaSalida = formatoFechaDb(dtpFechaSalida.Value)

            ' 1899-12-30

            If grupo = True Then
                ' Picks rooms that this client already reserved with exactly these arrival and
                ' departure dates, checkin equal to '1899-12-30' and papelera=0; single quotes in
                ' the client name are doubled to keep the SQL literal intact.
                Dim recordset = consultar("SELECT hpd_habitaciones.* FROM hpd_habitaciones JOIN hpd_reservas ON hpd_habitaciones.id = hpd_reservas.idhabitacion WHERE hpd_reservas.cliente='" & txtCliente.Text.Replace("'", "''") & "' And hpd_reservas.entrada='" & fechaEntrada & "' And hpd_reservas.salida='" & fechaSalida & "' AND hpd_reservas.checkin='1899-12-30'  AND hpd_reservas.papelera=0", bdEmpresaServer)
                ' The progress bar maximum is the row count, and progreso(a) advances it once per
                ' row.
                frmProgreso.pbProceso.Maximum = recordset.Rows.Count
                For a = 0 To recordset.Rows.Count - 1
                    arrayHabitaciones.Add(recordset.Rows(a)("id"))
                    frmProgreso.progreso(a)
                Next

            Else
                Dim dtConsultaHabitaciones As DataTable

                ' "Cualquiera" loads every room; any other text joins hpd_tipos and keeps only
                ' rooms of that type name.
                If txtTipo.Text = "Cualquiera" Then
                    dtConsultaHabitaciones = consultar("SELECT * FROM hpd_habitaciones", bdEmpresaServer)
                Else
                    Dim tipo_select = txtTipo.Text

                    ' condPreClientes sits right after WHERE; while it is empty the filter is the
                    ' type test alone.
                    Dim condPreClientes = ""

                    dtConsultaHabitaciones = consultar("SELECT * FROM hpd_habitaciones JOIN hpd_tipos ON hpd_habitaciones.idtipo=hpd_tipos.id WHERE " & condPreClientes & " hpd_tipos.tipo='" & tipo_select.Replace("'", "''") & "'", bdEmpresaServer)

                End If

                frmProgreso.pbProceso.Maximum = dtConsultaHabitaciones.Rows.Count

                For a = 0 To dtConsultaHabitaciones.Rows.Count - 1
                    '- Si hay una reserva en esa fecha para la habitación
                    Dim condicionEntrada, condicionSalida As Boolean
                    Try
                        ' Takes the latest reservation starting on or before the arrival. The side
                        ' is free when arrival is on or after its salida: a stay from the 10th to
                        ' the 12th leaves arrival on the 12th free. Format then CDate drops the
                        ' time of day before comparing.
                        Dim dataRow = consultar("SELECT entrada, salida FROM hpd_reservas WHERE entrada<='" & fechaEntrada & "' And idhabitacion=" & dtConsultaHabitaciones.Rows(a)("id") & " AND papelera=0 ORDER BY hpd_reservas.entrada DESC", bdEmpresaServer).Rows(0)
                        If CDate(Format(dtpFechaEntrada.Value, "dd/MM/yyyy")) >= CDate(dataRow("salida")) Then
                            condicionEntrada = True
                        Else
                            condicionEntrada = False
                        End If
                    Catch ex As IndexOutOfRangeException
                        ' Only a missing row leaves this side marked as free.
                        condicionEntrada = True
                    Catch ex As Exception
                        ' Any error other than a missing row marks the room as not free on this
                        ' side.
                        condicionEntrada = False
                    End Try
                    Try
                        ' Takes the earliest reservation starting strictly after the arrival;
                        ' departure on or before its entrada is free, so leaving on the 15th fits
                        ' a stay that begins on the 15th. No such reservation raises
                        ' IndexOutOfRangeException on Rows(0) and counts as free.
                        Dim dataRow = consultar("SELECT entrada FROM hpd_reservas WHERE entrada>'" & fechaEntrada & "' AND idhabitacion=" & dtConsultaHabitaciones.Rows(a)("id") & " AND papelera=0" & " ORDER BY hpd_reservas.entrada", bdEmpresaServer).Rows(0)

                        If CDate(Format(dtpFechaSalida.Value, "dd/MM/yyyy")) <= CDate(dataRow("entrada")) Then
                            condicionSalida = True
                        Else
                            condicionSalida = False
                        End If
                    Catch ex As IndexOutOfRangeException
                        condicionSalida = True
                    Catch ex As Exception
                        condicionSalida = False
                    End Try

                    ' A room is kept only when both the previous and the next reservation leave
                    ' the requested dates open.
                    If condicionEntrada = True And condicionSalida = True Then
                        arrayHabitaciones.Add(dtConsultaHabitaciones.Rows(a)("id"))
                    End If
                    frmProgreso.progreso(a)
                Next
                ' The colour is set only in the per-room search: blue when some room is free, red
                ' when none is.
                If arrayHabitaciones.Count <> 0 Then
                    txtHabitacion.ForeColor = Color.Blue
                Else
                    txtHabitacion.ForeColor = Color.Red
                End If
            End If
            ' The count message is written only while no room is assigned in lbIdHabitacion.
            If lbIdHabitacion.Text = "" Then
                txtHabitacion.Text = "Hay " & arrayHabitaciones.Count & " habitaciones disponibles"
            End If

            frmProgreso.Close()
        End If

    End Sub

    Private Sub btnBuscarHabitacion_Click(sender As Object, e As EventArgs) Handles btnBuscarHabitacion.Click
        If lbid.Text = "" Then

            buscarHabitaciones()
        Else
            ' The "estado" column is added but never filled below.
            Dim tabla As New DataTable("habitaciones")
            tabla.Columns.Add("id")
            tabla.Columns.Add("nombre")
            tabla.Columns.Add("tipo")
            tabla.Columns.Add("capacidad")
            tabla.Columns.Add("estado")
            tabla.Columns.Add("situacion")

            ' A numeric lbIdHabitacion lists just that room; otherwise every id in
            ' arrayHabitaciones is looked up with its own query.
            If IsNumeric(lbIdHabitacion.Text) Then
                Dim habitacion = consultar("SELECT hpd_habitaciones.*, hpd_tipos.tipo FROM hpd_habitaciones JOIN hpd_tipos ON hpd_habitaciones.idtipo=hpd_tipos.id WHERE hpd_habitaciones.id=" & lbIdHabitacion.Text & "", bdEmpresaServer).Rows(0)
                Dim capacidad As String

                ' capacidad stays Nothing when adultos is 0, so the capacity cell gets no guest
                ' count.
                If habitacion("adultos") <> 0 Then
                    capacidad = habitacion("adultos") & " huespedes"
                End If

                Dim row = tabla.NewRow

                row("id") = habitacion("id")
                row("nombre") = habitacion("nombre")
                row("tipo") = habitacion("tipo")
                row("capacidad") = capacidad
                row("situacion") = habitacion("situacion")
                tabla.Rows.Add(row)
            Else

                For Each habitacion In arrayHabitaciones

                    Dim habitacionDt As DataRow = consultar("SELECT hpd_habitaciones.*, hpd_tipos.tipo FROM hpd_habitaciones JOIN hpd_tipos ON hpd_habitaciones.idtipo=hpd_tipos.id WHERE hpd_habitaciones.id=" & habitacion & "", bdEmpresaServer).Rows(0)
                    Dim capacidad As String

                    If habitacionDt("adultos") <> 0 Then
                        capacidad = habitacionDt("adultos") & " huespedes"
                    End If

                    Dim row = tabla.NewRow
                    row("id") = habitacionDt("id")
                    row("nombre") = habitacionDt("nombre")
                    row("tipo") = habitacionDt("tipo")
                    row("capacidad") = capacidad
                    row("situacion") = habitacionDt("situacion")
                    tabla.Rows.Add(row)

                Next
            End If
            With frmListaHabitaciones
                .btnAñadir.Visible = False
                .btnEliminar.Visible = False
                .lbDestino.Text = "editarreserva"
                .gbBuscar.Visible = False
                If lbid.Text = "" Then
                    .lvListado.Top = 48
                    .lvListado.Height = 426
                    .chTodos.Visible = True
                Else
                    ' A zero width hides the id column while the id stays in each row.
                    .lvListado.Columns(0).Width = 0
                End If
                .cargarDisponibles(tabla)
                ' ShowDialog blocks here until frmListaHabitaciones is closed.
                .ShowDialog()
            End With

        End If

    End Sub

End Class
