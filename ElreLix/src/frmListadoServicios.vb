''' <summary>
''' Lists what happens in each room on the chosen date (arrivals, departures and ongoing stays)
''' using one UNION ALL query over reservations joined to rooms, and shows the rows in a list view.
''' The query result is kept in a field, so clicking a row, printing and exporting to PDF all reuse
''' the same rows. Each list item's text is its row index in that table. Double-clicking a row
''' passes the room id to the room editor or to the reservation form, depending on lbDestino, and
''' then the form disposes itself.
''' </summary>
Public Class frmListadoServicios

    ''' <summary>
    ''' Holds the rows from the last load, in the same order as the list items. It stays Nothing
    ''' until cargarListado runs.
    ''' </summary>
    Private tbOrdenanza As System.Data.DataTable

    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        cargarListado()

    End Sub
    Public Sub cargarListado()
        Dim sql As String = ""
        Dim union As String = " UNION ALL "
        ' The date is formatted once and inserted as a quoted literal into all three SELECTs.
        Dim fecha As String = formatoFechaDb(dtpFecha.Value)

        sql += "SELECT hpd_habitaciones.nombre AS habitacion, CONCAT('ENTRADA huesped ',hpd_reservas.cliente,' por una estancia de ', DATEDIFF(hpd_reservas.salida, hpd_reservas.entrada), ' noches') AS concepto, hpd_reservas.idhabitacion AS idhabitacion " &
        "FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id " &
        "WHERE hpd_reservas.entrada='" & fecha & "' AND hpd_reservas.papelera=0"

        sql += union & "SELECT hpd_habitaciones.nombre AS habitacion, CONCAT('SALIDA huesped ',hpd_reservas.cliente,' por una estancia de ', DATEDIFF(hpd_reservas.salida, hpd_reservas.entrada), ' noches') AS concepto, hpd_reservas.idhabitacion AS idhabitacion " &
        " FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id " &
        "WHERE hpd_reservas.salida='" & fecha & "' AND hpd_reservas.papelera=0"

        ' Ongoing stays need entrada before the date and salida after it. Arrival and departure
        ' days are left to the first two branches. The night number counts days since arrival:
        ' with entrada on the 10th, the 12th chosen and salida on the 15th, the text reads night 2
        ' of 5.
        sql += union & "SELECT hpd_habitaciones.nombre habitacion, CONCAT('ESTANCIA del huesped ',hpd_reservas.cliente,' de la noche ', DATEDIFF('" & fecha & "', hpd_reservas.entrada),' de ', DATEDIFF(hpd_reservas.salida, hpd_reservas.entrada),' noches') concepto, hpd_reservas.idhabitacion idhabitacion " &
        "FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id " &
        "WHERE hpd_reservas.entrada<'" & fecha & "' AND hpd_reservas.salida>'" & fecha & "' AND hpd_reservas.papelera=0"


        ' ORDER BY sorts the whole union. The alias habitacion comes from the first SELECT.
        tbOrdenanza = consultar(sql & " ORDER BY habitacion", modConexionServer.bdEmpresaServer)

        'Cargar listView
        lvListado.Items.Clear()
        For f As Integer = 0 To tbOrdenanza.Rows.Count - 1
            ' The item text is the row index f, which lvListado_Click reads back with CInt.
            ' Reordering the items or changing their text would point clicks at the wrong row.
            lvListado.Items.Add(CStr(f))
            lvListado.Items(f).SubItems.Add(tbOrdenanza.Rows(f).Item("habitacion"))
            lvListado.Items(f).SubItems.Add(tbOrdenanza.Rows(f).Item("concepto"))

        Next f

        lvListado.HideSelection = True

    End Sub

    Private Sub btnModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        modificar()

    End Sub

    Private Sub lvListado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListado.Click
        ' Stores the selected row's room id in lbid, where modificar and enviarDatos read it.
        If lvListado.SelectedItems.Count > 0 Then lbid.Text = CStr(tbOrdenanza.Rows(CInt(lvListado.SelectedItems(0).Text)).Item("idhabitacion"))
    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick

        enviarDatos()

    End Sub
    Public Sub enviarDatos()

        ' Any other destination just disposes the form.
        Select Case lbDestino.Text

            Case "principal"
                modificar()

            Case "editarreserva"

                With frmEditarReserva
                    .lbIdHabitacion.Text = lbid.Text

                    .txtHabitacion.ForeColor = SystemColors.WindowText


                End With

        End Select
        Me.Dispose()

    End Sub

    Public Sub modificar()
        ' An empty lbid means no row has been clicked yet, so nothing is edited.
        If lbid.Text <> "" Then
            With frmEditarHabitacion
                .lbId.Text = lbid.Text


                .cargarDatos()
                .ShowDialog()
                ' Reloads after the modal editor closes, so any changes show in the list.
                cargarListado()

            End With

        End If

    End Sub

    Private Sub frmListaHabitaciones_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub dtpFecha_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFecha.ValueChanged
        cargarListado()

    End Sub

    Private Sub btnDiaMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDiaMenos.Click
        ' Setting the value fires dtpFecha_ValueChanged, which reloads the list.
        dtpFecha.Value = dtpFecha.Value.AddDays(-1)

    End Sub

    Private Sub btnDiaMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDiaMas.Click
        dtpFecha.Value = dtpFecha.Value.AddDays(1)

    End Sub

    Private Sub btnHoy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHoy.Click
        dtpFecha.Value = Date.Now

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        informeOrdenanzaImprimir(tbOrdenanza, dtpFecha.Value.ToLongDateString)

    End Sub

    Private Sub btnPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPdf.Click

        With sfdPdf
            .Filter = ""
            .Title = "Informe"
            .FileName = "Informe de ordenanza.pdf"

            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                informeOrdenanzaPdf(tbOrdenanza, dtpFecha.Value.ToLongDateString, .FileName)
            End If

        End With


    End Sub
End Class
