''' <summary>
''' Lists a reservation together with every reservation linked to it, and deletes whichever rows the
''' user leaves checked. cargarDatos must run after lbid holds a reservation id, because it fills
''' lvListado, which btnAceptar_Click then reads. The deleted ids are passed to frmHospedajePlaning,
''' and the form then disposes itself.
''' </summary>
Public Class frmDesbloquearReservas

    Friend Sub cargarDatos()

        ' Rows(0) fails if no reservation has this id.
        Dim consulta As DataRow = consultar("SELECT * FROM hpd_reservas WHERE id=" & Val(lbid.Text) & "", bdEmpresaServer).Rows(0)
        ' A linked reservation is swapped for its group id, so reservation 15 with idVinculo 12
        ' lists 12 plus every row whose idVinculo is 12.
        If consulta("idVinculo") <> 0 Then
            lbid.Text = consulta("idVinculo")
        End If

        Dim dt As DataTable = consultar("SELECT hpd_reservas.id, hpd_habitaciones.nombre, hpd_tipos.tipo, hpd_habitaciones.adultos
FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id JOIN hpd_tipos ON hpd_habitaciones.idtipo=hpd_tipos.id
WHERE hpd_reservas.id = " & Val(lbid.Text) & " OR hpd_reservas.idVinculo=" & Val(lbid.Text) & "", bdEmpresaServer)
        lvListado.Items.Clear()

        For i As Integer = 0 To dt.Rows.Count - 1
            lvListado.Items.Add(dt.Rows(i).Item("id"))
            ' New rows take the current state of the check-all box.
            lvListado.Items(i).Checked = chTodos.Checked
            lvListado.Items(i).SubItems.Add(dt.Rows(i).Item("nombre"))
            lvListado.Items(i).SubItems.Add(dt.Rows(i).Item("tipo"))
            lvListado.Items(i).SubItems.Add(dt.Rows(i).Item("adultos") & " huespedes")
        Next
    End Sub

    Private Sub chTodos_Click(sender As System.Object, e As System.EventArgs) Handles chTodos.Click

        For i As Integer = 0 To lvListado.Items.Count - 1
            lvListado.Items(i).Checked = chTodos.Checked
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Dim lista As New ArrayList
        frmProgreso.Show()
        Dim total As Integer = lvListado.Items.Count
        frmProgreso.pbProceso.Maximum = total
        For i As Integer = 0 To total - 1
            If lvListado.Items(i).Checked Then
                Dim idReserva As Integer = lvListado.Items(i).Text
                execSql("DELETE FROM hpd_reservas WHERE id=" & idReserva & " ", bdEmpresaServer)
                lista.Add(idReserva)
            End If
            ' Progress advances for every row, checked or not, so it reaches the Maximum of total.
            frmProgreso.progreso(i)
        Next
        ' Gets the deleted ids, which may be an empty list.
        frmHospedajePlaning.borrarReservasAr(lista)
        frmProgreso.Close()
        Me.Dispose()
    End Sub
End Class
