' Builds a twelve-month by thirty-one-day grid for one worker and year, colouring each day cell
' from three query results: the worker's scheduled weekdays with contract dates, the year's clock
' records summed per date, and the worker's days off. cargarDatos must run first: it binds the
' worker list, builds the day columns and month rows, then paints, because painting finds cells by
' the column name "dia" & n and the row index mes - 1. Left-clicking a day stores
' fechaSeleccionada and lists that date's clock records. Right-clicking opens a menu whose actions
' insert or delete rows and recolour cells, choosing what to delete from each cell's current
' background colour. Printing and PDF export cover the whole year, or the month row held in
' filaSeleccionada.
Imports System.Globalization
Public Class frmCuadranteJornadas
    ''' <summary>
    ''' Date of the last valid left-clicked day cell, read by cargarJornadasSeleccion and
    ''' btnAñadir_Click; it keeps the Date default until a day is clicked.
    ''' </summary>
    Private fechaSeleccionada As Date
    ''' <summary>
    ''' Filled on Load by splitting the translated permission text on commas; element 1 decides
    ''' whether a double-click opens the record editor.
    ''' </summary>
    Private permisoEscritura() As String
    ''' <summary>
    ''' Row index of the last right-click, -1 until then; the month print and PDF actions use it
    ''' plus one as the month number.
    ''' </summary>
    Private filaSeleccionada As Integer = -1

    ''' <summary>
    ''' The order matters: the grid needs its columns and rows before cargarJornadasTrabajador can
    ''' address cells, and that method reads the worker from the combo bound first.
    ''' </summary>
    Friend Sub cargarDatos()
        cargarTrabajadores()
        cargarCuadrante()
        cargarJornadasTrabajador()
    End Sub

    Private Sub cargarJornadasTrabajador()
        Dim lid As Integer = txtTrabajador.SelectedValue
        Dim ejercicio As Integer = udEjercicio.Value

        ' One row per scheduled weekday with at least one non-empty jornada field; "dia" is
        ' compared with the weekday name built below, and the contract dates come from the joined
        ' worker row.
        Dim dtDias As DataTable = consultar("SELECT j.dia, j.horas, o.fechaContrato fechaInicioContrato, o.fechaFinContrato 
FROM rrhh_obreros_jornadas j
LEFT JOIN rrhh_obreros o ON j.idobrero=o.id
WHERE j.idobrero=" & lid & " AND (j.jornada1<>'' OR j.jornada2<>''  OR j.jornada3<>'') 
ORDER BY j.id", bdEmpresaServer)

        ' Hours are rounded per record, then summed per date; for example, records 08:00–13:30 and
        ' 15:00–18:00 give 5.5 + 3 = 8.5 for that date.
        Dim dtJornadas As DataTable = consultar("SELECT j.fecha, CONCAT(o.nombre,' ',o.apellido1,' ',o.apellido2) AS trabajador, j.horaInicio, j.horaFin, SUM(ROUND(TIME_TO_SEC(TIMEDIFF(j.horaFin, j.horaInicio)) / 3600, 2)) AS horas_trabajadas
FROM rrhh_jornadas j JOIN rrhh_obreros o ON j.idobrero=o.id
WHERE j.fecha BETWEEN '" & ejercicio & "-01-01' AND '" & ejercicio & "-12-31' AND o.id=" & lid & " 
GROUP BY j.fecha ORDER BY j.fecha", bdEmpresaServer)

        ' Days off are loaded for all years, not only the chosen one; lookups below match on the
        ' exact date.
        Dim dtVacaciones As DataTable = consultar("SELECT * FROM rrhh_diasLibres WHERE idobrero=" & lid & " ORDER BY fecha", bdEmpresaServer)

        ' The contract dates are read from the first schedule row. With no schedule rows,
        ' fechaEntrada keeps the Date default, so the before-contract case never matches, and
        ' fechaSalida stays Nothing, meaning no end date.
        Dim fechaEntrada As Date = Nothing
        Dim fechaSalida As Nullable(Of Date) = Nothing
        If dtDias.Rows.Count > 0 Then
            fechaEntrada = If(Not IsDBNull(dtDias.Rows(0)("fechaInicioContrato")), CDate(dtDias.Rows(0)("fechaInicioContrato")), Nothing)
            fechaSalida = Nothing
            fechaSalida = If(Not IsDBNull(dtDias.Rows(0)("fechaFinContrato")), CType(dtDias.Rows(0)("fechaFinContrato"), Date?), Nothing)
        End If

        For mes As Integer = 1 To 12
            ' days decides which of the 31 columns are real dates for this month; the rest are
            ' greyed in the Else branch.
            Dim days = System.DateTime.DaysInMonth(ejercicio, mes)
            For i = 1 To dgwJornadas.Columns.Count - 1
                Dim dia As DataGridViewCell = dgwJornadas.Rows(mes - 1).Cells("dia" & i)
                Dim nombreDia As String
                If i <= days Then
                    Dim dia1 = New Date(ejercicio, mes, i)
                    ' The Spanish weekday name is passed through quitarAcentos and set in proper
                    ' case so it can be matched against dtDias.dia, e.g. "lunes" becomes "Lunes".
                    nombreDia = StrConv(quitarAcentos(dia1.ToString("dddd", New CultureInfo("es-ES"))), VbStrConv.ProperCase)
                    ' The first true case wins, so recorded work overrides everything else. A date
                    ' with clock records is painted present even if it is also a day off or falls
                    ' outside the contract.
                    Select Case True
                        Case dtJornadas.Select("fecha='" & formatoFechaDb(dia1) & "'").Length > 0
                            dia.Style.BackColor = lbDiaPresente.BackColor
                            Dim jornadasDia() As DataRow = dtDias.Select("dia='" & nombreDia & "'")
                            Dim tiempoJornadas As Decimal = 0D
                            ' The expected hours come from the weekday's schedule row, or 0 if
                            ' that weekday is not scheduled, so any work on an unscheduled day is
                            ' all difference.
                            If jornadasDia.Length > 0 Then tiempoJornadas = jornadasDia(0)("horas")
                            Dim jornada() As DataRow = dtJornadas.Select("fecha='" & formatoFechaDb(dia1) & "'")
                            Dim tiempoTrabajados As Decimal = 0D
                            If Not IsDBNull(jornada(0)("horas_trabajadas")) Then tiempoTrabajados = Convert.ToDecimal(jornada(0)("horas_trabajadas"))
                            Dim diferenciaTiempo As Decimal = tiempoTrabajados - tiempoJornadas
                            ' The tolerance is 0.15 hours either way: scheduled 8 and worked 7.80
                            ' gives -0.20 and shows a red bold "!", while 7.90 gives -0.10 and
                            ' leaves the cell blank.
                            If diferenciaTiempo > 0.15 OrElse diferenciaTiempo < -0.15 Then
                                dia.Value = "!"
                                dia.Style.ForeColor = Color.Red
                                dia.Style.Font = New Font(dia.InheritedStyle.Font, FontStyle.Bold)
                            Else
                                dia.Value = ""
                            End If

                        Case dia1 < fechaEntrada
                            dia.Style.BackColor = lbDiaLibre.BackColor
                            dia.Value = ""
                        ' Weekdays with no schedule row are painted free whatever their date, so
                        ' every later case only sees scheduled weekdays.
                        Case dtDias.Select("dia='" & nombreDia & "'").Length = 0
                            dia.Style.BackColor = lbDiaLibre.BackColor
                            dia.Value = ""
                        Case dtVacaciones.Select("fecha='" & formatoFechaDb(dia1) & "'").Length > 0
                            ' Only concepto "vacaciones" gets the vacation colour; any other
                            ' concepto, such as the "libre" rows written by
                            ' FestivoToolStripMenuItem_Click, is painted free.
                            If dtVacaciones.Select("fecha='" & formatoFechaDb(dia1) & "'")(0)("concepto") = "vacaciones" Then
                                dia.Style.BackColor = lbDiaVacaciones.BackColor
                                dia.Value = ""
                            Else
                                dia.Style.BackColor = lbDiaLibre.BackColor
                                dia.Value = ""
                            End If
                        ' A scheduled past day with no record and no day off counts as absent. Now
                        ' includes the time of day, so today's date (midnight) already counts as
                        ' absent until a record exists.
                        Case dia1 < System.DateTime.Now
                            If fechaSalida IsNot Nothing AndAlso dia1 > fechaSalida Then
                                dia.Style.BackColor = lbDiaLibre.BackColor
                                dia.Value = ""
                            Else
                                dia.Style.BackColor = lbDiaAusente.BackColor
                                dia.Value = ""
                            End If
                        Case fechaSalida IsNot Nothing AndAlso dia1 > fechaSalida
                            dia.Style.BackColor = lbDiaLibre.BackColor
                            dia.Value = ""
                        ' By this point the weekday is known to be scheduled, so this case catches
                        ' every remaining future day and no in-month cell is left unpainted.
                        Case (dtDias.Select("dia='" & nombreDia & "'").Length > 0)
                            dia.Style.BackColor = lbDiaLaborable.BackColor
                            dia.Value = ""
                    End Select
                Else

                    dia.Style.BackColor = SystemColors.Control
                    dia.Value = ""
                End If

            Next
        Next


    End Sub

    ''' <summary>
    ''' Column index equals the day number, because the first column holds the month name; this is
    ''' what lets click and menu handlers turn ColumnIndex straight into a day.
    ''' </summary>
    Private Sub cargarCuadrante()
        For i = 1 To 31
            Dim columna As New DataGridViewTextBoxColumn()
            columna.Name = "dia" & i
            columna.HeaderText = i.ToString()
            columna.Width = 20
            columna.Frozen = True
            columna.ReadOnly = True
            columna.Resizable = DataGridViewTriState.False
            columna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgwJornadas.Columns.Add(columna)
        Next
        ' Crear nuevas filas con los nombres de los meses
        Dim meses As String() = {
        "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio",
        "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"
    }

        ' Añadir las filas al DataGridView
        For Each mes As String In meses
            ' The month name fills the first cell, so the row index is the month number minus one.
            dgwJornadas.Rows.Add(mes)
        Next

    End Sub
    Private Sub cargarTrabajadores()
        Dim dtaTrabajadores As DataTable = consultar("SELECT id, CONCAT(nombre,' ',apellido1,' ',apellido2) obrero FROM rrhh_obreros ORDER BY nombre", bdEmpresaServer)
        ' SelectedValue becomes the id column, which every query and insert in this form reads as
        ' the worker key.
        txtTrabajador.DataSource = dtaTrabajadores
        txtTrabajador.ValueMember = "id"
        txtTrabajador.DisplayMember = "obrero"
    End Sub

    Private Sub frmCuadranteJornadas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtTrabajador_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTrabajador.SelectedIndexChanged
        ' Repaints only on a user change while the combo has focus; changes raised when
        ' cargarTrabajadores sets DataSource do not trigger painting before the grid exists.
        If txtTrabajador.Focused Then
            cargarJornadasTrabajador()
        End If
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Same guard as the worker combo: only a focused, user-driven year change repaints the
        ' grid.
        If udEjercicio.Focused Then
            cargarJornadasTrabajador()
        End If
    End Sub

    Private Sub dgwJornadas_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgwJornadas.CellMouseClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    Dim columna As Integer = e.ColumnIndex
                    ' The month-name column and columns past the month's length are ignored; for
                    ' example, row 1 (February) of 2023 with column 30 exceeds 28 days.
                    If columna = 0 Then Exit Select
                    Dim mes As Integer = e.RowIndex + 1
                    Dim ejercicio As Integer = udEjercicio.Value
                    If columna > Date.DaysInMonth(ejercicio, mes) Then Exit Select
                    ' The date goes through its short string form and back to Date, so it carries
                    ' no time part.
                    fechaSeleccionada = New Date(ejercicio, mes, columna).ToShortDateString
                    cargarJornadasSeleccion()

                Case Windows.Forms.MouseButtons.Right
                    ' Cambiar selección a la celda clickeada
                    filaSeleccionada = e.RowIndex

                    ' The selection is cleared and only the clicked cell is selected, so the menu
                    ' actions that loop over SelectedCells act on that one cell.
                    dgwJornadas.ClearSelection()
                    dgwJornadas.CurrentCell = dgwJornadas.Rows(e.RowIndex).Cells(e.ColumnIndex)
                    dgwJornadas.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = True

                    ' Configurar el menú según la columna
                    ConfigurarMenuContextual(e.ColumnIndex)

                    ' Mostrar menú
                    cmsJornada.Show(dgwJornadas, dgwJornadas.PointToClient(Cursor.Position))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The month-name column offers month printing and PDF export; day columns offer the status
    ''' actions. Everything is hidden first so no item stays visible from a previous click.
    ''' </summary>
    Private Sub ConfigurarMenuContextual(columna As Integer)
        LaborableToolStripMenuItem.Visible = False
        InsertarVacacionesToolStripMenuItem.Visible = False
        FestivoToolStripMenuItem.Visible = False
        DiaPresenteToolStripMenuItem.Visible = False
        AusenteToolStripMenuItem.Visible = False
        ImprimirToolStripMenuItem.Visible = False
        GuardarPdfToolStripMenuItem.Visible = False

        If columna = 0 Then
            ImprimirToolStripMenuItem.Visible = True
            GuardarPdfToolStripMenuItem.Visible = True
        Else
            LaborableToolStripMenuItem.Visible = True
            InsertarVacacionesToolStripMenuItem.Visible = True
            FestivoToolStripMenuItem.Visible = True
            DiaPresenteToolStripMenuItem.Visible = True
            AusenteToolStripMenuItem.Visible = True
        End If
    End Sub


    Private Sub cargarJornadasSeleccion()
        Dim lid As Integer = txtTrabajador.SelectedValue
        gbJornadas.Text = fechaSeleccionada.ToLongDateString
        Dim dtJornadas As DataTable = consultar("SELECT * FROM rrhh_jornadas WHERE idobrero=" & lid & " AND fecha='" & formatoFechaDb(fechaSeleccionada) & "' ORDER BY horaInicio", bdEmpresaServer)
        ' Clearing first keeps Items(i) aligned with row i of dtJornadas. The item text is the
        ' record id, which the edit and delete actions read back.
        lvListado.Items.Clear()
        For i As Integer = 0 To dtJornadas.Rows.Count - 1

            Dim horaEntrada As String = dtJornadas.Rows(i)("horaInicio")
            Dim horaSalida As String = dtJornadas.Rows(i)("horaFin")
            Dim tiempo As String = calcularHoras(horaEntrada, horaSalida)
            lvListado.Items.Add(dtJornadas.Rows(i)("id"))
            lvListado.Items(i).SubItems.Add(horaEntrada)
            lvListado.Items(i).SubItems.Add(horaSalida)
            lvListado.Items(i).SubItems.Add(tiempo)
            AñadirUbicaciones(lvListado.Items(i), dtJornadas.Rows(i)("coordenadasInicio"), dtJornadas.Rows(i)("coordenadasFin"))
        Next
    End Sub
    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick

        ' Or does not short-circuit, so both conditions are evaluated; the permission string
        ' element is converted to Boolean.
        If permisoEscritura(1) Or IDLICENCIA = 18 Then
            modificarJornada()
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected record is edited. After the modal dialog closes, the list is
    ''' reloaded, but the grid colours are not repainted.
    ''' </summary>
    Private Sub modificarJornada()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        With frmEditarJornadaTrabajadores
            .lbId.Text = lvListado.SelectedItems(0).Text
            .cargarDatos()
            .ShowDialog()
            cargarJornadasSeleccion()
        End With

    End Sub

    Private Sub frmCuadranteJornadas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PrepararListado(lvListado, 90)
        ' traducirPermiso's result is split on commas into the array whose element 1 gates
        ' editing.
        permisoEscritura = traducirPermiso(RWUSUARIOACTIVO.Item("permisoRrhh"), 3).Split(",")
    End Sub

    ''' <summary>
    ''' Skips the month column, free-coloured cells and days past the month's end. A cell already
    ''' painted as vacation is not skipped and gets another row.
    ''' </summary>
    Private Sub InsertarVacacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertarVacacionesToolStripMenuItem.Click
        Dim ejercicio As Integer = udEjercicio.Value
        Dim lid As Integer = txtTrabajador.SelectedValue
        For Each celda As DataGridViewCell In dgwJornadas.SelectedCells
            If celda.ColumnIndex = 0 Then Continue For
            If celda.Style.BackColor = lbDiaLibre.BackColor Then Continue For
            Dim dia As Integer = celda.ColumnIndex
            Dim mes As Integer = celda.RowIndex + 1
            If dia > Date.DaysInMonth(ejercicio, mes) Then Continue For
            celda.Style.BackColor = lbDiaVacaciones.BackColor
            Dim fecha As Date = New Date(ejercicio, mes, dia).ToShortDateString
            ' One rrhh_diasLibres row is written per cell with concepto 'vacaciones', which
            ' cargarJornadasTrabajador maps back to the vacation colour.
            execSql("INSERT INTO rrhh_diasLibres (idobrero, fecha, concepto, observaciones)
            VALUES (" & lid & ", '" & formatoFechaDb(fecha) & "', 'vacaciones', '')", bdEmpresaServer)
        Next
        dgwJornadas.ClearSelection()
    End Sub

    Private Sub LaborableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaborableToolStripMenuItem.Click
        Dim ejercicio As Integer = udEjercicio.Value
        Dim lid As Integer = txtTrabajador.SelectedValue
        For Each celda As DataGridViewCell In dgwJornadas.SelectedCells
            Dim dia As Integer = celda.ColumnIndex
            If dia = 0 Then Continue For
            Dim mes As Integer = celda.RowIndex + 1
            If dia > Date.DaysInMonth(ejercicio, mes) Then Continue For
            Dim fecha As Date = New Date(ejercicio, mes, dia).ToShortDateString
            If celda.ColumnIndex = 0 Then Continue For
            ' Only the holiday, day-off and absent colours trigger a delete, each from its table. Any
            ' other colour is simply repainted as a working day.
            If celda.Style.BackColor = lbDiaLaborable.BackColor Then Continue For
            ' Free and vacation colours both delete every rrhh_diasLibres row for that worker and
            ' date, whatever its concepto.
            Select Case True
                Case celda.Style.BackColor = lbDiaLibre.BackColor
                    execSql("DELETE FROM rrhh_diasLibres WHERE idobrero=" & lid & " AND fecha='" & formatoFechaDb(fecha) & "'", bdEmpresaServer)
                Case celda.Style.BackColor = lbDiaVacaciones.BackColor
                    execSql("DELETE FROM rrhh_diasLibres WHERE idobrero=" & lid & " AND fecha='" & formatoFechaDb(fecha) & "'", bdEmpresaServer)
                Case celda.Style.BackColor = lbDiaAusente.BackColor
                    execSql("DELETE FROM rrhh_jornadas WHERE idobrero=" & lid & " AND fecha='" & formatoFechaDb(fecha) & "'", bdEmpresaServer)
            End Select
            ' Only the cell colour changes here; the grid is not re-queried, so the real state
            ' shows after the next cargarJornadasTrabajador.
            celda.Style.BackColor = lbDiaLaborable.BackColor
        Next
        dgwJornadas.ClearSelection()
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        ' The editor is pre-filled with the clicked date and worker; if no day was clicked, the
        ' date is the Date default. The list is reloaded after the dialog closes.
        With frmEditarJornadaTrabajadores
            .txtfecha.Text = fechaSeleccionada.ToShortDateString
            .lbidTrabajdor.Text = txtTrabajador.SelectedValue

            .txtNombreTrabajador.Text = txtTrabajador.Text
            .ShowDialog()

            cargarJornadasSeleccion()

        End With
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        If e.KeyCode = Keys.Delete Then
            eliminar()
        End If
    End Sub

    Private Sub eliminar()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        ' Needs a selected record and a Yes answer; then it deletes that record by id and
        ' refreshes the day's list, leaving the grid colours unchanged.
        Dim opcion As MsgBoxResult = MsgBox("¿Estas seguro de eliminar esta jornada?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Aviso")
        If opcion = MsgBoxResult.Yes Then
            Dim idJornada As Integer = lvListado.SelectedItems(0).Text
            execSql("DELETE FROM rrhh_jornadas WHERE id=" & idJornada & "", bdEmpresaServer)
            cargarJornadasSeleccion()
        End If
    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        Dim IDTRABAJADOR As Integer = txtTrabajador.SelectedValue
        Dim NUSUARIO = txtTrabajador.Text
        ' The year bounds are built as day/month/year strings for formatoFechaDb and cover the
        ' whole chosen year.
        Dim FECHAINICIO As String = formatoFechaDb("01/01/" & udEjercicio.Value)
        Dim FECHAFIN As String = formatoFechaDb("31/12/" & udEjercicio.Value)
        imprimirJornadasTrabajador(IDTRABAJADOR, NUSUARIO, FECHAINICIO, FECHAFIN)

    End Sub
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim idTrabajador As Integer = txtTrabajador.SelectedValue
        Dim nTrabajador = txtTrabajador.Text
        Dim fechaInicio As String = formatoFechaDb("01/01/" & udEjercicio.Value)
        Dim fechaFin As String = formatoFechaDb("31/12/" & udEjercicio.Value)
        Dim ruta As String = ""
        With sfdPdf
            .Filter = "Archivo PDF (*.pdf)|*.pdf"
            .DefaultExt = "pdf"
            .AddExtension = True
            .Title = "Impresión de jornadas en PDF"
            .FileName = "Jornadas trabajador " & nTrabajador & ".pdf"
            ' The PDF is written only when the dialog returns OK with a non-empty name; the
            ' default file name includes the worker's name.
            If .ShowDialog() = Windows.Forms.DialogResult.OK AndAlso .FileName <> "" Then
                ruta = sfdPdf.FileName
                pdfJornadasTrabajador(idTrabajador, nTrabajador, fechaInicio, fechaFin, ruta)
            End If
        End With

    End Sub

    Private Sub ImprimirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirToolStripMenuItem.Click
        Dim idTrabajador As Integer = txtTrabajador.SelectedValue
        Dim nTrabajador = txtTrabajador.Text
        ' The month comes from the right-clicked row, and the last day is the first of the next
        ' month minus one; for row 1 in 2024 that gives 1 February to 29 February.
        Dim fechaInicio As String = formatoFechaDb(New Date(udEjercicio.Value, filaSeleccionada + 1, 1))
        Dim fechaFin As String = formatoFechaDb(New Date(udEjercicio.Value, filaSeleccionada + 1, 1).AddMonths(1).AddDays(-1))
        imprimirJornadasTrabajador(idTrabajador, nTrabajador, fechaInicio, fechaFin)

    End Sub

    Private Sub GuardarPdfToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuardarPdfToolStripMenuItem.Click
        Dim idTrabajador As Integer = txtTrabajador.SelectedValue
        Dim nTrabajador = txtTrabajador.Text
        ' Same month bounds as the print action, sent to the PDF writer after the save dialog.
        Dim fechaInicio As String = formatoFechaDb(New Date(udEjercicio.Value, filaSeleccionada + 1, 1))
        Dim fechaFin As String = formatoFechaDb(New Date(udEjercicio.Value, filaSeleccionada + 1, 1).AddMonths(1).AddDays(-1))
        Dim ruta As String = ""
        With sfdPdf
            .Filter = "Archivo PDF (*.pdf)|*.pdf"
            .DefaultExt = "pdf"
            .AddExtension = True
            .Title = "Impresión de jornadas en PDF"
            .FileName = "Jornadas trabajador " & nTrabajador & ".pdf"
            If .ShowDialog() = Windows.Forms.DialogResult.OK AndAlso .FileName <> "" Then
                ruta = sfdPdf.FileName
                pdfJornadasTrabajador(idTrabajador, nTrabajador, fechaInicio, fechaFin, ruta)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Works like the vacation action but writes concepto 'libre' and paints free. Free-coloured
    ''' cells are skipped, while vacation-coloured cells get a second row.
    ''' </summary>
    Private Sub FestivoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FestivoToolStripMenuItem.Click
        Dim ejercicio As Integer = udEjercicio.Value
        Dim lid As Integer = txtTrabajador.SelectedValue
        For Each celda As DataGridViewCell In dgwJornadas.SelectedCells
            If celda.ColumnIndex = 0 Then Continue For
            If celda.Style.BackColor = lbDiaLibre.BackColor Then Continue For
            Dim dia As Integer = celda.ColumnIndex
            Dim mes As Integer = celda.RowIndex + 1
            If dia > Date.DaysInMonth(ejercicio, mes) Then Continue For
            celda.Style.BackColor = lbDiaLibre.BackColor
            Dim fecha As Date = New Date(ejercicio, mes, dia).ToShortDateString
            execSql("INSERT INTO rrhh_diasLibres (idobrero, fecha, concepto, observaciones)
            VALUES (" & lid & ", '" & formatoFechaDb(fecha) & "', 'libre', '')", bdEmpresaServer)
        Next
        dgwJornadas.ClearSelection()
    End Sub
End Class
