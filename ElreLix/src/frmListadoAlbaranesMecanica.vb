' Lists the delivery notes (albaranes) of the "mecanica" destination for one year, filtered by a
' date range, activity, free text and vehicle text, and opens the edit form to add or change them.
' Every filter change ends in cargarListado, which rebuilds the query, refills lvListado and
' stores the result in tbAlbaranes. The year selector supplies the "/year" suffix that turns the
' day-month boxes into full dates, so it must be set before a reload. After the edit dialog closes
' or a note is trashed, the list is reloaded.
Imports MySql.Data.MySqlClient
Public Class frmListadoAlbaranesMecanica
    ''' <summary>
    ''' Result of the last query; it is replaced on every cargarListado call.
    ''' </summary>
    Dim tbAlbaranes As DataTable

    ''' <summary>
    ''' Fills the activity combo and preselects the first row flagged "principal"; if no row is
    ''' flagged, the combo keeps its default selection.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim tbactividades As DataTable = modFunciones_comunes.cargarActividades(True)

        txtActividad.DataSource = tbactividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        For i As Integer = 0 To tbactividades.Rows.Count - 1
            If tbactividades.Rows(i)("principal") Then
                txtActividad.SelectedValue = tbactividades.Rows(i)("id")
                Exit Sub
            End If
        Next

    End Sub

    Friend Sub cargarListado(filaSeleccionada As Integer)
        ' Each bound is the day-month text joined to the label holding "/" plus the year, so both
        ' boxes must hold a day and month that CDate can parse.
        Dim fechaDesde As String = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        Dim fechaHasta As String = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))

        Dim strActividad As String = ""
        ' A selected value of 0 adds no activity condition, so notes of every activity are listed.
        If txtActividad.SelectedValue <> 0 Then strActividad = " AND ing_albaranes.idactividad=" & txtActividad.SelectedValue & ""

        Dim strBuscar As String = ""
        ' Backslashes are doubled and single quotes doubled so the typed text stays inside the
        ' LIKE literal. Number and series are joined with no space, so "12A" matches number 12 of
        ' series A.
        If txtBuscar.Text <> "" Then strBuscar = " AND CONCAT(ing_albaranes.numero, ing_albaranes.serie,' ',ing_albaranes.cliente,' ',ing_clientes.cif,' ', ing_clientes.nombrecomercial) LIKE '%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%'"

        Dim strVehiculo As String = ""
        If txtBuscaVehiculo.Text <> "" Then strVehiculo = " AND CONCAT(ing_clientes_vehiculos.matricula,' - ', ing_clientes_vehiculos.marca,' ', ing_clientes_vehiculos.modelo) LIKE '%" & txtBuscaVehiculo.Text.Replace("\", "\\").Replace("'", "''") & "%' "


        ' LEFT JOINs keep notes with no client or vehicle; for those the vehicle column comes back
        ' null. Notes flagged papelera are excluded, so trashed notes drop out of the list.
        tbAlbaranes = consultar("SELECT ing_albaranes.id, ing_albaranes.fecha, ing_albaranes.numero, ing_albaranes.cliente, CONCAT(ing_clientes_vehiculos.matricula,' - ',ing_clientes_vehiculos.marca,' ',ing_clientes_vehiculos.modelo) vehiculo, ing_albaranes.base, ing_albaranes.iva, ing_albaranes.total, ing_albaranes.estado 
FROM ing_albaranes LEFT JOIN ing_clientes ON ing_albaranes.idcliente=ing_clientes.id
LEFT JOIN ing_clientes_vehiculos ON ing_albaranes.idVehiculo=ing_clientes_vehiculos.id
WHERE ing_albaranes.fecha BETWEEN '" & fechaDesde & "' And '" & fechaHasta & "' " & strBuscar & " " & strVehiculo & " " & strActividad & " AND ing_albaranes.destino='mecanica' AND ing_albaranes.papelera=0
ORDER BY ing_albaranes.fecha, ing_albaranes.numero", bdEmpresaServer)

        lvListado.Items.Clear()
        ' lbid holds the id of the last clicked row; after every reload it points to
        ' the first row until a row is clicked.
        If tbAlbaranes.Rows.Count > 0 Then lbid.Text = tbAlbaranes.Rows(0)("id")

        For i As Integer = 0 To tbAlbaranes.Rows.Count - 1
            ' The item text is the note id, which lvListado_Click and modificar read back.
            lvListado.Items.Add(tbAlbaranes.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(tbAlbaranes.Rows(i)("fecha"))
            lvListado.Items(i).SubItems.Add(tbAlbaranes.Rows(i)("numero"))
            lvListado.Items(i).SubItems.Add(tbAlbaranes.Rows(i)("cliente"))

            Dim vehiculo As String = ""
            If Not IsDBNull(tbAlbaranes.Rows(i)("vehiculo")) Then
                vehiculo = tbAlbaranes.Rows(i)("vehiculo")
            End If
            lvListado.Items(i).SubItems.Add(vehiculo)

            lvListado.Items(i).SubItems.Add(tbAlbaranes.Rows(i)("base"))
            lvListado.Items(i).SubItems.Add(tbAlbaranes.Rows(i)("iva"))
            lvListado.Items(i).SubItems.Add(tbAlbaranes.Rows(i)("total"))

            ' A null state counts as pending. Only "FACTURADO" is drawn dark green; any other
            ' state is drawn orange-red, and both are bold.
            Dim estado As String = "PTE DE FACTURAR"
            If Not IsDBNull(tbAlbaranes.Rows(i)("estado")) Then estado = tbAlbaranes.Rows(i)("estado")
            If estado = "FACTURADO" Then
                lvListado.Items(i).ForeColor = Color.DarkGreen
                lvListado.Items(i).Font = New Font(lvListado.Font, FontStyle.Bold)
            Else
                lvListado.Items(i).ForeColor = Color.OrangeRed
                lvListado.Items(i).Font = New Font(lvListado.Font, FontStyle.Bold)
            End If


            ' This check runs on every pass, so the requested row is selected as soon as that many
            ' items exist. An index at or beyond the row count leaves nothing selected.
            If filaSeleccionada < lvListado.Items.Count Then
                lvListado.EnsureVisible(filaSeleccionada)
                lvListado.Items(filaSeleccionada).Selected = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Requires a non-zero activity. The default date depends on the chosen year: a past year gets
    ''' "31/12", the current year gets today, and a future year gets "01/01", so the date falls
    ''' inside that year.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        If txtActividad.SelectedValue = 0 Then
            MsgBox("Situese en una actividad", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        With frmEditarAlbaranMecanica
            .Text = "Nuevo Albaran"
            .txtFecha.Enabled = True
            .lbejercicio.Text = "/" & udEjercicio.Value
            If udEjercicio.Value < Format(Date.Now, "yyyy") Then .txtFecha.Text = "31/12"
            If udEjercicio.Value = Format(Date.Now, "yyyy") Then .txtFecha.Text = Format(Date.Now, "dd/MM")
            If udEjercicio.Value > Format(Date.Now, "yyyy") Then .txtFecha.Text = "01/01"
            .cargarActividades(txtActividad.SelectedValue)
            ' The VAT combo is loaded for the new note's own date, so the year label and date must
            ' be set first.
            CargarComboIvas(.txtIvaPartida, CDate(.txtFecha.Text & .lbejercicio.Text), "")
            .numeroAlbaran()
            .ShowDialog()
        End With


        cargarListado(0)

    End Sub

    ''' <summary>
    ''' The labels always follow the year, but the list reloads only when the user changed it (the
    ''' control has focus). Programmatic changes therefore run no query.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then cargarListado(0)

    End Sub

    ''' <summary>
    ''' Restarting the timer on each keystroke delays the query until typing pauses; tmBuscar_Tick
    ''' then runs it once.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        tmBuscar.Stop()
        tmBuscar.Start()
    End Sub

    ''' <summary>
    ''' Unlike the text search, the vehicle box reloads on every change. It stops tmVehiculo first
    ''' so a pending tick does not load again.
    ''' </summary>
    Private Sub txtBuscaVehiculo_TextChanged(sender As Object, e As EventArgs) Handles txtBuscaVehiculo.TextChanged
        tmVehiculo.Stop()
        cargarListado(0)
    End Sub

    Private Sub tmBuscar_Tick(sender As Object, e As EventArgs) Handles tmBuscar.Tick
        tmBuscar.Stop()
        cargarListado(0)
    End Sub

    Private Sub tmVehiculo_Tick(sender As Object, e As EventArgs) Handles tmVehiculo.Tick
        tmVehiculo.Stop()
        cargarListado(0)
    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        If txtMes.Focused Then
            FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, CInt(udEjercicio.Value))
            cargarListado(0)
        End If

    End Sub

    ''' <summary>
    ''' Normalises the typed day-month against the selected year before the range is rebuilt.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, udEjercicio.Value)
        cargarListado(0)

    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, udEjercicio.Value)
        cargarListado(0)
    End Sub


    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificar()
    End Sub
    ''' <summary>
    ''' Opens the editor on the selected note with chBloqueo shown and checked, and loads the VAT
    ''' combo for today rather than the note's date. Afterwards it reloads and reselects the same
    ''' row position.
    ''' </summary>
    Private Sub modificar()
        If Not lvListado.SelectedItems.Count = 0 Then
            Dim index As Integer = lvListado.SelectedIndices(0)
            With frmEditarAlbaranMecanica
                .Text = "Modificar albaran"
                .lbid.Text = lvListado.Items(index).Text
                .cargarActividades(txtActividad.SelectedValue)
                CargarComboIvas(.txtIvaPartida, Date.Now, "")
                .chBloqueo.Visible = True
                .chBloqueo.Checked = True
                .cargarDatos()
                .ShowDialog()
            End With
            cargarListado(index)
        End If
    End Sub
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If Not lvListado.SelectedItems.Count = 0 Then
            Dim index As Integer = lvListado.SelectedIndices(0)
            lbid.Text = lvListado.Items(index).Text
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificar()
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub
    ''' <summary>
    ''' Trashing only sets papelera and stamps sincronizado with the current time; the row stays in
    ''' the table. inventario("Venta") runs only after a confirmed trash, but the list reloads even
    ''' when the user answers No.
    ''' </summary>
    Sub eliminar()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        lbid.Text = lvListado.SelectedItems(0).Text
        If MsgBox("¿Seguro que deseas eliminar el albaran seleccionado?", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
            execSql("UPDATE ing_albaranes SET papelera=True, sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
            lbid.Text = ""
            inventario("Venta")
        End If
        cargarListado(0)
    End Sub

    Private Sub btnFacturacionAlbaranes_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub frmListadoAlbaranesMecanica_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


End Class
