''' <summary>
''' Lists signage inspections for a chosen year, date range, activity and trade-name search, reading
''' them from the company server database and showing each with its id, revision date and an address
''' built from the client premises fields. Two pieces of state are shared: the field filtrado holds
''' the last query result, and the label lbid holds the id that modificar and eliminar act on.
''' cargarListado sets lbid to the first row's id, and a click on a row replaces it. The month,
''' date, year and activity controls each rebuild the filter and reload; the year control writes the
''' "/year" labels that complete every "dd/MM" date. Add and modify open the edit form modally and
''' reload afterwards, while delete only flags the record.
''' </summary>
Public Class frmListadoInspeccionSeñalizacion
    ''' <summary>
    ''' Last query result, read row by row by the fill loop in cargarListado; it is replaced only
    ''' when the location option is checked.
    ''' </summary>
    Private filtrado As DataTable

    ''' <summary>
    ''' The edit form is shown modally, so cargarListado runs only after it closes and a newly saved
    ''' inspection appears in the list.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarInspeccionSeñalizacion
            .cargarActividades(txtActividad.SelectedValue)
            .cargarConfiguracion()
            .txtFechaPuestaMarcha.Text = Date.Now.ToShortDateString
            .txtFechaRevision.Text = Date.Now.ToShortDateString
            .txtFechaRevisonAnual.Text = Date.Now.ToShortDateString
            .txtFechaRevisonTrimestral.Text = Date.Now.ToShortDateString
            .ShowDialog()
        End With
        cargarListado()
    End Sub
    ''' <summary>
    ''' Acts on the id in lbid, which a row click or the first-row default in cargarListado sets.
    ''' The id is copied into the edit form's lbid before cargarDatos is called.
    ''' </summary>
    Public Sub modificar()
        If lbid.Text <> "" Then
            With frmEditarInspeccionSeñalizacion
                .Text = "Modificar Inspeccion Señalización"
                .lbid.Text = lbid.Text
                .cargarActividades(txtActividad.SelectedValue)
                .cargarDatos()

                ' Only the modify path starts the lock box checked and visible; btnAñadir does not
                ' set it.
                .chBloqueo.Checked = True
                .chBloqueo.Visible = True
                .ShowDialog()
            End With
            cargarListado()
        Else
            MsgBox("Seleccione la presupuesto que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub
    ''' <summary>
    ''' An empty from field becomes "01/01" and an empty to field becomes "31/12", and the year
    ''' label is appended, so with no dates typed the range covers the whole chosen year.
    ''' </summary>
    Private Sub cargarListado()
        Try
            Dim filtroLocalizacion, filtroFechas, filtro_actividad As String
            filtroFechas = formatoFechaDb(CDate(If(txtDesdeFecha.Text = "", "01/01", txtDesdeFecha.Text) & lbDesdeEjercicio.Text)) 'formateamos la fecha de desde
            ' Joins the two formatted dates so that, inside the quotes the query adds around
            ' filtroFechas, they read as 'from' AND 'to' for BETWEEN.
            filtroFechas &= "' AND '"
            filtroFechas &= formatoFechaDb(CDate(If(txtHastaFecha.Text = "", "31/12", txtHastaFecha.Text) & lbHastaEjercicio.Text)) 'formatemeos la fecha de hasta
            ' Activity value 0 means no activity filter; any other id adds an equality condition
            ' on idactividad.
            If txtActividad.SelectedValue = 0 Then
                filtro_actividad = ""
            Else
                filtro_actividad = " AND extintor_inspeccionsenalizacion.idactividad=" & txtActividad.SelectedValue & ""
            End If


            If opLocalizacion.Checked = True Then
                ' Backslashes and single quotes are doubled so the typed text stays inside the
                ' quoted LIKE pattern.
                Dim textoBuscar As String = txtBuscar.Text.Replace("\", "\\").Replace("'", "''")
                ' "orden alfabetico" matches names starting with the text and "contenido" matches
                ' it anywhere, so typing bar gives bar% or %bar%.
                If txtCriterioBusqueda.Text = "orden alfabetico" Then
                    filtroLocalizacion = textoBuscar & "%"
                End If
                If txtCriterioBusqueda.Text = "contenido" Then
                    filtroLocalizacion = "%" & textoBuscar & "%"
                End If

                ' Joins each inspection to its client premises, leaves out rows whose papelera is
                ' set and orders by revision date.
                filtrado = consultar("SELECT extintor_inspeccionsenalizacion.id, extintor_inspeccionsenalizacion.fecharevision, " &
                                     "ing_clientes_locales.nombrecomercial, ing_clientes_locales.via, " &
                                     "ing_clientes_locales.direccion, ing_clientes_locales.numero, " &
                                     "ing_clientes_locales.escalera, ing_clientes_locales.piso, " &
                                     "ing_clientes_locales.puerta, ing_clientes_locales.codigopostal, " &
                                     "ing_clientes_locales.poblacion, ing_clientes_locales.provincia " &
                                     "FROM extintor_inspeccionsenalizacion " &
                                     "JOIN ing_clientes_locales ON extintor_inspeccionsenalizacion.idclientelocal=ing_clientes_locales.id " &
                                     "WHERE ing_clientes_locales.nombrecomercial Like '" & filtroLocalizacion & "' AND extintor_inspeccionsenalizacion.fecharevision BETWEEN '" & filtroFechas & "' " & filtro_actividad & " And extintor_inspeccionsenalizacion.papelera=0 " &
                                     "ORDER BY extintor_inspeccionsenalizacion.fecharevision ", bdEmpresaServer)

            End If

            ' lbid is cleared and then set to the first row's id, so modify and delete act on the
            ' first listed record until another row is clicked.
            lvListado.Items.Clear()
            lbid.Text = ""
            If filtrado.Rows.Count <> 0 Then
                lbid.Text = filtrado.Rows(0).Item("id")
            End If

            ' Each item is added at index i, the same index as its row, so its subitems are
            ' reached through Items(i).
            For i As Integer = 0 To filtrado.Rows.Count - 1
                lvListado.Items.Add(filtrado.Rows(i).Item("id"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecharevision"))
                ' The address starts from the trade name and each non-empty part is appended with
                ' its own separator. With trade name X, via "C/", direccion "Mayor", numero "5",
                ' piso "2" and puerta "A", the result is "X - C/ Mayor, 5 - 2A".
                Dim direccion As String = filtrado.Rows(i).Item("nombrecomercial")
                If filtrado.Rows(i).Item("via") <> "" Then direccion &= " - " & filtrado.Rows(i).Item("via")
                If filtrado.Rows(i).Item("direccion") <> "" Then direccion &= " " & filtrado.Rows(i).Item("direccion")
                If filtrado.Rows(i).Item("numero") <> "" Then direccion &= ", " & filtrado.Rows(i).Item("numero")
                If filtrado.Rows(i).Item("escalera") <> "" Then direccion &= " Esc:" & filtrado.Rows(i).Item("escalera")
                If filtrado.Rows(i).Item("piso") <> "" Then direccion &= " - " & filtrado.Rows(i).Item("piso")
                If filtrado.Rows(i).Item("puerta") <> "" Then direccion &= "" & filtrado.Rows(i).Item("puerta")
                If filtrado.Rows(i).Item("codigopostal") <> "" Then direccion &= " - " & filtrado.Rows(i).Item("codigopostal")
                If filtrado.Rows(i).Item("poblacion") <> "" Then direccion &= " " & filtrado.Rows(i).Item("poblacion")
                If filtrado.Rows(i).Item("provincia") <> "" Then direccion &= " (" & filtrado.Rows(i).Item("provincia") & ")"
                lvListado.Items(i).SubItems.Add(direccion)
            Next
            lvListado.HideSelection = True
        Catch ex As Exception
            MsgBox("Error al cargar el listado: " & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificar()
    End Sub

    ''' <summary>
    ''' Assigning the year raises ValueChanged when it changes the value, which writes the year
    ''' labels that cargarListado needs. The reload inside that handler is skipped because the
    ''' control is not focused, so only the explicit call here loads the list.
    ''' </summary>
    Private Sub frmListadoInspeccionExtintores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        udEjercicio.Value = Format(Date.Now, "yyyy") 'indicamos el ejercicio actual
        txtCriterioBusqueda.Text = "contenido"
        cargarActividades()
        cargarListado()

        txtBuscar.Select()
    End Sub
    ''' <summary>
    ''' Binds the activities from modFunciones_comunes.cargarActividades(True) and preselects the
    ''' first row flagged principal, returning at once. If no row is flagged, the combo keeps its
    ''' default selection.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim actividades As DataTable = modFunciones_comunes.cargarActividades(True)
        Me.txtActividad.DataSource = actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        For i As Integer = 0 To actividades.Rows.Count - 1
            If actividades.Rows(i).Item("principal") Then
                txtActividad.SelectedValue = actividades.Rows(i).Item("id")
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' A click that leaves no item selected makes SelectedItems(0) throw. The empty catch then
    ''' keeps the previous id in lbid.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        Try
            lbid.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificar()
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub
    ''' <summary>
    ''' Soft delete: setting papelera=1 makes cargarListado drop the record, because its query
    ''' requires papelera=0. The list reloads whether the answer is yes or no, and nothing happens
    ''' when lbid is empty.
    ''' </summary>
    Public Sub eliminar()
        If lbid.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar el acta de inspeccion seleccionada?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                execSql("UPDATE extintor_inspeccionsenalizacion SET papelera=1 WHERE id=" & lbid.Text & "", bdEmpresaServer)
            End If
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' The labels hold "/" plus the year, so "dd/MM" fields become full dates. Reloading only when
    ''' the control has focus skips value changes made from code, such as the one on form load.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Accepts a "dd/MM" entry as typed. Otherwise it treats the text as four digits, so "0503"
    ''' becomes "05/03", and checks again. An invalid date resets the field to "01/01" without
    ''' reloading. A valid date clears txtMes, because a typed range no longer matches a month.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then                                                                                'si el campo desde fecha esta completo
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then                                  'si la fecha es correcta
                txtMes.Text = ""
                cargarListado()
            Else                                                                                                        'si no es correcta
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)             'modificamos el formato
                If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                    txtMes.Text = ""
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtDesdeFecha.Text = "01/01"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same checks as the from field, but an invalid entry resets to "31/12".
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then                                                                                'si el campo hasta fecha esta completo
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then                                  'si la fecha es correcta
                txtMes.Text = ""
                cargarListado()
            Else                                                                                                        'si no es correcta
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)             'modificamos el formato
                If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                    txtMes.Text = ""
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtHastaFecha.Text = "31/12"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' fechasMes runs first so the reload uses the month's range. The focus check limits this to
    ''' choices made by the user.
    ''' </summary>
    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        If txtMes.Focused Then
            fechasMes()
            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' Reloads only on a user choice; the binding and preselection in cargarActividades happen
    ''' while the combo is not focused.
    ''' </summary>
    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Maps a month name to "dd/MM" from and to values; an empty name means the whole year. The
    ''' last day comes from parsing the 1st with the from-year label: AddDays(-Day+1) stays on the
    ''' 1st, AddMonths(1) moves to the next month, and AddDays(-1) steps back one day. So Febrero
    ''' gives "29/02" in a leap year and "28/02" otherwise.
    ''' </summary>
    Friend Sub fechasMes()
        Select Case txtMes.Text
            Case ""
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = "31/12"
            Case "Enero"
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = Format(CDate("01/01" & lbDesdeEjercicio.Text).AddDays(-CDate("01/01" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Febrero"
                txtDesdeFecha.Text = "01/02"
                txtHastaFecha.Text = Format(CDate("01/02" & lbDesdeEjercicio.Text).AddDays(-CDate("01/02" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Marzo"
                txtDesdeFecha.Text = "01/03"
                txtHastaFecha.Text = Format(CDate("01/03" & lbDesdeEjercicio.Text).AddDays(-CDate("01/03" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Abril"
                txtDesdeFecha.Text = "01/04"
                txtHastaFecha.Text = Format(CDate("01/04" & lbDesdeEjercicio.Text).AddDays(-CDate("01/04" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Mayo"
                txtDesdeFecha.Text = "01/05"
                txtHastaFecha.Text = Format(CDate("01/05" & lbDesdeEjercicio.Text).AddDays(-CDate("01/05" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Junio"
                txtDesdeFecha.Text = "01/06"
                txtHastaFecha.Text = Format(CDate("01/06" & lbDesdeEjercicio.Text).AddDays(-CDate("01/06" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Julio"
                txtDesdeFecha.Text = "01/07"
                txtHastaFecha.Text = Format(CDate("01/07" & lbDesdeEjercicio.Text).AddDays(-CDate("01/07" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Agosto"
                txtDesdeFecha.Text = "01/08"
                txtHastaFecha.Text = Format(CDate("01/08" & lbDesdeEjercicio.Text).AddDays(-CDate("01/08" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Septiembre"
                txtDesdeFecha.Text = "01/09"
                txtHastaFecha.Text = Format(CDate("01/09" & lbDesdeEjercicio.Text).AddDays(-CDate("01/09" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Octubre"
                txtDesdeFecha.Text = "01/10"
                txtHastaFecha.Text = Format(CDate("01/10" & lbDesdeEjercicio.Text).AddDays(-CDate("01/10" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Noviembre"
                txtDesdeFecha.Text = "01/11"
                txtHastaFecha.Text = Format(CDate("01/11" & lbDesdeEjercicio.Text).AddDays(-CDate("01/11" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Diciembre"
                txtDesdeFecha.Text = "01/12"
                txtHastaFecha.Text = Format(CDate("01/12" & lbDesdeEjercicio.Text).AddDays(-CDate("01/12" & lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
        End Select
    End Sub
    ''' <summary>
    ''' Disposes the form as it closes, releasing it and its controls.
    ''' </summary>
    Private Sub frmListadoInspeccionSeñalizacion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
