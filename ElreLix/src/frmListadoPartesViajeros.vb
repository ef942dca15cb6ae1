''' <summary>
''' Lists reservations from hpd_reservas that already carry a communication lot number. The list
''' shows either traveller reports or reservation communications, filtered by a day/month range
''' within the chosen year and by a search text. cargarListado is the single refresh path, and it
''' replaces the shared tbPartes table on every call. Reloads come from the date boxes losing focus,
''' from user-driven changes to the year or type, from a debounce timer on the search box, and after
''' the reservation editor opened by double-click closes.
''' </summary>
Public Class frmListadoPartesViajeros
    Dim tbPartes As DataTable

    Friend Sub cargarListado()
        ' Both date boxes must be filled; otherwise the current list is left as it is.
        If txtDesdeFecha.Text = "" Or txtHastaFecha.Text = "" Then Exit Sub
        Dim vDesde As String, vHasta As String
        ' The label holds "/" plus the year, so typed text like "05/03" becomes "05/03/2024"
        ' before CDate.
        vDesde = modFunciones_comunes.formatoFechaDb(CDate(txtDesdeFecha.Text + lbDesdeEjercicio.Text))
        vHasta = modFunciones_comunes.formatoFechaDb(CDate(txtHastaFecha.Text + lbHastaEjercicio.Text))

        ' The type text decides which lot column must be non-empty and searched; traveller reports
        ' also require a real check-in date.
        If txtTipoComunicacion.Text = "Parte de viajeros" Then 'partes de viajeros
            ' The search text is escaped for the LIKE pattern, and grouping by fecha and numero
            ' yields one row per date and number.
            tbPartes = modConexionServer.consultar("SELECT * FROM hpd_reservas WHERE fecha BETWEEN '" + vDesde + "' AND '" + vHasta + "' AND checkin<>'0001-01-01' AND idcliente<>0 AND loteComunicacionParteViajeros<>'' " & _
                            " AND CONCAT(cliente,' ', numero,' ',loteComunicacionParteViajeros) LIKE '%" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtBuscar.Text) + "%'" & _
                            " GROUP BY fecha, numero ORDER BY fecha, numero", bdEmpresaServer)
        Else 'reservas
            tbPartes = modConexionServer.consultar("SELECT * FROM hpd_reservas WHERE fecha BETWEEN '" + vDesde + "' AND '" + vHasta + "' AND idcliente<>0 AND loteComunicacionReserva<>''" & _
                            " AND CONCAT(cliente,' ', numero,' ', loteComunicacionReserva) LIKE '%" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(txtBuscar.Text) + "%'" & _
                            " GROUP BY fecha, numero ORDER BY fecha, numero", bdEmpresaServer)
        End If


        lvListado.Items.Clear()
        ' lbid receives the first row's id only when the query returned rows.
        If tbPartes.Rows.Count <> 0 Then lbid.Text = tbPartes.Rows(0)("id")
        ' Index i matches row i because the list was cleared just before.
        For i As Integer = 0 To tbPartes.Rows.Count - 1
            lvListado.Items.Add(tbPartes.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(tbPartes.Rows(i)("fecha"))
            lvListado.Items(i).SubItems.Add(tbPartes.Rows(i)("numero"))
            lvListado.Items(i).SubItems.Add(tbPartes.Rows(i)("cliente"))
            Dim numLote As String = ""
            If txtTipoComunicacion.Text = "Parte de viajeros" Then 'partes de viajeros
                If Not IsDBNull(tbPartes.Rows(i)("loteComunicacionParteViajeros")) Then numLote = tbPartes.Rows(i)("loteComunicacionParteViajeros")
                ' A cancelled lot is drawn struck through.
                If CBool(tbPartes.Rows(i)("loteParteViajerosAnulado")) Then lvListado.Items(i).Font = New Font(lvListado.Font, FontStyle.Strikeout)
            Else  'reservas
                If Not IsDBNull(tbPartes.Rows(i)("loteComunicacionReserva")) Then numLote = tbPartes.Rows(i)("loteComunicacionReserva")
                If CBool(tbPartes.Rows(i)("loteReservaAnulado")) Then lvListado.Items(i).Font = New Font(lvListado.Font, FontStyle.Strikeout)
            End If
            lvListado.Items(i).SubItems.Add(numLote)
            ' Dark green marks a row with a lot number, red one without.
            If numLote <> "" Then lvListado.Items(i).ForeColor = Color.DarkGreen Else lvListado.Items(i).ForeColor = Color.Red
        Next
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' The leading "/" lets cargarListado append the label directly; the LostFocus handlers
        ' strip it again.
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        ' Reloading only while the control has focus keeps programmatic value changes from
        ' querying.
        If udEjercicio.Focused Then cargarListado()
    End Sub

    Private Sub frmListadoPartesViajeros_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmListadoPartesViajeros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtTipoComunicacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipoComunicacion.SelectedIndexChanged
        If txtTipoComunicacion.Focused Then cargarListado()
    End Sub

    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        ' The typed day/month is normalised against the year before reloading.
        txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, lbDesdeEjercicio.Text.Replace("/", ""))
        cargarListado()
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, lbHastaEjercicio.Text.Replace("/", ""))
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        abrirReserva()
    End Sub

    Private Sub abrirReserva()
        'abrir reserva
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        ' The first column holds the row id, converted implicitly to Integer.
        Dim numeroReserva As Integer = lvListado.SelectedItems(0).Text

        ' The editor's lists and options are prepared and lbid is set before cargarDatos and
        ' ShowDialog.
        With frmEditarReserva
            .cargarTipos() 'tipos de reservas
            .lbDestino.Text = "listadoPartesViajero"
            .cargarActividades()
            .chBloqueo.Visible = True
            .chBloqueo.Checked = True
            .cargarMediadores()
            .lbid.Text = numeroReserva
            .btnFacturar.Visible = True
            .cargarDatos() 'carga los datos de la tabla

            .ShowDialog()
        End With

        ' Reloading after the modal dialog closes shows any edits made there.
        cargarListado()


    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        ' Restarting the timer delays the reload until typing pauses.
        tmBuscar.Stop()
        tmBuscar.Start()
    End Sub

    Private Sub tmBuscar_Tick(sender As Object, e As EventArgs) Handles tmBuscar.Tick
        ' Stopping first makes each pause trigger exactly one reload.
        tmBuscar.Stop()
        cargarListado()
    End Sub
End Class
