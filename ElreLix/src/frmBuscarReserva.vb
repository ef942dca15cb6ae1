''' <summary>
''' Lists the company's active reservations whose arrival date falls in a date range, with an
''' optional text search, and lets the user open, print, export or renumber them. cargarDatos is the
''' single loader: the search box (through a timer), both date boxes and the edit dialog all trigger
''' it. tbReservas holds the last query result and is shared by the listing, printing, PDF export
''' and renumbering, so those act on what was last loaded.
''' </summary>
Public Class frmBuscarReserva
    Dim tbReservas As DataTable
    Friend Sub cargarDatos()
        ' If a date box holds text that is not a date, nothing is reloaded.
        If Not IsDate(txtDesdeFecha.Text) OrElse Not IsDate(txtHastaFecha.Text) Then Exit Sub
        Dim desdeFechaDb As String = formatoFechaDb(CDate(txtDesdeFecha.Text))
        Dim hastaFechaDb As String = formatoFechaDb(CDate(txtHastaFecha.Text))
        ' Backslashes and single quotes are doubled so the typed text can sit inside the quoted
        ' LIKE pattern.
        Dim buscaDb As String = txtbusca.Text.Replace("\", "\\").Replace("'", "''")
        Dim sql As String = "SELECT hpd_reservas.id, hpd_reservas.fecha, hpd_reservas.numero, hpd_reservas.cliente, hpd_habitaciones.nombre habitacion, hpd_reservas.entrada, hpd_reservas.salida, hpd_reservas.checkin, hpd_reservas.checkout, hpd_reservas.idfactura, hpd_reservas.idmediador, hpd_reservas.idVinculo, hpd_reservas.telefono
FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id
WHERE hpd_reservas.entrada BETWEEN '" & desdeFechaDb & "' AND '" & hastaFechaDb & "' AND hpd_reservas.idcliente<>0 AND hpd_reservas.papelera=0 AND CONCAT(hpd_reservas.numero,' ',hpd_reservas.cliente,' ',hpd_habitaciones.nombre,' ', hpd_reservas.telefono) LIKE '%" & buscaDb & "%' 
ORDER BY hpd_reservas.entrada"
        tbReservas = consultar(sql, bdEmpresaServer)
        lvListado.Items.Clear()
        ' The list is cleared first, so item n lines up with row n and Items(n) can be used for
        ' the subitems.
        For n As Integer = 0 To tbReservas.Rows.Count - 1
            ' A linked reservation shows its parent's id instead of its own, so opening it edits
            ' the parent.
            If tbReservas.Rows(n)("idVinculo") = 0 Then
                lvListado.Items.Add(tbReservas.Rows(n)("id"))
            Else
                lvListado.Items.Add(tbReservas.Rows(n)("idVinculo"))
            End If

            lvListado.Items(n).SubItems.Add(tbReservas.Rows(n)("numero"))
            lvListado.Items(n).SubItems.Add(tbReservas.Rows(n)("cliente"))
            lvListado.Items(n).SubItems.Add(tbReservas.Rows(n)("habitacion"))
            lvListado.Items(n).SubItems.Add(tbReservas.Rows(n)("entrada"))
            lvListado.Items(n).SubItems.Add(tbReservas.Rows(n)("salida"))
            Dim factura As String = "x"
            If tbReservas.Rows(n)("idfactura") = 0 Then factura = ""
            lvListado.Items(n).SubItems.Add(factura)
            lvListado.Items(n).SubItems.Add(tbReservas.Rows(n)("telefono"))
            Dim sCheckin, sCheckout As String
            sCheckin = tbReservas.Rows(n)("checkin")
            sCheckout = tbReservas.Rows(n)("checkout")
            ' Default colour is OrangeRed, or DeepSkyBlue when there is a mediator. The check-in
            ' state overrides both: check-in with checkout "0:00:00" gives Yellow, and both set
            ' gives GreenYellow.
            Dim miColor As Color = Color.OrangeRed ' color para las reservas

            If tbReservas.Rows(n)("idmediador") <> 0 Then miColor = Color.DeepSkyBlue
            Select Case True
                ' The times are compared as text against "0:00:00", which stands for "not yet
                ' done".
                Case sCheckin <> "0:00:00" AndAlso sCheckout = "0:00:00"
                    miColor = Color.Yellow ' color para las reservas con checkin y pendiente de checkout
                Case sCheckin <> "0:00:00" AndAlso sCheckout <> "0:00:00"
                    miColor = Color.GreenYellow ' color para las con checkin y checkout (finalizada)

            End Select
            lvListado.Items(n).BackColor = miColor
        Next

    End Sub
    Private Sub tmBusca_Tick(sender As Object, e As EventArgs) Handles tmBusca.Tick
        ' Each key press restarts the timer, so the query runs once typing pauses for the timer
        ' interval, not on every key.
        tmBusca.Stop()
        cargarDatos()
    End Sub

    Private Sub txtbusca_KeyUp(sender As Object, e As KeyEventArgs) Handles txtbusca.KeyUp
        tmBusca.Stop()
        tmBusca.Start()

    End Sub

    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        ' The typed date is normalised first, with the current year passed in, so cargarDatos sees
        ' a full date.
        txtDesdeFecha.Text = formatoCortoFecha(txtDesdeFecha.Text, Date.Now.Year)
        cargarDatos()
    End Sub
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoCortoFecha(txtHastaFecha.Text, Date.Now.Year)
        cargarDatos()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        abrirReserva()
    End Sub
    Private Sub abrirReserva()
        ' The first column holds the id or the parent id, so this is the reservation that gets
        ' opened.
        Dim idReserva As Integer = CInt(lvListado.SelectedItems(0).Text)
        With frmEditarReserva
            .cargarTipos()
            .lbDestino.Text = "planing"
            .cargarActividades()
            .chBloqueo.Visible = True
            .chBloqueo.Checked = True

            .cargarMediadores()
            .lbid.Text = idReserva
            .btnFacturar.Visible = True
            .cargarDatos()
            .ShowDialog()
            ' Reloads after the modal dialog closes so any edits show in the list.
            cargarDatos()

        End With
    End Sub
    Private Sub frmBuscarReserva_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        listadoReservasImprimir(tbReservas)
    End Sub

    Private Sub btnPdf_Click(sender As Object, e As EventArgs) Handles btnPdf.Click
        With sfdPdf
            .Filter = ""
            .Title = "Informe"
            .FileName = "Listado de reservas.pdf"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            If .FileName = "" Then Exit Sub
            listadoReservasPdf(tbReservas, .FileName)
        End With
    End Sub

    Private Sub btnRenumerar_Click(sender As Object, e As EventArgs) Handles btnRenumerar.Click
        Dim n As Integer = 1
        For i = 0 To tbReservas.Rows.Count - 1
            ' Linked rows are skipped here; the UPDATE below numbers them through their parent.
            ' Example: rows id 5, id 8 (idVinculo 5) and id 9, in order of arrival date: ids 5 and
            ' 8 get number 1, and id 9 gets number 2.
            If tbReservas.Rows(i)("idVinculo") <> 0 Then Continue For
            Dim id As Integer = tbReservas.Rows(i)("id")
            execSql("UPDATE hpd_reservas SET numero=" & n & " WHERE id=" & id & " or idVinculo=" & id & "", bdEmpresaServer)
            n += 1
        Next
        MsgBox("listo")

    End Sub
End Class
