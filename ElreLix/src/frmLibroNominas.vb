''' <summary>
''' Lists payroll journal entries (origin 'nomina') within a date range, with per-entry amounts and
''' grand totals, taking its filters from frmListadoLibros. seleccionarMes fills the date boxes from
''' the filter stored on that form, and cargarListado builds the query from the dates, activity and
''' search text before refilling lvListado and the total boxes. Changing the month writes the new
''' range back to the parent form and reloads. Typing in the search box reloads only after the
''' tmBuscar interval passes without another keystroke. Clicking stores the entry id in lbid for
''' double-click editing, selecting decides whether the parent's delete button shows, and the Delete
''' key unlinks reconciled lines before deleting the entry.
''' </summary>
Public Class frmLibroNominas
    ''' <summary>
    ''' Holds the last query result; row f feeds lvListado item f, which only lines up because the
    ''' list is cleared before filling.
    ''' </summary>
    Private tbnominas As DataTable


    ''' <summary>
    ''' Gates the Delete key, the parent's delete button and the lock checkbox in the entry editor;
    ''' stays False unless set from outside.
    ''' </summary>
    Friend permisoEscritura As Boolean = False


    Private Sub frmLibroNominas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' With no month filtered, the parent's stored from/to dates are shown as short dates with the
    ''' lbDesdeEjercicio text removed from both; otherwise FECHASDEMES fills the boxes from the
    ''' month.
    ''' </summary>
    Friend Sub seleccionarMes()
        If frmListadoLibros.filtradoMes = "" Then
            txtDesdeFecha.Text = CDate(frmListadoLibros.filtradoFechaDesde).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
            txtHastaFecha.Text = CDate(frmListadoLibros.filtradoFechaHasta).ToShortDateString.Replace(lbDesdeEjercicio.Text, "")
        Else
            Call FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)
        End If

    End Sub

    Friend Sub cargarListado()
        ' An empty box falls back to the whole year: "01/01" or "31/12" is joined to the year
        ' label text before CDate parses it.
        Dim fecha_desde As String = formatoFechaDb(CDate(If(txtDesdeFecha.Text = "", "01/01", txtDesdeFecha.Text) & lbDesdeEjercicio.Text))
        Dim fecha_hasta As String = formatoFechaDb(CDate(If(txtHastaFecha.Text = "", "31/12", txtHastaFecha.Text) & lbHastaEjercicio.Text))


        Dim categoria As String = ""
        ' Activity value 0 means no activity filter.
        If frmListadoLibros.txtActividad.SelectedValue = 0 Then
            categoria = ""
        Else
            categoria = " AND cont_asientos.idactividad=" & frmListadoLibros.txtActividad.SelectedValue & ""
        End If

        Dim txtNombre As String = ""
        If txtBuscar.Text <> "" Then
            ' Backslashes and single quotes are doubled before going into the LIKE literal, so
            ' O'Brien becomes O''Brien; the text may match anywhere in the joined cif and name
            ' string.
            txtNombre = "AND CONCAT(rrhh_obreros.cif,'  ', rrhh_obreros.nombre,' ', rrhh_obreros.apellido1,' ', rrhh_obreros.apellido2) LIKE '%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%'"
        End If

        ' Gives one row per entry, where each amount column sums the entry's lines whose
        ' subaccount starts with that prefix; COALESCE turns "no matching line" into 0, and
        ' entries with idsujeto 0 or no matching worker are dropped.
        tbnominas = consultar("SELECT 
                cont_asientos.id,
                cont_asientos.idsujeto,
                cont_asientos.fecha,
	            CONCAT(rrhh_obreros.cif,'  ', rrhh_obreros.nombre,' ', rrhh_obreros.apellido1,' ', rrhh_obreros.apellido2) obrero,   
                COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '465%' THEN cont_apuntes.importe END), 0) AS 'Liquido',
                COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '640%' THEN cont_apuntes.importe END), 0) AS 'Devengado',
                COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '642%' THEN cont_apuntes.importe END), 0) AS 'Seg. Soc. Empresa',
                COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '4751%' THEN cont_apuntes.importe END), 0) AS 'IRPF',
                COALESCE(SUM(CASE WHEN cont_subcuentas.subcuenta LIKE '476%' THEN cont_apuntes.importe END), 0) AS 'tc',
                cont_asientos.idactividad
            FROM cont_asientos
            JOIN cont_apuntes ON cont_asientos.id = cont_apuntes.idasiento
            JOIN cont_subcuentas ON cont_apuntes.idsubcuenta = cont_subcuentas.id
            JOIN rrhh_obreros ON cont_asientos.idsujeto = rrhh_obreros.id
            WHERE cont_asientos.origen = 'nomina' AND cont_asientos.idsujeto <> 0
            AND cont_asientos.fecha BETWEEN '" & fecha_desde & "' AND '" & fecha_hasta & "' " & categoria & " " & txtNombre & "
            GROUP BY cont_asientos.fecha, cont_asientos.id", bdEmpresaServer)

        lvListado.Items.Clear()

        Dim totLiquido As Decimal
        Dim totDevengado As Decimal


        Dim totCoste As Decimal
        Dim totTC As Decimal
        Dim totIRPF As Decimal
        Dim totSSEmpresa As Decimal

        ' Liquido, tc and IRPF are negated for display, while Devengado and company Social
        ' Security keep their stored sign; coste is devengado plus soc_empresa, e.g. 1500 + 450 =
        ' 1950.
        For f = 0 To tbnominas.Rows.Count - 1

            Dim devengado As Decimal = tbnominas.Rows(f).Item("Devengado")
            Dim liquido As Decimal = -tbnominas.Rows(f).Item("Liquido")

            Dim soc_empresa As Decimal = tbnominas.Rows(f).Item("Seg. Soc. Empresa")
            Dim coste As String = devengado + soc_empresa
            Dim Tc1 As Decimal = -tbnominas.Rows(f).Item("tc")

            Dim irpf As Decimal = -tbnominas.Rows(f).Item("IRPF")

            lvListado.Items.Add(tbnominas.Rows(f).Item("id"))
            lvListado.Items(f).SubItems.Add(tbnominas.Rows(f).Item("fecha"))
            lvListado.Items(f).SubItems.Add(tbnominas.Rows(f).Item("obrero"))

            ' Zero amounts show as blank cells, but they still add to the totals.
            lvListado.Items(f).SubItems.Add(If(devengado = 0, "", FormatNumber(devengado)))
            totDevengado += devengado

            lvListado.Items(f).SubItems.Add(If(coste = 0, "", FormatNumber(coste)))
            totCoste += coste

            lvListado.Items(f).SubItems.Add(If(Tc1 = 0, "", FormatNumber(Tc1)))
            totTC += Tc1

            lvListado.Items(f).SubItems.Add(If(irpf = 0, "", FormatNumber(irpf)))
            totIRPF += irpf

            lvListado.Items(f).SubItems.Add(If(soc_empresa = 0, "", FormatNumber(soc_empresa)))
            totSSEmpresa += soc_empresa

            lvListado.Items(f).SubItems.Add(If(liquido = 0, "", FormatNumber(liquido)))
            totLiquido += liquido

        Next

        txtTotalBruto.Text = FormatNumber(totDevengado)
        txtTotalLiquido.Text = FormatNumber(totLiquido)
        txtTotalCoste.Text = FormatNumber(totCoste)
        txtTotaltc1.Text = FormatNumber(totTC)
        txtTotalIrppf.Text = FormatNumber(totIRPF)
        txtTotalSSEmpresa.Text = FormatNumber(totSSEmpresa)
    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        ' Only user-driven month changes reload; setting txtMes from code leaves it unfocused and
        ' does nothing.
        If txtMes.Focused Then

            Call FECHASDEMES(txtMes, txtDesdeFecha, txtHastaFecha, frmListadoLibros.udEjercicio.Value)

            ' Saves the range on the parent form so seleccionarMes can restore it later.
            frmListadoLibros.filtradoFechaDesde = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
            frmListadoLibros.filtradoFechaHasta = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
            frmListadoLibros.filtradoMes = txtMes.Text
            Call cargarListado()
        End If
    End Sub
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        ' Restarting the timer on each keystroke pushes the reload back until typing pauses.
        tmBuscar.Stop()
        tmBuscar.Start()
    End Sub

    Private Sub tmBuscar_Tick(sender As Object, e As EventArgs) Handles tmBuscar.Tick
        ' Stopping first makes each pause trigger a single reload.
        tmBuscar.Stop()
        Call cargarListado()
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged
        If lvListado.SelectedItems.Count = 0 Then Exit Sub


        ' With the company's bloquearCotejados setting off, the delete button's visibility is left
        ' as it is.
        If RWEMPRESA.Item("bloquearCotejados") = False Then Exit Sub


        Dim idasiento As Integer = lvListado.SelectedItems(0).Text

        ' Any line of the entry with a nonzero idcontejo hides delete; otherwise delete shows only
        ' with write permission.
        Dim tb As DataTable = consultar("SELECT * FROM cont_apuntes WHERE idasiento = " & idasiento & " AND idcontejo<>0", bdEmpresaServer)

        If tb.Rows.Count > 0 Then
            frmListadoLibros.btnEliminar.Visible = False
        Else
            frmListadoLibros.btnEliminar.Visible = permisoEscritura
        End If


    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        Call modificarAsiento()
    End Sub

    Private Sub modificarAsiento()
        ' lbid is set by the click handler; empty means no entry was clicked.
        If lbid.Text <> "" Then
            With frmEditarAsiento
                .Text = "Modificar Asiento"
                .chBloqueo.Visible = permisoEscritura
                .cargarActividades(0)
                .cargarAsiento(lbid.Text, 0, False)
                .chBloqueo.Checked = True
                .ShowDialog()
                ' Reloads after the modal editor closes so edits show in the list and totals.
                Call cargarListado()
            End With
        End If
    End Sub
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If lvListado.SelectedItems.Count > 0 Then
            lbid.Text = lvListado.SelectedItems(0).Text
        Else
            lbid.Text = ""
        End If
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                If permisoEscritura = False Then Exit Sub

                ' The button's visibility, set on selection, doubles as the reconciliation lock
                ' for the key.
                If frmListadoLibros.btnEliminar.Visible = False Then Exit Sub

                If lvListado.SelectedItems.Count = 0 Then Exit Sub

                Dim f As Integer = lvListado.SelectedIndices(0)

                If MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then

                    Dim tb As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & lvListado.Items(f).Text & "", bdEmpresaServer)

                    ' For each reconciled line, clears idcontejo on every line sharing that value,
                    ' so matching lines in other entries lose the link as well.
                    For f1 = 0 To tb.Rows.Count - 1


                        Dim idcontejo As Integer = tb.Rows(f1).Item("idcontejo")

                        If idcontejo <> 0 Then
                            execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcontejo & " ", bdEmpresaServer)
                        End If

                    Next

                    ' Only the cont_asientos row is deleted here.
                    execSql("DELETE FROM cont_asientos WHERE id=" & lvListado.Items(f).Text & "", bdEmpresaServer)
                    Call cargarListado()

                    ' After the reload the same index now holds the next entry and is reselected;
                    ' if the deleted entry was last, nothing is selected.
                    If f < lvListado.Items.Count Then

                        lvListado.EnsureVisible(f)
                        lvListado.Items(f).Selected = True
                    End If
                End If

                Exit Sub
        End Select
    End Sub


End Class
