' Lists payroll records for one year, joined with the worker's tax id and full name, filtered by a
' day/month range, by activity and by a search on tax id or name, and shows per-column totals
' under the list. cargarListado is the single refresh path: it queries the company server into the
' shared filtrado table, fills the ListView from it and adds up the totals. Filter events call it
' only after busquedaActiva has been set by moving the mouse over GroupBox1, except text typed in
' the search box, which always reloads. Adding, editing and deleting go through frmEditarNomina or
' direct deletes, and each ends with a reload. Printing and PDF export reuse the rows from the
' last load.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Public Class frmListadoNominas

    ''' <summary>
    ''' Rows from the last successful query, shared by the list, printing and PDF export; it stays
    ''' Nothing until the first load and keeps the previous rows if neither search option is
    ''' checked.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' Stays False until the mouse moves over GroupBox1, so change events raised before that do not
    ''' run a query.
    ''' </summary>
    Dim busquedaActiva As Boolean = False

    ''' <summary>
    ''' Opens the edit form modally with the year label, the end date of the current range and the
    ''' selected activity, then reloads so a new payroll shows up.
    ''' </summary>
    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        With frmEditarNomina
            .lbejercicio.Text = "/" & udEjercicio.Value
            .txtFecha.Text = txtHastaFecha.Text
            .cargarActividades(txtActividad.SelectedValue)
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    ''' <summary>
    ''' Rebuilds the list and the six totals from the current filters; every step runs inside one
    ''' Try, so a bad date or a query error shows a message and leaves whatever rows were already
    ''' added.
    ''' </summary>
    Sub cargarListado()
        Dim Busqueda As String
        Try
            ' Totals start at zero in the comma-decimal text style, because each row's amount is
            ' added by parsing the box text back with CDbl.
            txtTotalBruto.Text = "0,00"
            txtTotalLiquido.Text = "0,00"
            txtTotalCosteEmpresa.Text = "0,00"
            txtTotalTc1.Text = "0,00"
            txtTotalIrppf.Text = "0,00"
            txtTotalSegEmpresa.Text = "0,00"

            ' Day/month text plus the "/year" label, e.g. "01/03" and "/" & year, gives a full
            ' date; the escaped slashes in the format keep a literal "/" whatever the regional
            ' date separator is before formatoFechaDb converts it.
            Dim desdeFecha As String = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text).ToString("dd\/MM\/yyyy"))
            Dim hastaFecha As String = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text).ToString("dd\/MM\/yyyy"))

            Dim actividad As String
            ' A selected value of 0 adds no activity condition, so payrolls of every activity are
            ' listed.
            If txtActividad.SelectedValue = 0 Then
                actividad = ""
            Else
                actividad = " AND rrhh_nominas.idactividad=" & txtActividad.SelectedValue & ""
            End If

            'si la busqueda es por CIF
            If opCif.Checked = True Then
                ' Backslashes and single quotes are doubled so the text fits inside the quoted
                ' LIKE pattern; the trailing % makes a prefix match, so "B12" matches any tax id
                ' starting with B12.
                Busqueda = txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%"
                filtrado = consultar("SELECT rrhh_nominas.*, " & _
                                "CONCAT(rrhh_obreros.cif, ' ', rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) obrero " & _
                                "FROM rrhh_obreros INNER JOIN rrhh_nominas " & _
                                "ON rrhh_obreros.id = rrhh_nominas.idobrero WHERE rrhh_obreros.cif Like '" & Busqueda & "' " & _
                                "AND rrhh_nominas.fecha Between '" & desdeFecha & "' And '" & hastaFecha & "'" & actividad & " ORDER BY rrhh_nominas.fecha ", bdEmpresaServer)
            End If

            'si la busqueda es por nombre
            If opNombre.Checked = True Then
                ' "orden alfabetico" matches names that start with the text, while "contenido"
                ' wraps it in % on both sides so it matches anywhere, e.g. "Ana" becomes "%Ana%".
                If txtTipoBusqueda.Text = "orden alfabetico" Then
                    Busqueda = txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%"
                End If

                If txtTipoBusqueda.Text = "contenido" Then
                    Busqueda = "%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%"
                End If

                ' The name search compares against name and both surnames joined by spaces,
                ' without the tax id, while the displayed obrero column still includes the tax id.
                filtrado = consultar("SELECT rrhh_nominas.*, " & _
                                    "CONCAT(rrhh_obreros.cif, ' ', rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) obrero " & _
                                    "FROM rrhh_obreros INNER JOIN rrhh_nominas " & _
                                    "ON rrhh_obreros.id = rrhh_nominas.idobrero WHERE " & _
                                    "CONCAT(rrhh_obreros.nombre, ' ', rrhh_obreros.apellido1, ' ', rrhh_obreros.apellido2) Like '" & Busqueda & "' " & _
                                    "AND rrhh_nominas.fecha Between '" & desdeFecha & "' And '" & hastaFecha & "'" & actividad & " ORDER BY rrhh_nominas.fecha ", bdEmpresaServer)

            End If

            ' Rows are added in query order, so item i in the ListView matches row i of filtrado,
            ' which the indexed SubItems calls below rely on.
            lvListado.Items.Clear()
            For i As Integer = 0 To filtrado.Rows.Count - 1

                ' The item text is the payroll id; lbid, editing and deletion read it back from
                ' here.
                lvListado.Items.Add(filtrado.Rows(i).Item("id"))
                'fecha
                lvListado.Items(i).Checked = chTodos.Checked

                ' Date and the combined tax id and name are the first two subitems; the six amount
                ' columns follow in a fixed order that the ListView columns must match.
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecha"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("obrero"))

                'total devengdo
                If filtrado.Rows(i).Item("totalDevengado") <> 0 Then
                    ' A zero amount shows as a blank cell and is skipped in the total; otherwise
                    ' it is shown formatted and added to the running total, which FormatNumber
                    ' rounds and groups again on each row, e.g. "1.234,50" plus 100 gives
                    ' "1.334,50".
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("totalDevengado")))
                    txtTotalBruto.Text = FormatNumber(CDbl(txtTotalBruto.Text) + CDbl(filtrado.Rows(i).Item("totalDevengado")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                'total liquido
                If filtrado.Rows(i).Item("liquidoPercibir") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("liquidoPercibir")))
                    txtTotalLiquido.Text = FormatNumber(CDbl(txtTotalLiquido.Text) + CDbl(filtrado.Rows(i).Item("liquidoPercibir")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                'coste empresa
                If filtrado.Rows(i).Item("costeEmpresa") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("costeEmpresa")))
                    txtTotalCosteEmpresa.Text = FormatNumber(CDbl(txtTotalCosteEmpresa.Text) + CDbl(filtrado.Rows(i).Item("costeEmpresa")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                'tc1
                If filtrado.Rows(i).Item("totalTc1") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("totalTc1")))
                    txtTotalTc1.Text = FormatNumber(CDbl(txtTotalTc1.Text) + CDbl(filtrado.Rows(i).Item("totalTc1")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                'irpf
                If filtrado.Rows(i).Item("tributacionIrpf") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("tributacionIrpf")))
                    txtTotalIrppf.Text = FormatNumber(CDbl(txtTotalIrppf.Text) + CDbl(filtrado.Rows(i).Item("tributacionIrpf")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

                'seguridad social empresa
                If filtrado.Rows(i).Item("seguridadSocialEmpresa") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("seguridadSocialEmpresa")))
                    txtTotalSegEmpresa.Text = FormatNumber(CDbl(txtTotalSegEmpresa.Text) + CDbl(filtrado.Rows(i).Item("seguridadSocialEmpresa")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If

            Next

        Catch ex As Exception
            ' Any failure in the refresh, including an unparseable date, ends up here as a warning
            ' instead of an exception.
            MsgBox(ex.Message, vbExclamation, "Aviso")
        End Try
    End Sub

    ''' <summary>
    ''' The second comma-separated value of the translated RRHH permission for the active user
    ''' decides whether Add and Delete are visible.
    ''' </summary>
    Private Sub frmListadoFacturas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim arrUsuario As String() = traducirPermiso(RWUSUARIOACTIVO("permisoRrhh"), 1).Split(",")
        btnAñadir.Visible = CBool(arrUsuario(1))
        btnEliminar.Visible = CBool(arrUsuario(1))
    End Sub

    ''' <summary>
    ''' Binds the activity combo to the activity table (id as value, name as text) and selects the
    ''' first row flagged as principal; with none flagged the binding's default selection stays.
    ''' </summary>
    Friend Sub cargarActividades()
        'rellenamos el desplegable con las actividades
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        'buscamos la actividad predefinida
        For i As Integer = 0 To dt.Rows.Count - 1
            If CBool(dt.Rows(i).Item("principal")) Then
                txtActividad.SelectedValue = dt.Rows(i).Item("id")
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clicking empty space leaves no selected item, so indexing SelectedItems throws and lbid is
    ''' cleared instead.
    ''' </summary>
    Private Sub lvListado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.Click
        Try
            lbid.Text = lvListado.SelectedItems.Item(0).Text
        Catch ex As Exception
            lbid.Text = ""
        End Try
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        modificar()
    End Sub

    ''' <summary>
    ''' Needs an id in lbid; lbId has to be set on the edit form before cargarDatos so it loads that
    ''' payroll, and the lock box and action buttons follow the same permission value used on load.
    ''' </summary>
    Sub modificar()
        If lbid.Text <> "" Then
            With frmEditarNomina
                .Text = "Modificar Nomina"
                .cargarActividades(txtActividad.SelectedValue)
                .lbId.Text = lbid.Text
                .cargarDatos()
                .chBloqueo.Checked = True
                Dim arrUsuario As String() = traducirPermiso(RWUSUARIOACTIVO("permisoRrhh"), 1).Split(",")
                .chBloqueo.Visible = CBool(arrUsuario(1))
                .btnAñadir.Visible = CBool(arrUsuario(1))
                .btnEliminar.Visible = CBool(arrUsuario(1))
                .btnAceptar.Visible = CBool(arrUsuario(1))
                .ShowDialog()
                ' Runs after the modal dialog closes, so any changes made in it appear in the
                ' list.
                cargarListado()
            End With
        Else
            MsgBox("Seleccione la compra que quiere modificar", vbInformation, "Aviso")
        End If
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        eliminarCompra()
    End Sub

    ''' <summary>
    ''' Reads the id from the selected item rather than lbid, so the Delete key works without a
    ''' prior click.
    ''' </summary>
    Sub eliminarCompra()
        If lvListado.SelectedItems.Count = 0 Then
            MsgBox("Seleccione la nomina que quiere eliminar", vbInformation, "Aviso")
            Exit Sub
        End If
        lbid.Text = lvListado.SelectedItems(0).Text
        If MsgBox("¿Seguro que deseas eliminar la nomina seleccionada?", vbYesNo + vbQuestion, "Pregunta") = vbYes Then
            ' Removes the payroll row and then the accounting entries whose origin is 'Nomina'
            ' with this id, so no entries remain pointing to a deleted payroll.
            execSql("DELETE FROM rrhh_nominas WHERE id=" & lbid.Text & "", bdEmpresaServer)
            execSql("DELETE FROM cont_asientos WHERE idorigen=" & lbid.Text & " And origen='Nomina'", bdEmpresaServer)
            lbid.Text = ""
        End If
        ' The list reloads whether or not the deletion was confirmed.
        cargarListado()
    End Sub

    Private Sub opNumero_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If busquedaActiva = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reloads on every keystroke, without waiting for busquedaActiva.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        cargarListado()
    End Sub

    ''' <summary>
    ''' A radio button raises CheckedChanged when it is cleared as well as when it is checked, so
    ''' switching to name search also reaches this handler when the two options share a container.
    ''' </summary>
    Private Sub opCif_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opCif.CheckedChanged
        If busquedaActiva = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub txtTipoBusqueda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoBusqueda.SelectedIndexChanged
        If busquedaActiva = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Accepts "dd/mm" as typed; otherwise it treats the text as four digits and inserts the slash,
    ''' so "0103" becomes "01/03". If that is still not a date, it warns and falls back to the first
    ''' day of the year.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                cargarListado()
            Else
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
                If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtDesdeFecha.Text = "01/01"
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same repair as the start date, but an invalid entry falls back to "31/12", the last day of
    ''' the year.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                cargarListado()
            Else
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
                If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", vbInformation, "Aviso")
                    txtHastaFecha.Text = "31/12"
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloading applies the new state of chTodos to the check mark of every listed item.
    ''' </summary>
    Private Sub chTodos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chTodos.CheckedChanged
        If busquedaActiva = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        modificar()
    End Sub

    ''' <summary>
    ''' Both range labels take the new year before reloading, so the day/month boxes are read
    ''' against it.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If busquedaActiva = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Prints the rows from the last load, with the range passed as day/month text plus the year
    ''' label.
    ''' </summary>
    Private Sub btmImpListado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmImpListado.Click
        modRrhh.listadoNominasPrint(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub

    ''' <summary>
    ''' The Delete key goes through the same confirmation and delete as the button.
    ''' </summary>
    Private Sub lvListado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarCompra()
        End Select
    End Sub

    ''' <summary>
    ''' Cancelling the save dialog exits before any export; the suggested file name is the form's
    ''' title.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardarPdf.Click
        Dim pdfFacturaGuardar As String = ""

        'establecemos propiedades del froms
        With sfdPdf
            .Filter = " archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            .FileName = Me.Text
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                pdfFacturaGuardar = sfdPdf.FileName
            End If
        End With
        ' Exports the same filtrado rows and date-range text that printing uses.
        modRrhh.listadoNominasPdf(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, pdfFacturaGuardar)
    End Sub

    ''' <summary>
    ''' Picking a month sets the range to its first and last day; an empty choice resets it to the
    ''' whole year. The end day is the first of the month plus one month minus one day, so February
    ''' gives "29/02" in a leap year and "28/02" otherwise.
    ''' </summary>
    Private Sub txtMes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMes.SelectedIndexChanged
        Select Case txtMes.Text
            Case ""
                txtDesdeFecha.Text = CStr("01/01")
                txtHastaFecha.Text = CStr("31/12")
            Case "Enero"
                txtDesdeFecha.Text = CStr("01/01")
                ' AddDays(-Day + 1) moves the date to the first of its month, which changes
                ' nothing here because the date is already day 1, before the month is added.
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/01" & lbDesdeEjercicio.Text).AddDays(CDate("01/01" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Febrero"
                txtDesdeFecha.Text = CStr("01/02")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/02" & lbDesdeEjercicio.Text).AddDays(CDate("01/02" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Marzo"
                txtDesdeFecha.Text = CStr("01/03")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/03" & lbDesdeEjercicio.Text).AddDays(CDate("01/03" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Abril"
                txtDesdeFecha.Text = CStr("01/04")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/04" & lbDesdeEjercicio.Text).AddDays(CDate("01/04" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Mayo"
                txtDesdeFecha.Text = CStr("01/05")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/05" & lbDesdeEjercicio.Text).AddDays(CDate("01/05" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Junio"
                txtDesdeFecha.Text = CStr("01/06")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/06" & lbDesdeEjercicio.Text).AddDays(CDate("01/06" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Julio"
                txtDesdeFecha.Text = CStr("01/07")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/07" & lbDesdeEjercicio.Text).AddDays(CDate("01/07" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Agosto"
                txtDesdeFecha.Text = CStr("01/08")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/08" & lbDesdeEjercicio.Text).AddDays(CDate("01/08" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Septiembre"
                txtDesdeFecha.Text = CStr("01/09")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/09" & lbDesdeEjercicio.Text).AddDays(CDate("01/09" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Octubre"
                txtDesdeFecha.Text = CStr("01/10")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/10" & lbDesdeEjercicio.Text).AddDays(CDate("01/10" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Noviembre"
                txtDesdeFecha.Text = CStr("01/11")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/11" & lbDesdeEjercicio.Text).AddDays(CDate("01/11" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
            Case "Diciembre"
                txtDesdeFecha.Text = CStr("01/12")
                txtHastaFecha.Text = DateAdd(DateInterval.Month, 1, CDate("01/12" & lbDesdeEjercicio.Text).AddDays(CDate("01/12" & lbDesdeEjercicio.Text).Day * (-1) + 1)).AddDays(-1).ToString("dd/MM")
        End Select
        If busquedaActiva = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any mouse movement over the filter group turns on automatic reloading for the rest of the
    ''' form's life.
    ''' </summary>
    Private Sub GroupBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox1.MouseMove
        busquedaActiva = True
    End Sub

    ''' <summary>
    ''' Calls Dispose when the form closes, releasing its controls and data.
    ''' </summary>
    Private Sub frmListadoNominas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dispose()
    End Sub

    ''' <summary>
    ''' The activity filter is only re-applied after busquedaActiva is set, like the other filters.
    ''' </summary>
    Private Sub txtActividad_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActividad.SelectedIndexChanged
        If busquedaActiva = True Then
            cargarListado()
            txtBuscar.Focus()
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
