''' <summary>
''' Lists the fire-extinguisher inspection records that are not in the trash, filtered by year, a
''' day/month range, an activity and a client-premises name, and shows each with a location line
''' built from the premises address fields. The lbid label holds the id of the current record: the
''' list click, cargarListado's preselection, modificar and eliminar all read or write it. Adding
''' and modifying open frmEditarInspeccionExtintores modally and reload the list once it closes. The
''' year control fills the "/year" labels that every date check and query depends on. Combo and year
''' handlers reload only while their control has focus, so code that sets them does not trigger
''' extra queries.
''' </summary>
Public Class frmListadoInspeccionExtintores

    ''' <summary>
    ''' Result of the last query. It is reassigned only when opLocalizacion is checked; otherwise
    ''' cargarListado redraws whatever table it already holds.
    ''' </summary>
    Private filtrado As DataTable

    ''' <summary>
    ''' Fills the edit form with the current activity, its configuration and today's date in all
    ''' four date fields before showing it. The list reloads after the modal dialog closes so the
    ''' new record appears.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadir.Click
        With frmEditarInspeccionExtintores
            .cargarActividades(txtActividad.SelectedValue)
            .cargarConfiguracion()
            .txtFechaPuestaMarcha.Text = Date.Now.ToShortDateString
            .txtFechaRevision.Text = Date.Now.ToShortDateString
            .txtFechaRevisonAnual.Text = Date.Now.ToShortDateString
            .txtFechaRevisonTrimestral.Text = Date.Now.ToShortDateString
            .ShowDialog()
            cargarListado()
        End With
    End Sub
    ''' <summary>
    ''' Needs a record id in lbid. The id is copied to the edit form before cargarDatos so the form
    ''' loads that record; the list reloads after the dialog closes.
    ''' </summary>
    Public Sub modificar() ' para que cuando hagamos doble click tambien se muestra la ficha
        If lbid.Text <> "" Then
            With frmEditarInspeccionExtintores
                .Text = "Modificar Inspeccion Extintores"
                .cargarActividades(txtActividad.SelectedValue)
                .lbid.Text = lbid.Text
                .cargarDatos()
                .chBloqueo.Checked = True
                .ShowDialog()
                cargarListado()
            End With
        Else
            MsgBox("Seleccione la presupuesto que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub
    Private Sub cargarListado()
        Dim filtro As String
        ' Each box holds only day and month ("dd/MM"), and the label adds "/year". An empty
        ' from-box gives "01/01" plus the label, which is the first day of the chosen year.
        Dim desdeFecha As String = formatoFechaDb(CDate(If(txtDesdeFecha.Text = "", "01/01", txtDesdeFecha.Text) & lbDesdeEjercicio.Text))
        Dim hastaFecha As String = formatoFechaDb(CDate(If(txtHastaFecha.Text = "", "31/12", txtHastaFecha.Text) & lbHastaEjercicio.Text))
        Dim filtroActividad As String
        ' An activity value of 0 adds no activity condition, so inspections of every activity are
        ' listed.
        If txtActividad.SelectedValue = 0 Then
            filtroActividad = ""
        Else
            filtroActividad = " AND extintor_inspeccionextintores.idactividad=" & txtActividad.SelectedValue & ""
        End If


        ' Backslashes and single quotes are doubled so the text stays a valid LIKE literal. "orden
        ' alfabetico" turns "Bar" into "Bar%", matching names that start with it; "contenido"
        ' gives "%Bar%", matching names that contain it.
        If opLocalizacion.Checked = True Then
            If txtCriterioBusqueda.Text = "orden alfabetico" Then
                filtro = txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%"
            End If
            If txtCriterioBusqueda.Text = "contenido" Then
                filtro = "%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%"
            End If
            ' Joins each inspection to its client premises, keeps rows dated inside the range and
            ' not flagged papelera, and sorts by revision date and then id.
            filtrado = consultar("SELECT extintor_inspeccionextintores.id, extintor_inspeccionextintores.fecharevision, ing_clientes_locales.nombrecomercial, ing_clientes_locales.via, ing_clientes_locales.direccion, ing_clientes_locales.numero, " _
                                 & "ing_clientes_locales.escalera, ing_clientes_locales.piso, ing_clientes_locales.puerta, ing_clientes_locales.codigopostal, ing_clientes_locales.poblacion, ing_clientes_locales.provincia " _
                                 & "FROM extintor_inspeccionextintores JOIN ing_clientes_locales ON extintor_inspeccionextintores.idclientelocal=ing_clientes_locales.id " _
                                 & "WHERE ing_clientes_locales.nombrecomercial Like '" & filtro & "' " _
                                 & "AND extintor_inspeccionextintores.fecharevision BETWEEN '" & desdeFecha & "' AND '" & hastaFecha & "' " & filtroActividad _
                                 & " And extintor_inspeccionextintores.papelera=0 ORDER BY extintor_inspeccionextintores.fecharevision, extintor_inspeccionextintores.id ", bdEmpresaServer)
        End If
        lvListado.Items.Clear()

        ' Preselects the first row's id so modify and delete work without a click. With no rows,
        ' lbid keeps its earlier value.
        If filtrado.Rows.Count <> 0 Then
            lbid.Text = filtrado.Rows(0).Item("id")
        End If
        ' Items are added in row order, so item index i always matches row i when its subitems are
        ' added.
        For i As Integer = 0 To filtrado.Rows.Count - 1
            lvListado.Items.Add(filtrado.Rows(i).Item("id"))
            lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecharevision"))
            ' Each non-empty field is appended with its own separator. For example, name N, via V,
            ' direccion D, numero 5, escalera B, piso 2, puerta A gives "N - V D, 5 Esc:B - 2A",
            ' because puerta follows piso with no separator.
            Dim localizacion As String
            localizacion = filtrado.Rows(i).Item("nombrecomercial")
            If filtrado.Rows(i).Item("via") <> "" Then
                localizacion = localizacion & " - " & filtrado.Rows(i).Item("via")
            End If
            If filtrado.Rows(i).Item("direccion") <> "" Then
                localizacion = localizacion & " " & filtrado.Rows(i).Item("direccion")
            End If
            If filtrado.Rows(i).Item("numero") <> "" Then
                localizacion = localizacion & ", " & filtrado.Rows(i).Item("numero")
            End If
            If filtrado.Rows(i).Item("escalera") <> "" Then
                localizacion = localizacion & " Esc:" & filtrado.Rows(i).Item("escalera")
            End If
            If filtrado.Rows(i).Item("piso") <> "" Then
                localizacion = localizacion & " - " & filtrado.Rows(i).Item("piso")
            End If
            If filtrado.Rows(i).Item("puerta") <> "" Then
                localizacion = localizacion & filtrado.Rows(i).Item("puerta")
            End If
            If filtrado.Rows(i).Item("codigopostal") <> "" Then
                localizacion = localizacion & " - " & filtrado.Rows(i).Item("codigopostal")
            End If
            If filtrado.Rows(i).Item("poblacion") <> "" Then
                localizacion = localizacion & " " & filtrado.Rows(i).Item("poblacion")
            End If
            If filtrado.Rows(i).Item("provincia") <> "" Then
                localizacion = localizacion & " (" & filtrado.Rows(i).Item("provincia") & ")"
            End If
            lvListado.Items(i).SubItems.Add(localizacion)
        Next
        ' Hides the selection highlight while the list does not have focus.
        lvListado.HideSelection = True
    End Sub

    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click
        modificar()
    End Sub

    ''' <summary>
    ''' Setting the year is expected to raise ValueChanged, which fills the "/year" labels before
    ''' cargarListado builds dates from them. That handler does not reload, because the control is
    ''' not focused.
    ''' </summary>
    Private Sub frmListadoInspeccionExtintores_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        udEjercicio.Value = Format(Date.Now, "yyyy")
        txtCriterioBusqueda.Text = "contenido"
        cargarActividades()
        cargarListado()
        txtBuscar.Select()
    End Sub
    ''' <summary>
    ''' Binds the activities table to the combo and selects the first row flagged principal. If no
    ''' row is flagged, the binding's default selection stays.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim actividades As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = actividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"

        For i As Integer = 0 To actividades.Rows.Count - 1
            If actividades.Rows(i).Item("principal") Then
                txtActividad.SelectedValue = actividades.Rows(i).Item("id")
                Exit For
            End If
        Next
    End Sub

    Private Sub lvListado_Click(sender As System.Object, e As System.EventArgs) Handles lvListado.Click
        Try
            ' With no selected item, SelectedItems(0) throws; the exception is ignored and lbid
            ' keeps its value.
            lbid.Text = lvListado.SelectedItems.Item(0).Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificar()
    End Sub

    Private Sub btnEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub
    ''' <summary>
    ''' Soft delete: the row gets papelera=1 and a sincronizado timestamp, so cargarListado no
    ''' longer shows it. The list reloads even when the user answers No.
    ''' </summary>
    Public Sub eliminar()
        If lbid.Text <> "" Then
            If MsgBox("¿Seguro que desea eliminar el acta de inspeccion seleccionada?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then
                execSql("UPDATE extintor_inspeccionextintores SET papelera=1, sincronizado='" & formatoFechaHoraDb(DateTime.Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
            End If
            cargarListado()
        End If
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Both labels hold the "/year" suffix that gets joined to the dd/MM boxes in
        ' cargarListado, the LostFocus checks and fechasMes.
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Text is accepted if it already reads as a date once the year is added. If not, it is read as
    ''' four digits "ddMM" and a slash is inserted, so "0503" becomes "05/03". If it is still
    ''' invalid, the box resets to "01/01". The month combo is cleared because the range is now
    ''' custom. An empty box does nothing here, and cargarListado treats it as "01/01".
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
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
        End If
    End Sub

    ''' <summary>
    ''' Same checks as the from-date box. An invalid end date resets to "31/12", the last day of the
    ''' year.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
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
        End If
    End Sub

    ''' <summary>
    ''' Sets the range to the chosen month before the reload, because cargarListado reads the range
    ''' only from the date boxes.
    ''' </summary>
    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        If txtMes.Focused Then
            fechasMes()
            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' The end date is the first day of the month, plus one month, minus one day. For "01/02" this
    ''' gives "29/02" in a leap year and "28/02" otherwise. The AddDays(-Day + 1) step leaves the
    ''' date unchanged, since it already starts on day 1. Both ends use the year in
    ''' lbDesdeEjercicio.
    ''' </summary>
    Friend Sub fechasMes()

        Select Case txtMes.Text
            Case "" 'todos los meses
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = "31/12"
            Case "Enero"
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = Format((CDate("01/01" & lbDesdeEjercicio.Text).AddDays(-CDate("01/01" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Febrero"
                txtDesdeFecha.Text = "01/02"
                txtHastaFecha.Text = Format((CDate("01/02" & lbDesdeEjercicio.Text).AddDays(-CDate("01/02" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Marzo"
                txtDesdeFecha.Text = "01/03"
                txtHastaFecha.Text = Format((CDate("01/03" & lbDesdeEjercicio.Text).AddDays(-CDate("01/03" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Abril"
                txtDesdeFecha.Text = "01/04"
                txtHastaFecha.Text = Format((CDate("01/04" & lbDesdeEjercicio.Text).AddDays(-CDate("01/04" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Mayo"
                txtDesdeFecha.Text = "01/05"
                txtHastaFecha.Text = Format((CDate("01/05" & lbDesdeEjercicio.Text).AddDays(-CDate("01/05" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Junio"
                txtDesdeFecha.Text = "01/06"
                txtHastaFecha.Text = Format((CDate("01/06" & lbDesdeEjercicio.Text).AddDays(-CDate("01/06" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Julio"
                txtDesdeFecha.Text = "01/07"
                txtHastaFecha.Text = Format((CDate("01/07" & lbDesdeEjercicio.Text).AddDays(-CDate("01/07" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Agosto"
                txtDesdeFecha.Text = "01/08"
                txtHastaFecha.Text = Format((CDate("01/08" & lbDesdeEjercicio.Text).AddDays(-CDate("01/08" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Septiembre"
                txtDesdeFecha.Text = "01/09"
                txtHastaFecha.Text = Format((CDate("01/09" & lbDesdeEjercicio.Text).AddDays(-CDate("01/09" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Octubre"
                txtDesdeFecha.Text = "01/10"
                txtHastaFecha.Text = Format((CDate("01/10" & lbDesdeEjercicio.Text).AddDays(-CDate("01/10" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Noviembre"
                txtDesdeFecha.Text = "01/11"
                txtHastaFecha.Text = Format((CDate("01/11" & lbDesdeEjercicio.Text).AddDays(-CDate("01/11" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Diciembre"
                txtDesdeFecha.Text = "01/12"
                txtHastaFecha.Text = Format((CDate("01/12" & lbDesdeEjercicio.Text).AddDays(-CDate("01/12" & lbDesdeEjercicio.Text).Day + 1)).AddMonths(1).AddDays(-1), "dd/MM")
        End Select
    End Sub

    Private Sub frmListadoInspeccionExtintores_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the form when it closes, so its controls and filtrado are released along with
        ' it.
        Me.Dispose()
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Reloads only when the user changes the activity, not when cargarActividades sets it from
        ' code.
        If txtActividad.Focused Then
            cargarListado()
        End If
    End Sub
End Class
