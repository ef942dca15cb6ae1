''' <summary>
''' Lists alarm inspection records for one activity and a date range within a chosen year, and opens
''' the shared edit form to add or change them. cargarListado builds the query from the search text,
''' the activity combo and the day/month fields joined to the year labels. It stores the rows in
''' filtrado and draws each one in the list view with a location string built from the address
''' parts. lbid holds the selected record id: each reload sets it to the first row, list clicks
''' change it, and modificar and eliminar read it. Year, month and activity handlers reload only
''' when their control has focus, so changes made in code do not run extra queries.
''' </summary>
Public Class frmListadoInspeccionAlarmas
    ''' <summary>
    ''' Rows from the last search, kept at form level. cargarListado reads it to fill the list after
    ''' each query.
    ''' </summary>
    Dim filtrado As DataTable

    Private Sub btnAñadir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        ' Works on the default instance of the edit form, the same object that modificar
        ' configures.
        With frmEditarInspeccionAlarmas
            ' Val of the value joined to "" turns a null selection into 0. modificar uses CInt
            ' instead.
            .cargarActividades(Val(txtActividad.SelectedValue & ""))
            .cargarConfiguracion()
            ' A new record starts with all four date fields set to today's short date.
            .txtFechaPuestaMarcha.Text = Date.Now().ToShortDateString()
            .txtFechaRevision.Text = Date.Now().ToShortDateString()
            .txtFechaRevisonAnual.Text = Date.Now().ToShortDateString()
            .txtFechaRevisonTrimestral.Text = Date.Now().ToShortDateString()
            .ShowDialog()
            ' Reloads after the modal dialog closes so a new record appears. The reload also
            ' resets lbid to the first row.
            cargarListado()
        End With
    End Sub

    ''' <summary>
    ''' Opens the edit form on the record whose id is in lbid. lbid is empty when the last reload
    ''' found no rows, and then only a notice is shown.
    ''' </summary>
    Sub modificar()
        If lbid.Text <> "" Then
            With frmEditarInspeccionAlarmas
                .Text = "Modificar Inspeccion Alarmas"
                ' The id and the activity are set on the dialog before cargarDatos is called.
                .lbid.Text = lbid.Text
                .cargarActividades(CInt(txtActividad.SelectedValue))
                .cargarDatos()
                ' Existing records open with the lock box checked and visible. btnAñadir leaves
                ' this box untouched.
                .chBloqueo.Checked = True
                .chBloqueo.Visible = True
                .ShowDialog()
                cargarListado()
            End With
        Else
            MsgBox("Seleccione la imspeccion que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    Private Sub cargarListado()
        Dim criterio As String
        Dim filActividad As String
        ' The day/month text plus a label such as "/" and the year makes a full date, and an empty
        ' field falls back to the start or end of the year. For example, an empty txtHastaFecha
        ' gives "31/12" followed by the year label. formatoFechaDb then turns the date into the
        ' text used in the query.
        Dim desdeFecha As String = formatoFechaDb(CDate(If(txtDesdeFecha.Text = "", "01/01", txtDesdeFecha.Text) & lbDesdeEjercicio.Text))
        Dim hastaFecha As String = formatoFechaDb(CDate(If(txtHastaFecha.Text = "", "31/12", txtHastaFecha.Text) & lbHastaEjercicio.Text))
        ' Activity value 0 means no activity filter. Any other value adds an equality test on
        ' idactividad.
        If txtActividad.SelectedValue = 0 Then
            filActividad = ""
        Else
            filActividad = " AND extintor_inspeccionalarmas.idactividad=" & txtActividad.SelectedValue & ""
        End If
        If opLocalizacion.Checked Then
            If txtCriterioBusqueda.Text = "orden alfabetico" Then
                ' Backslashes and single quotes are doubled so the text stays inside the quoted
                ' LIKE literal, for example O'Neil becomes O''Neil%. "orden alfabetico" matches
                ' names that start with the text, and "contenido", the default set on Load,
                ' matches the text anywhere.
                criterio = txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%"
            End If

            If txtCriterioBusqueda.Text = "contenido" Then
                criterio = "%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%"
            End If
            ' Joins each inspection to its client premises and keeps rows with papelera=0 whose
            ' revision date falls in the range, both ends included. Results are sorted by that
            ' date.
            filtrado = consultar("SELECT extintor_inspeccionalarmas.id, extintor_inspeccionalarmas.fecharevision, ing_clientes_locales.nombrecomercial, ing_clientes_locales.via, ing_clientes_locales.direccion, ing_clientes_locales.numero, ing_clientes_locales.escalera, ing_clientes_locales.piso, ing_clientes_locales.puerta, ing_clientes_locales.codigopostal, ing_clientes_locales.poblacion, ing_clientes_locales.provincia " &
                                            "FROM extintor_inspeccionalarmas " &
                                            "JOIN ing_clientes_locales ON extintor_inspeccionalarmas.idclientelocal=ing_clientes_locales.id " &
                                            "WHERE ing_clientes_locales.nombrecomercial Like '" & criterio & "' AND extintor_inspeccionalarmas.fecharevision BETWEEN '" & desdeFecha & "' AND '" & hastaFecha & "' " & filActividad & " And extintor_inspeccionalarmas.papelera=0 " &
                                            "ORDER BY extintor_inspeccionalarmas.fecharevision ", bdEmpresaServer)
        End If
        lvListado.Items.Clear()
        lbid.Text = ""
        ' Selects the first row's id ahead of time, so Modify and Delete act on it without a
        ' click. An empty result leaves lbid empty.
        If filtrado.Rows.Count <> 0 Then
            lbid.Text = filtrado.Rows(0).Item("id")
        End If

        ' Item index ii equals row index because the list was cleared and items are added in row
        ' order. Sub-items are the revision date, then the location.
        For ii As Integer = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(ii).Item("id"))
            lvListado.Items(ii).SubItems.Add(filtrado.Rows(ii).Item("fecharevision"))

            ' Appends each non-empty address part with its own separator. Door follows floor with
            ' no space: "Name - Via Dir, Num Esc:E - FloorDoor - CP Town (Province)".
            Dim localizacionCliente As String = filtrado.Rows(ii).Item("nombrecomercial")
            If filtrado.Rows(ii).Item("via") <> "" Then
                localizacionCliente &= " - " & filtrado.Rows(ii).Item("via")
            End If
            If filtrado.Rows(ii).Item("direccion") <> "" Then
                localizacionCliente &= " " & filtrado.Rows(ii).Item("direccion")
            End If
            If filtrado.Rows(ii).Item("numero") <> "" Then
                localizacionCliente &= ", " & filtrado.Rows(ii).Item("numero")
            End If
            If filtrado.Rows(ii).Item("escalera") <> "" Then
                localizacionCliente &= " Esc:" & filtrado.Rows(ii).Item("escalera")
            End If
            If filtrado.Rows(ii).Item("piso") <> "" Then
                localizacionCliente &= " - " & filtrado.Rows(ii).Item("piso")
            End If
            If filtrado.Rows(ii).Item("puerta") <> "" Then
                localizacionCliente &= filtrado.Rows(ii).Item("puerta")
            End If
            If filtrado.Rows(ii).Item("codigopostal") <> "" Then
                localizacionCliente &= " - " & filtrado.Rows(ii).Item("codigopostal")
            End If
            If filtrado.Rows(ii).Item("poblacion") <> "" Then
                localizacionCliente &= " " & filtrado.Rows(ii).Item("poblacion")
            End If
            If filtrado.Rows(ii).Item("provincia") <> "" Then
                localizacionCliente &= " (" & filtrado.Rows(ii).Item("provincia") & ")"
            End If
            lvListado.Items(ii).SubItems.Add(localizacionCliente)
        Next
        ' With HideSelection set, the highlight disappears while the list does not have focus.
        lvListado.HideSelection = True
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        modificar()
    End Sub

    Private Sub frmListadoInspeccionExtintores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If this changes the value, ValueChanged fills the year labels that cargarListado needs.
        ' It skips its own reload because the control is not focused, so the list loads once,
        ' below.
        udEjercicio.Value = Format(Date.Now, "yyyy")
        txtCriterioBusqueda.Text = "contenido"
        cargarActividades()
        cargarListado()
        txtBuscar.Select()
    End Sub

    Friend Sub cargarActividades()

        ' Binds the combo to the activities table and selects the first row marked principal. If
        ' no row has that flag, the combo keeps its default selection.
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(True)

        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For ii As Integer = 0 To dt.Rows.Count - 1
            If CBool(dt.Rows(ii).Item("principal")) Then
                txtActividad.SelectedValue = dt.Rows(ii).Item("id")
                Exit For
            End If
        Next
    End Sub

    Private Sub lvListado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListado.Click

        Try
            ' With nothing selected, SelectedItems(0) throws. The empty Catch then leaves lbid as
            ' it was.
            lbid.Text = lvListado.SelectedItems(0).Text

        Catch ex As Exception

        End Try

    End Sub

    Private Sub lvListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListado.DoubleClick
        modificar()
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub

    ''' <summary>
    ''' Deletion only sets papelera=1, which cargarListado filters out. The list reloads even if the
    ''' user answers No.
    ''' </summary>
    Sub eliminar()
        If lbid.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar el acta de inspeccion seleccionada?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                execSql("UPDATE extintor_inspeccionalarmas SET papelera=1 WHERE id=" & lbid.Text & "", bdEmpresaServer)
            End If
            cargarListado()
        End If
    End Sub

    Private Sub udEjercicio_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udEjercicio.ValueChanged
        ' The labels carry a leading slash so they can be appended directly to "dd/MM" text.
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused = True Then

            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Accepts "dd/MM" as typed. Otherwise it reads the text as four digits ddMM and inserts the
    ''' slash, so "0503" becomes "05/03". A valid date clears the month picker, because the range is
    ''' no longer a named month. Invalid input resets to "01/01" without reloading, and empty text
    ''' is left for cargarListado to treat as "01/01".
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text = "" Then
            Exit Sub
        End If
        If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
            txtMes.Text = ""
            cargarListado()
        Else
            txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                txtMes.Text = ""
                cargarListado()
            Else
                MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                txtDesdeFecha.Text = "01/01"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like txtDesdeFecha_LostFocus, but for the end of the range, and falls back to "31/12".
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text = "" Then
            Exit Sub
        End If
        If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
            txtMes.Text = ""
            cargarListado()
        Else
            txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                txtMes.Text = ""
                cargarListado()
            Else
                MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                txtHastaFecha.Text = "31/12"
            End If
        End If
    End Sub

    Private Sub txtMes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMes.SelectedIndexChanged
        If txtMes.Focused Then
            ' fechasMes must set the range before the reload reads it.
            fechasMes()
            cargarListado()
        End If
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Maps the month name in txtMes to a day/month range. An empty name means the whole year.
    ''' </summary>
    Friend Sub fechasMes()
        Select Case txtMes.Text
            Case ""
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = "31/12"
            Case "Enero"
                txtDesdeFecha.Text = "01/01"
                ' AddDays(-(Day-1)) moves to day 1, which has no effect here since the date is
                ' already the 1st. AddMonths(1).AddDays(-1) then gives the month's last day,
                ' formatted as "dd/MM".
                txtHastaFecha.Text = Format(CDate("01/01" & lbDesdeEjercicio.Text).AddDays(((CDate("01/01" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Febrero"
                txtDesdeFecha.Text = "01/02"
                ' Uses the year in lbDesdeEjercicio, so February ends at "29/02" in leap years and
                ' "28/02" otherwise.
                txtHastaFecha.Text = Format(CDate("01/02" & lbDesdeEjercicio.Text).AddDays(((CDate("01/02" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Marzo"
                txtDesdeFecha.Text = "01/03"
                txtHastaFecha.Text = Format(CDate("01/03" & lbDesdeEjercicio.Text).AddDays(((CDate("01/03" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Abril"
                txtDesdeFecha.Text = "01/04"
                txtHastaFecha.Text = Format(CDate("01/04" & lbDesdeEjercicio.Text).AddDays(((CDate("01/04" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Mayo"
                txtDesdeFecha.Text = "01/05"
                txtHastaFecha.Text = Format(CDate("01/05" & lbDesdeEjercicio.Text).AddDays(((CDate("01/05" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Junio"
                txtDesdeFecha.Text = "01/06"
                txtHastaFecha.Text = Format(CDate("01/06" & lbDesdeEjercicio.Text).AddDays(((CDate("01/06" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Julio"
                txtDesdeFecha.Text = "01/07"
                txtHastaFecha.Text = Format(CDate("01/07" & lbDesdeEjercicio.Text).AddDays(((CDate("01/07" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Agosto"
                txtDesdeFecha.Text = "01/08"
                txtHastaFecha.Text = Format(CDate("01/08" & lbDesdeEjercicio.Text).AddDays(((CDate("01/08" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Septiembre"
                txtDesdeFecha.Text = "01/09"
                txtHastaFecha.Text = Format(CDate("01/09" & lbDesdeEjercicio.Text).AddDays(((CDate("01/09" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Octubre"
                txtDesdeFecha.Text = "01/10"
                txtHastaFecha.Text = Format(CDate("01/10" & lbDesdeEjercicio.Text).AddDays(((CDate("01/10" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Noviembre"
                txtDesdeFecha.Text = "01/11"
                txtHastaFecha.Text = Format(CDate("01/11" & lbDesdeEjercicio.Text).AddDays(((CDate("01/11" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Diciembre"
                txtDesdeFecha.Text = "01/12"
                txtHastaFecha.Text = Format(CDate("01/12" & lbDesdeEjercicio.Text).AddDays(((CDate("01/12" & lbDesdeEjercicio.Text).Day - 1) * -1)).AddMonths(1).AddDays(-1), "dd/MM")
        End Select
    End Sub

    Private Sub frmListadoInspeccionAlarmas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing the form makes the next use of its default instance create a new form with
        ' fresh state.
        Me.Dispose()

    End Sub

End Class
