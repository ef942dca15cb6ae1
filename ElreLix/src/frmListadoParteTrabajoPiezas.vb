''' <summary>
''' Lists work parts for one exercise year as rows of id, date, number plus series, worker and
''' summed hours, filtered by date range, worker and activity, and shows the grand total of hours.
''' cargarListado rebuilds the query from the current filter controls, fills lvListado, and stores
''' the result in filtrado, which the print and PDF buttons reuse. The id of the part to act on is
''' kept in lbid, set by the reload or by the list selection, and read by modify and delete. Modify
''' and new both open frmEditarParteTrabajoPiezas modally and reload the list when it closes. Filter
''' handlers reload only while their control has focus, so values set from code do not trigger extra
''' queries.
''' </summary>
Public Class frmListadoParteTrabajoPiezas
    Dim filtrado As DataTable
    Private activarBusqueda As Boolean
    Private Sub btnAñadir_Click(sender As System.Object, e As System.EventArgs) Handles btnAñadir.Click
        With frmEditarParteTrabajoPiezas
            .Text = "Nuevo Parte de trabajo"
            ' The editor gets the exercise as a "/year" suffix; its day/month default is 31/12 for
            ' a past exercise, today's day and month for the current one, and 01/01 for a future
            ' one.
            .lbejercicio.Text = "/" & udEjercicio.Value
            If udEjercicio.Value < Format(Date.Now, "yyyy") Then .txtFecha.Text = "31/12"
            If udEjercicio.Value = Format(Date.Now, "yyyy") Then .txtFecha.Text = Format(Date.Now, "dd/MM")
            If udEjercicio.Value > Format(Date.Now, "yyyy") Then .txtFecha.Text = "01/01"
            .cargarActividades(txtActividad.SelectedValue)
            .numeroparte()
            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Public Sub cargarListado()
        ' Each bound is built by joining the dd/MM text with the "/year" label, so the labels must
        ' already hold the exercise before this runs.
        Dim fechadesde As String = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        Dim fechahasta As String = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
        Dim obreros As String = ""
        ' A selected value of 0 adds no worker condition; any other value appends an AND clause on
        ' idobrero.
        If txtObreros.SelectedValue <> 0 Then obreros = "AND ing_partestrabajo.idobrero=" & txtObreros.SelectedValue & " "
        Dim proveedores As String = ""
        ' Despite the variable name, this clause filters by idactividad, again skipped when the
        ' selected value is 0.
        If txtActividad.SelectedValue <> 0 Then proveedores = "AND ing_partestrabajo.idactividad=" & txtActividad.SelectedValue & ""

        ' The inner join with ing_partestrabajopiezas means a part with no piece rows does not
        ' appear; hours are the SUM of its piece totals, one row per part id.
        filtrado = consultar("SELECT ing_partestrabajo.id, ing_partestrabajo.fecha, ing_partestrabajo.numero, ing_partestrabajo.serie, CONCAT(rrhh_obreros.nombre,' ',rrhh_obreros.apellido1,' ',rrhh_obreros.apellido2) obrero, SUM(ing_partestrabajopiezas.total) horas FROM ing_partestrabajo JOIN rrhh_obreros ON ing_partestrabajo.idobrero=rrhh_obreros.id JOIN ing_partestrabajopiezas ON ing_partestrabajo.id=ing_partestrabajopiezas.idParte WHERE ing_partestrabajo.fecha BETWEEN '" & fechadesde & "' AND '" & fechahasta & "' " & obreros & " " & proveedores & " GROUP BY ing_partestrabajo.id", bdEmpresaServer)
        lvListado.Items.Clear()
        Dim totalhoras As Double = 0
        ' Preselects the first row's id so modify and delete have a target before the user clicks
        ' anything; an empty result leaves lbid as it was.
        If filtrado.Rows.Count <> 0 Then lbid.Text = filtrado.Rows(0).Item("id")
        For i As Integer = 0 To filtrado.Rows.Count - 1
            ' The list was cleared above, so item index i matches row i and the subitems can be
            ' added by that index; the first column holds the id that selection copies into lbid.
            lvListado.Items.Add(filtrado.Rows(i).Item("id"))
            lvListado.Items.Item(i).SubItems.Add(filtrado.Rows(i).Item("fecha"))
            lvListado.Items.Item(i).SubItems.Add(filtrado.Rows(i).Item("numero") & filtrado.Rows(i).Item("serie"))
            lvListado.Items.Item(i).SubItems.Add(filtrado.Rows(i).Item("obrero"))
            lvListado.Items.Item(i).SubItems.Add(filtrado.Rows(i).Item("horas") & " horas")
            totalhoras += filtrado.Rows(i).Item("horas")
        Next
        lvListado.HideSelection = True
        lbTotalHoras.Text = FormatNumber(totalhoras) & " horas"
    End Sub

    Private Sub frmListadopresupuestos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Setting the year fires udEjercicio_ValueChanged, which writes the "/year" labels; it
        ' does not reload because the control is not focused, so the explicit cargarListado below
        ' reads labels that are already set.
        udEjercicio.Value = Format(Date.Now, "yyyy")
        cargarObreros()
        cargarListado()
    End Sub

    Private Sub cargarObreros()
        Dim campos As DataTable = modFunciones_comunes.cargarObreros
        txtObreros.DataSource = campos
        txtObreros.ValueMember = "id"
        txtObreros.DisplayMember = "nombre"
        txtObreros.Text = "Todos"
    End Sub

    ''' <summary>
    ''' Handles both Click and SelectedIndexChanged so lbid follows the selection whether it changes
    ''' by mouse or keyboard.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As System.EventArgs) Handles lvListado.Click, lvListado.SelectedIndexChanged
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        lbid.Text = lvListado.SelectedItems(0).Text
    End Sub

    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click
        modificarParteTrabajo()
    End Sub
    ''' <summary>
    ''' Passes the id to the editor, which loads the part with chBloqueo checked; an empty lbid only
    ''' shows a notice and opens nothing.
    ''' </summary>
    Public Sub modificarParteTrabajo()
        If lbid.Text <> "" Then
            With frmEditarParteTrabajoPiezas
                .Text = "Modificar Parte de trabajo"
                .lbid.Text = lbid.Text
                .cargarActividades(txtActividad.SelectedValue)
                .cargarParte()
                .chBloqueo.Checked = True
                .ShowDialog()
            End With
            cargarListado()
        Else
            MsgBox("Seleccione la presupuesto que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminar.Click
        eliminarpresupuesto()
    End Sub
    Public Sub eliminarpresupuesto()
        ' AndAlso means the confirmation is asked only when an id is present; the list is reloaded
        ' in every case.
        If lbid.Text <> "" AndAlso MsgBox("¿Seguro que deseas eliminar el Parte de trabajo seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = vbYes Then
            execSql("DELETE FROM ing_partestrabajo WHERE id=" & lbid.Text & "", bdEmpresaServer)
            ' Clearing lbid stops a second delete from targeting the removed id; the reload may
            ' then preselect the new first row.
            lbid.Text = ""
        End If
        cargarListado()
    End Sub

    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As System.EventArgs) Handles txtDesdeFecha.LostFocus
        ' The typed date is normalised by formatoDDMM against the exercise before the list is
        ' rebuilt from it.
        txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, udEjercicio.Value)
        cargarListado()
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As System.EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, udEjercicio.Value)
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As System.EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub
    ''' <summary>
    ''' lbDestino decides what a double click or Enter does: empty opens the part for editing,
    ''' "editarFactura" disposes this form, and any other value does nothing.
    ''' </summary>
    Private Sub enviarDatos()
        Select Case lbDestino.Text
            Case ""
                modificarParteTrabajo()
            Case "editarFactura"
                Me.Dispose()
            Case Else
                Exit Sub
        End Select

    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As System.EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        ' Labels update on every change, but the reload happens only on user interaction, which
        ' keeps the form load from querying twice.
        If udEjercicio.Focused = True Then
            cargarListado()
        End If
    End Sub

    Private Sub btmImpListado_Click(sender As System.Object, e As System.EventArgs) Handles btmImpListado.Click
        ' Prints filtrado as loaded by the last reload, so filter changes that did not reload are
        ' not reflected.
        modPartesPiezas.listadopartestrabajo(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarpresupuesto()
        End Select
    End Sub

    Private Sub btnGuardarPdf_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardarPdf.Click
        Dim opcionespdf As String = "Guardar"
        ' The PDF mode comes from RWCONTROL and falls back to "Guardar" when the column is null.
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then opcionespdf = RWCONTROL("opcionespdf")
        Dim archivo As String = ""
        ' Only "Guardar" asks for a file name; cancelling the dialog aborts, and in any other mode
        ' archivo stays empty and only ".pdf" is passed as the path.
        If opcionespdf = "Guardar" Then
            With sfdPdf
                .Filter = ""
                .Title = "Listado de partes de trabajo"
                .FileName = Me.Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then archivo = sfdPdf.FileName
            End With
        End If
        modPartesPiezas.listadopartestrabajoPdf(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, archivo & ".pdf", opcionespdf)
    End Sub

    ''' <summary>
    ''' Enter runs the same action as a double click on the list, and Handled stops further
    ''' processing of the key.
    ''' </summary>
    Private Sub txtBuscar_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Is = Keys.Enter
                enviarDatos()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtObreros_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtObreros.SelectedIndexChanged
        If txtObreros.Focused = True Then cargarListado()
    End Sub

    ''' <summary>
    ''' Sets the dd/MM range for the month chosen in txtMes, with an empty choice giving the whole
    ''' year.
    ''' </summary>
    Friend Sub fechasMes()
        Select Case txtMes.Text
            Case ""
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = "31/12"
            Case "Enero"
                txtDesdeFecha.Text = "01/01"
                ' The end date goes back to day 1, adds one month, then subtracts a day; for
                ' "01/02" it goes to 1 March and back to 28 or 29 February, depending on the
                ' exercise year parsed by CDate.
                txtHastaFecha.Text = Format(CDate("01/01" & lbDesdeEjercicio.Text).AddDays((CDate("01/01" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Febrero"
                txtDesdeFecha.Text = "01/02"
                txtHastaFecha.Text = Format(CDate("01/02" & lbDesdeEjercicio.Text).AddDays((CDate("01/02" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Marzo"
                txtDesdeFecha.Text = "01/03"
                txtHastaFecha.Text = Format(CDate("01/03" & lbDesdeEjercicio.Text).AddDays((CDate("01/03" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Abril"
                txtDesdeFecha.Text = "01/04"
                txtHastaFecha.Text = Format(CDate("01/04" & lbDesdeEjercicio.Text).AddDays((CDate("01/04" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Mayo"
                txtDesdeFecha.Text = "01/05"
                txtHastaFecha.Text = Format(CDate("01/05" & lbDesdeEjercicio.Text).AddDays((CDate("01/05" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Junio"
                txtDesdeFecha.Text = "01/06"
                txtHastaFecha.Text = Format(CDate("01/06" & lbDesdeEjercicio.Text).AddDays((CDate("01/06" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Julio"
                txtDesdeFecha.Text = "01/07"
                txtHastaFecha.Text = Format(CDate("01/07" & lbDesdeEjercicio.Text).AddDays((CDate("01/07" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Agosto"
                txtDesdeFecha.Text = "01/08"
                txtHastaFecha.Text = Format(CDate("01/08" & lbDesdeEjercicio.Text).AddDays((CDate("01/08" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Septiembre"
                txtDesdeFecha.Text = "01/09"
                txtHastaFecha.Text = Format(CDate("01/09" & lbDesdeEjercicio.Text).AddDays((CDate("01/09" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Octubre"
                txtDesdeFecha.Text = "01/10"
                txtHastaFecha.Text = Format(CDate("01/10" & lbDesdeEjercicio.Text).AddDays((CDate("01/10" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Noviembre"
                txtDesdeFecha.Text = "01/11"
                txtHastaFecha.Text = Format(CDate("01/11" & lbDesdeEjercicio.Text).AddDays((CDate("01/11" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Diciembre"
                txtDesdeFecha.Text = "01/12"
                txtHastaFecha.Text = Format(CDate("01/12" & lbDesdeEjercicio.Text).AddDays((CDate("01/12" & lbDesdeEjercicio.Text)).Day * (-1) + 1).AddMonths(1).AddDays(-1), "dd/MM")
        End Select
    End Sub

    ''' <summary>
    ''' Binds the activity combo and selects the first row whose principal flag is true, stopping at
    ''' that match; with no such row the combo keeps its default selection.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim campos As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = campos
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For i As Integer = 0 To campos.Rows.Count - 1
            If CBool(campos.Rows(i).Item("principal")) = True Then
                txtActividad.SelectedValue = campos.Rows(i).Item("id")
                Exit Sub
            End If
        Next
    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        ' Month changes made from code do not recompute dates or reload, only user selections do.
        If txtMes.Focused = True Then
            fechasMes()
            cargarListado()
        End If
    End Sub

    Private Sub txtActividad_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Same focus guard as the other filters, so setting the activity from code does not reload
        ' the list.
        If txtActividad.Focused = True Then cargarListado()
    End Sub
End Class
