' Lists rows of ing_albaranesPiezas joined to their client for a date range inside the year chosen
' in udEjercicio, narrowed by activity, free text and state, and fills lvListado from the
' DataTable held in filtrado. cargarListado is the one reload path: filter changes, the search
' timer, the add and edit dialogs, deletion and the Excel import all end by calling it, which
' keeps filtrado and the list in step. Printing and PDF reuse filtrado as last loaded, and Excel
' export reads lvListado. Excel import opens a workbook on the UI thread, hands its first sheet to
' a BackgroundWorker, and releases the COM objects only when that worker completes.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Public Class frmListadoAlbaranesPiezas
    ''' <summary>
    ''' Result of the last cargarListado query. Row i matches list item i, and this table is what
    ''' the print and PDF handlers receive. It stays Nothing until the first load.
    ''' </summary>
    Private filtrado As DataTable
    ''' <summary>
    ''' Backing field for xlApp. The import completion handler releases it and sets it to Nothing,
    ''' so the next import gets a fresh instance through the property.
    ''' </summary>
    Private _xlApp As Excel.Application
    Private ReadOnly Property xlApp() As Excel.Application
        Get
            ' Lazy creation: Excel starts only when an import first reads xlApp.
            If _xlApp Is Nothing Then
                _xlApp = CrearExcel()
            End If
            Return _xlApp
        End Get
    End Property
    ''' <summary>
    ''' Kept in fields because the click handler opens them, DoWork reads the sheet and
    ''' RunWorkerCompleted closes and releases them.
    ''' </summary>
    Private xlWorkBook As Excel.Workbook
    Private xlWorkSheet As Excel.Worksheet

    ''' <summary>
    ''' The date boxes hold only day and month, and the labels hold "/" plus the year, so joining
    ''' them gives a full day/month/year string for CDate. CDate throws if the joined text is not a
    ''' valid date in the current culture.
    ''' </summary>
    Sub cargarListado()
        Dim fecha1, fecha2 As String
        fecha1 = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        fecha2 = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))
        Dim sqlCliente As String = ""
        Dim filtroTexto As String = ""
        ' A SelectedValue of 0 means no activity filter, matching the check in btnAñadir_Click.
        If txtActividad.SelectedValue <> 0 Then
            sqlCliente = " AND ing_albaranesPiezas.idactividad=" & txtActividad.SelectedValue & ""
        End If

        ' Backslashes and single quotes are doubled so the search text stays inside the LIKE
        ' literal. The match runs against number, series, CIF and trade name joined with spaces,
        ' so a partial value of any of them finds the row.
        If txtBuscar.Text <> "" Then
            filtroTexto = "AND CONCAT(ing_albaranesPiezas.numero,' ',ing_albaranesPiezas.serie,' ',ing_clientes.cif,' ',ing_clientes.nombrecomercial) LIKE '%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%'"
        End If

        Dim estado As String = ""

        If txtEstado.Text <> "Todos" Then
            Select Case txtEstado.Text
                Case "Ptes Confirmación"
                    estado = "AND ing_albaranesPiezas.estado='PTE DE FACTURAR'"
                Case "Preparados"
                    estado = "AND ing_albaranesPiezas.estado='PREPARADO FACTURAR'"
                Case "Facturados"
                    estado = "AND ing_albaranesPiezas.estado='FACTURADO'"
            End Select

        End If
        ' BETWEEN includes both end dates, and papelera=false hides rows soft-deleted by
        ' eliminarAlbaran. Ordering by date and then number puts the latest row last, which
        ' EnsureVisible relies on below.
        filtrado = consultar("SELECT ing_albaranesPiezas.*, CONCAT(ing_clientes.cif,'  ', ing_clientes.nombrecomercial) cliente FROM ing_albaranesPiezas JOIN ing_clientes ON ing_albaranesPiezas.idcliente=ing_clientes.id WHERE ing_albaranesPiezas.fecha BETWEEN '" & fecha1 & "' AND '" & fecha2 & "' " & filtroTexto & " " & estado & " " & sqlCliente & " AND ing_albaranesPiezas.papelera=false ORDER BY ing_albaranesPiezas.fecha, ing_albaranesPiezas.numero", bdEmpresaServer)
        lvListado.Items.Clear()
        ' Cleared first and then set to the first row's id, so lbid holds an id whenever the list
        ' is not empty.
        lbid.Text = ""
        If filtrado.Rows.Count > 0 Then
            lbid.Text = filtrado.Rows(0).Item("id")
            For i = 0 To filtrado.Rows.Count - 1

                ' The list was cleared above, so the new item's index equals i and Items(i) below
                ' refers to it.
                lvListado.Items.Add(filtrado.Rows(i).Item("id"))

                ' New rows take the state of the chTodos box, so reloading keeps the select-all
                ' choice.
                lvListado.Items(i).Checked = chTodos.Checked
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("fecha"))

                Dim numAlbaran As String = filtrado.Rows(i).Item("numero")
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("numero"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("cliente"))

                ' Zero amounts show as blank cells rather than a formatted zero, and the same rule
                ' applies to iva and total.
                If filtrado.Rows(i).Item("base") <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("base"))) Else lvListado.Items(i).SubItems.Add("")
                If filtrado.Rows(i).Item("iva") <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("iva"))) Else lvListado.Items(i).SubItems.Add("")
                If filtrado.Rows(i).Item("total") <> 0 Then lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i).Item("total"))) Else lvListado.Items(i).SubItems.Add("")
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i).Item("numPedido"))
                ' A null state is coloured red, like PTE DE FACTURAR. A state not listed keeps the
                ' default colour.
                If Not IsDBNull(filtrado.Rows(i).Item("estado")) Then
                    Select Case filtrado.Rows(i).Item("estado")
                        Case "FACTURADO"
                            lvListado.Items(i).ForeColor = Color.Green
                        Case "PREPARADO FACTURAR"
                            lvListado.Items(i).ForeColor = Color.Orange
                        Case "PTE DE FACTURAR"
                            lvListado.Items(i).ForeColor = Color.Red
                    End Select

                Else
                    lvListado.Items(i).ForeColor = Color.Red
                End If


            Next
            ' Scrolls to the last row, which is the latest because of the ORDER BY, and returns
            ' focus to the search box.
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
            txtBuscar.Select()
        End If
    End Sub
    ''' <summary>
    ''' Binds the activity combo and selects the first row whose principal flag is true. If no row
    ''' has it, the combo keeps the selection made by the binding.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim dtActividades As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = dtActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For i = 0 To dtActividades.Rows.Count - 1
            If dtActividades.Rows(i).Item("principal") Then
                txtActividad.SelectedValue = dtActividades.Rows(i).Item("id")
                Exit For
            End If
        Next
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificarAlbaran()
    End Sub
    ''' <summary>
    ''' Works on the first selected item, whose text is the row id. It opens the shared
    ''' frmEditarAlbaranPiezas instance modally, with chBloqueo checked before cargarAlbaran runs.
    ''' The list reloads after the dialog closes, whatever its result.
    ''' </summary>
    Sub modificarAlbaran()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim indice As Integer = lvListado.SelectedIndices(0)
        lbid.Text = lvListado.Items(indice).Text


        If lbid.Text <> "" Then

            Dim serieIz As Boolean = serieIquierda(txtActividad.SelectedValue, "seriealbaran")


            With frmEditarAlbaranPiezas
                .Text = "Modificar Albaran"
                .lbidAlbaran.Text = lbid.Text
                .cargarActividades(txtActividad.SelectedValue)
                ' When serieIquierda returns true, the Left positions of the number and series
                ' boxes are swapped so the series shows to the left of the number.
                If serieIz Then
                    Dim Left1 As Integer = .txtNumero.Left
                    Dim Left2 As Integer = .txtSerie.Left
                    .txtNumero.Left = Left2
                    .txtSerie.Left = Left1
                End If

                .chBloqueo.Checked = True
                .cargarAlbaran()
                .ShowDialog()

            End With
            cargarListado()
        Else
            MsgBox("Seleccione el albaran que quiere modificar", vbInformation, "Aviso")
        End If
    End Sub
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminarAlbaran()
    End Sub
    ''' <summary>
    ''' Soft delete: sets papelera and stamps sincronizado with the current time. The row stays in
    ''' the table but cargarListado no longer returns it. The list reloads even when the user
    ''' answers No.
    ''' </summary>
    Sub eliminarAlbaran()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        lbid.Text = lvListado.SelectedItems(0).Text
        If MsgBox("¿Seguro que deseas eliminar el albaran seleccionado?", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
            execSql("UPDATE ing_albaranesPiezas SET papelera=True, sincronizado='" & formatoFechaHoraDb(Now) & "' WHERE id=" & lbid.Text & "", bdEmpresaServer)
            lbid.Text = ""
        End If
        cargarListado()
    End Sub

    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        ' Normalises the entry with the year and then strips "/year", so the box keeps only day
        ' and month while the label shows the year.
        txtDesdeFecha.Text = formatoCortoFecha(txtDesdeFecha.Text, udEjercicio.Value).Replace("/" & udEjercicio.Value, "")
        ' Reloads only when the joined text parses as a date. txtMes is cleared because the range
        ' no longer matches a named month.
        If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
            cargarListado()
            txtMes.Text = ""
        End If
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoCortoFecha(txtHastaFecha.Text, udEjercicio.Value).Replace("/" & udEjercicio.Value, "")
        If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
            cargarListado()
            txtMes.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The labels always follow the year, but the query runs only when the user changed the spinner
    ''' (Focused). A value set from code then does not trigger a reload.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then
            cargarListado()
        End If

    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        If lvListado.Items.Count = 0 Then Exit Sub
        ' Passes filtrado rather than the list items. The empty check above skips printing when
        ' nothing is loaded.
        listadoAlbaranesPiezas(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarAlbaran()
        End Select
    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        If lvListado.Items.Count = 0 Then Exit Sub
        Dim opcPdf As String = "Guardar"
        Dim nomArchivo As String = ""
        ' opcionespdf comes from RWCONTROL and falls back to "Guardar" when null. Only that mode
        ' asks for a file name, and cancelling the dialog aborts. Any other mode passes an empty
        ' nomArchivo.
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then
            opcPdf = RWCONTROL("opcionespdf")
        End If
        If opcPdf = "Guardar" Then
            With Me.sfdPdf
                .Filter = "Archivos pdf (*.pdf)|*.pdf"
                .Title = "Seleccionar una archivo"
                .FileName = Me.Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    nomArchivo = Me.sfdPdf.FileName
                End If
            End With
        End If


        listadoAlbaranesPdfPiezas(filtrado, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, nomArchivo, opcPdf)

    End Sub

    ''' <summary>
    ''' Needs an activity, because both the default series and serieIquierda depend on it.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        If txtActividad.SelectedValue = 0 Then
            MsgBox("Situese en una actividad", vbInformation, "Aviso")
            Exit Sub
        End If
        Dim serieIz As Boolean = serieIquierda(txtActividad.SelectedValue, "seriealbaran")
        Dim seriePredeterminada As String = ""
        Dim dtActividad As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer)
        If dtActividad.Rows.Count > 0 Then
            ' The default series comes from empresa_actividades.seriealbaran. Underscores are
            ' removed before it goes into the form.
            If Not IsDBNull(dtActividad.Rows(0).Item("seriealbaran")) Then seriePredeterminada = dtActividad.Rows(0).Item("seriealbaran")
        End If
        With frmEditarAlbaranPiezas
            .Text = "Nuevo Albaran"
            .txtFecha.Enabled = True
            .lbejercicio.Text = "/" & udEjercicio.Value
            ' Format(Now, "yyyy") is a string compared with the spinner value. A past year starts
            ' the new record on 31/12, the current year on today's day/month, and a future year on
            ' 01/01.
            If udEjercicio.Value < Format(Now, "yyyy") Then
                .txtFecha.Text = "31/12"
            End If
            If udEjercicio.Value = Format(Now, "yyyy") Then
                .txtFecha.Text = Format(Now, "dd/MM")
            End If
            If udEjercicio.Value > Format(Now, "yyyy") Then


                .txtFecha.Text = "01/01"
            End If


            .cargarActividades(txtActividad.SelectedValue)

            If serieIz Then
                Dim Left1 As Integer = .txtNumero.Left
                Dim Left2 As Integer = .txtSerie.Left
                .txtNumero.Left = Left2
                .txtSerie.Left = Left1
            End If
            .txtSerie.Text = seriePredeterminada.Replace("_", "")
            .numeroAlbaran()

            .ShowDialog()
        End With
        cargarListado()
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        enviarDatos()
    End Sub
    ''' <summary>
    ''' Routes a double click by lbDestino. An empty value opens the editor, and "editarTpv" opens
    ''' frmVentaTpvVista for the current id. Any other value does nothing.
    ''' </summary>
    Private Sub enviarDatos()
        Select Case lbDestino.Text
            Case ""
                modificarAlbaran()
            Case "editarTpv"
                ' The id is read into a local before Dispose, because the form's controls are gone
                ' afterwards.
                Dim idTicket As Integer = lbid.Text
                Me.Dispose()
                With frmVentaTpvVista

                    .lbId.Text = idTicket
                    .cargarDatos()
                    .ShowDialog()

                End With
        End Select


    End Sub

    ''' <summary>
    ''' SelectedItems(0) throws when the click leaves nothing selected. The exception is swallowed,
    ''' so lbid keeps its previous value.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        Try
            lbid.Text = lvListado.SelectedItems(0).Text

        Catch ex As Exception

        End Try
     
    End Sub

    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged

        ' Restarting the timer on every keystroke defers the reload until typing pauses for one
        ' timer interval.
        tmBusqueda.Stop()
        tmBusqueda.Start()
        
    End Sub

    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        If txtMes.Focused Then
            fechasMes()
            cargarListado()
        End If

    End Sub
    ''' <summary>
    ''' An empty month means the whole year. For each month the start is day 01 and the end is the
    ''' first of the month plus one month minus one day, using the year in lbDesdeEjercicio.
    ''' AddDays(-Day + 1) leaves the first of the month unchanged. For Febrero this gives "29/02" in
    ''' a leap year and "28/02" otherwise.
    ''' </summary>
    Friend Sub fechasMes()
        Select Case txtMes.Text
            Case ""
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = "31/12"
            Case "Enero"
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = CDate("01/01" & lbDesdeEjercicio.Text).AddDays(-CDate("01/01" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Febrero"
                txtDesdeFecha.Text = "01/02"
                txtHastaFecha.Text = CDate("01/02" & lbDesdeEjercicio.Text).AddDays(-CDate("01/02" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Marzo"
                txtDesdeFecha.Text = "01/03"
                txtHastaFecha.Text = CDate("01/03" & lbDesdeEjercicio.Text).AddDays(-CDate("01/03" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Abril"
                txtDesdeFecha.Text = "01/04"
                txtHastaFecha.Text = CDate("01/04" & lbDesdeEjercicio.Text).AddDays(-CDate("01/04" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Mayo"
                txtDesdeFecha.Text = "01/05"
                txtHastaFecha.Text = CDate("01/05" & lbDesdeEjercicio.Text).AddDays(-CDate("01/05" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Junio"
                txtDesdeFecha.Text = "01/06"
                txtHastaFecha.Text = CDate("01/06" & lbDesdeEjercicio.Text).AddDays(-CDate("01/06" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Julio"
                txtDesdeFecha.Text = "01/07"
                txtHastaFecha.Text = CDate("01/07" & lbDesdeEjercicio.Text).AddDays(-CDate("01/07" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Agosto"
                txtDesdeFecha.Text = "01/08"
                txtHastaFecha.Text = CDate("01/08" & lbDesdeEjercicio.Text).AddDays(-CDate("01/08" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Septiembre"
                txtDesdeFecha.Text = "01/09"
                txtHastaFecha.Text = CDate("01/09" & lbDesdeEjercicio.Text).AddDays(-CDate("01/09" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Octubre"
                txtDesdeFecha.Text = "01/10"
                txtHastaFecha.Text = CDate("01/10" & lbDesdeEjercicio.Text).AddDays(-CDate("01/10" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Noviembre"
                txtDesdeFecha.Text = "01/11"
                txtHastaFecha.Text = CDate("01/11" & lbDesdeEjercicio.Text).AddDays(-CDate("01/11" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
            Case "Diciembre"
                txtDesdeFecha.Text = "01/12"
                txtHastaFecha.Text = CDate("01/12" & lbDesdeEjercicio.Text).AddDays(-CDate("01/12" & lbDesdeEjercicio.Text).Day + 1).AddMonths(+1).AddDays(-1).ToString("dd/MM")
        End Select
       
    End Sub

    Private Sub frmListadoAlbaranes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close makes the next use of the default instance build a new form with
        ' fresh controls.
        Me.Dispose()
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Reloads only on user interaction, not when the data binding in cargarActividades changes
        ' the selection.
        If txtActividad.Focused Then
            cargarListado()
        End If

    End Sub

    Private Sub btnFacturacionAlbaranes_Click(sender As Object, e As EventArgs)

        With frmFacturarAlbaranes
            .txtFecha.Text = Format(Now, "dd/MM/yyyy")
            .idActividad = txtActividad.SelectedValue
            .txtDocumento.Text = "Factura"
            ' Hands over the list control itself, so the other form reads the current items and
            ' check marks directly.
            .lvAlbaranes = Me.lvListado
            .ShowDialog()
            cargarListado()
        End With
    End Sub

    Friend Sub comboEstado()
        txtEstado.DrawMode = DrawMode.OwnerDrawFixed
        AddHandler txtEstado.DrawItem, AddressOf txtEstado_DrawItem
        txtEstado.Items.Add("Ptes Confirmación")
        txtEstado.Items.Add("Preparados")
        txtEstado.Items.Add("Facturados")
        txtEstado.Items.Add("Todos")

        txtEstado.DropDownStyle = ComboBoxStyle.DropDownList
        txtEstado.Text = "Todos"
    End Sub


    Private Sub txtEstado_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles txtEstado.DrawItem
        e.DrawBackground()
        ' Index is -1 when there is no item to draw. The background and focus rectangle are still
        ' painted, but no text is.
        If e.Index >= 0 Then
            Dim itemText As String = txtEstado.Items(e.Index).ToString()
            Dim textBrush As Brush = Nothing

            Select Case e.Index
                Case 0
                    textBrush = Brushes.Red
                Case 1
                    textBrush = Brushes.Orange
                Case 2
                    textBrush = Brushes.Green
                Case Else
                    textBrush = Brushes.Black
            End Select

            e.Graphics.DrawString(itemText, e.Font, textBrush, e.Bounds)
        End If
        e.DrawFocusRectangle()
    End Sub

    Private Sub txtEstado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtEstado.SelectedIndexChanged
        ' Reloads and returns focus to the search box only when the user changed the state.
        If txtEstado.Focused Then
            cargarListado()
            txtBuscar.Select()
        End If
    End Sub

    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        frmProgreso.Show()
        ' The progress maximum is the number of loaded rows. The empty string passed below reaches
        ' DoWork as the options argument.
        frmProgreso.pbProceso.Maximum = filtrado.Rows.Count
        bgwExportarExcel.RunWorkerAsync("")

    End Sub

    Private Sub bgwExportarExcel_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwExportarExcel.DoWork
        Dim opciones As String = e.Argument
        Dim fecha1 As String = txtDesdeFecha.Text & lbDesdeEjercicio.Text
        Dim fecha2 As String = txtHastaFecha.Text & lbHastaEjercicio.Text
        ' Reads the dates and list from this form's controls and reports progress through the
        ' worker passed in.
        exportarAlbaranesExcel(Me.bgwExportarExcel, opciones, lvListado, fecha1, fecha2)


    End Sub

    Private Sub bgwExportarExcel_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwExportarExcel.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwExportarExcel_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwExportarExcel.RunWorkerCompleted
        ' Closes the progress form whether the export ended normally or with an error.
        frmProgreso.Close()

    End Sub

    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        ' Stops the timer first so one pause in typing causes exactly one reload.
        tmBusqueda.Stop()
        cargarListado()

    End Sub

    Private Sub btnImportarExcel_Click(sender As Object, e As EventArgs) Handles btnImportarExcel.Click
        Dim archivo As String = ""
        With Me.ofdImportarExcel
            .Filter = "Archivo de excel (*.xlsx)|*.xlsx"
            .Title = "Selecionar el archivo de excel para extraer datos"
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                archivo = Me.ofdImportarExcel.FileName
                frmProgreso.Show()
                ' Reading xlApp here creates Excel on first use. The workbook and its first sheet
                ' are opened on the UI thread before the worker starts.
                xlWorkBook = xlApp.Workbooks.Open(archivo) 'Abrir Libro de Trabajo
                xlWorkSheet = xlWorkBook.Worksheets.Item(1)

                ' The maximum is the sheet's used row count plus one.
                frmProgreso.pbProceso.Maximum = xlWorkSheet.UsedRange.Rows.Count + 1
                bgwImportarExcel.RunWorkerAsync()
            End If

        End With
    End Sub

    Private Sub bgwImportarExcel_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwImportarExcel.DoWork
        importarExcelAlbaranes(xlWorkSheet, Me.bgwImportarExcel)
    End Sub

    Private Sub bgwImportarExcel_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwImportarExcel.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    Private Sub bgwImportarExcel_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwImportarExcel.RunWorkerCompleted
        ' Cleanup runs before the error check, so Excel is closed even when the import failed. The
        ' workbook closes without saving, then Excel quits. The sheet, workbook and application
        ' are released in that order and the fields set to Nothing. The two GC calls flush any
        ' remaining runtime references to the COM objects.
        xlWorkBook.Close(False) 'Cerrar libro
        xlApp.Quit() 'Cerrar Documento
        Marshal.ReleaseComObject(xlWorkSheet) 'Eliminar objeto
        xlWorkSheet = Nothing
        Marshal.ReleaseComObject(xlWorkBook)
        xlWorkBook = Nothing
        Marshal.ReleaseComObject(_xlApp)
        _xlApp = Nothing
        GC.Collect() 'Recolectar basura
        GC.WaitForPendingFinalizers() 'Liberar todos los objetos marcados
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, vbExclamation, "Aviso")
        End If
        ' The list reloads after any import, so rows written before an error also appear.
        cargarListado()
        frmProgreso.Close()
    End Sub

    Private Sub frmListadoAlbaranesPiezas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
