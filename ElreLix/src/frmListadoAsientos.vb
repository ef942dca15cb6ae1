''' <summary>
''' Lists accounting journal lines joined to their entries and subaccounts, filtered by a date range
''' inside the chosen fiscal year, an amount range, an activity and free text, and lets the user
''' add, edit, delete, print, export and check for unbalanced entries. Every filter change ends in
''' cargarListado, which re-runs one query and rebuilds the ListView and the debit and credit
''' totals. The ListView's column order is a contract: printing, PDF, export, selection and the
''' imbalance check all read values back by subitem index. lbidAsiento is shared state that holds
''' the current entry id; loading, selection and the imbalance check set it, and editing and
''' deletion read it. Most reloads wait until activarBusqueda is set by mouse movement over
''' GroupBox1, and text search is debounced by a tick counter kept in lbTiempoBusqueda.
''' </summary>
Public Class frmListadoAsientos
    ''' <summary>
    ''' Rows returned by the last cargarListado query; the Contaplus export takes its progress
    ''' maximum from this table's row count.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' Stays False until the mouse first moves over GroupBox1, and is never reset. Until then,
    ''' changes to the year, activity and option controls do not trigger a query.
    ''' </summary>
    Dim activarBusqueda As Boolean = False
    ''' <summary>
    ''' Filled on Load by splitting the translated permission text on commas. Only element 1 is
    ''' read, and VB converts it to Boolean wherever it is used, so that element's text must convert
    ''' to Boolean.
    ''' </summary>
    Dim permisoEscritura() As String
    ''' <summary>
    ''' Binds the activity combo to the shared activity table (id as value, actividad as text), then
    ''' selects the first row flagged principal. If no row is flagged, the combo keeps whatever
    ''' selection the binding made.
    ''' </summary>
    Public Sub cargarActividades()
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(True)
        Me.txtActividad.DataSource = dt
        Me.txtActividad.ValueMember = "id"
        Me.txtActividad.DisplayMember = "actividad"
        For i = 0 To dt.Rows.Count - 1
            ' The Return stops at the first principal row, so if several rows are flagged the
            ' earliest one wins.
            If dt.Rows(i)("principal") Then
                Me.txtActividad.SelectedValue = dt.Rows(i)("id")
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' Makes a value safe to place inside a quoted SQL literal by doubling backslashes and single
    ''' quotes, e.g. O'Neil becomes O''Neil and a\b becomes a\\b. Backslashes are replaced first so
    ''' that the added quotes are not touched again.
    ''' </summary>
    Private Function escaparSql(valor As String) As String
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Rebuilds the list from the filters. Columns are 0 line id, 1 entry id, 2 date (shown only on
    ''' an entry's first line), 3 "(subaccount) subaccount concept", 4 line concept, 5 debit, 6
    ''' credit and 7 matching id. Other methods read values back by these indices.
    ''' </summary>
    Public Sub cargarListado()
        ' Starts as LightCyan so that the first entry toggles to White, and the bands then
        ' alternate per entry.
        Dim color As Color = Color.LightCyan
        ' Starts at 0, so the first row is treated as a new entry unless its entry id is 0.
        Dim idasiento As Integer
        ' Empty day/month boxes fall back to the whole year (01/01 and 31/12). The dd/MM text is
        ' joined to the "/year" label and parsed by CDate under the current culture, which must
        ' read day first for this text.
        Dim desde As String = formatoFechaDb(CDate(If(Me.txtDesdeFecha.Text = "", "01/01", Me.txtDesdeFecha.Text) & Me.lbDesdeEjercicio.Text))
        Dim hasta As String = formatoFechaDb(CDate(If(Me.txtHastaFecha.Text = "", "31/12", Me.txtHastaFecha.Text) & Me.lbHastaEjercicio.Text))
        ' The bounds are kept as strings. An empty lower bound becomes "0" and an empty upper
        ' bound becomes "999999999".
        Dim importeDesde As String
        If Me.txtImporteDesde.Text <> "" Then
            importeDesde = formatoDecimalDb(Me.txtImporteDesde.Text)
        Else
            importeDesde = 0
        End If
        Dim importeHasta As String
        If Me.txtImporteHasta.Text <> "" Then
            importeHasta = formatoDecimalDb(Me.txtImporteHasta.Text)
        Else
            importeHasta = 999999999
        End If
        Dim filtroActividad As String = ""
        ' An activity value of 0 adds no activity condition, so the list then covers every
        ' activity.
        If Me.txtActividad.SelectedValue <> 0 Then
            filtroActividad = " And cont_asientos.idactividad = " & Me.txtActividad.SelectedValue & ""
        End If
        Dim busqueda As String
        ' Text containing a dot is passed through formatoCuentaContable and then matched as an
        ' account code. Any other text is matched as typed.
        If Me.txtbusca.Text.Contains(".") Then
            busqueda = formatoCuentaContable(Me.txtbusca.Text)
        Else
            busqueda = Me.txtbusca.Text
        End If
        ' LIKE runs against "subaccount concept" joined with a space, so the text can hit either
        ' the account code or the line concept. Amounts match by magnitude: with bounds 100 and
        ' 200, a line matches if it lies between 100 and 200 or between -200 and -100. The orden
        ' field chosen by column clicks is appended last.
        filtrado = consultar("SELECT cont_asientos.fecha, cont_apuntes.*, cont_subcuentas.subcuenta, (cont_subcuentas.concepto) conceptoSubcuenta, cont_asientos.documento, cont_asientos.idsujeto FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id WHERE cont_asientos.fecha Between '" & desde & "' And '" & hasta & "' And CONCAT(cont_subcuentas.subcuenta, ' ', cont_apuntes.concepto) Like '%" & escaparSql(busqueda) & "%'" & filtroActividad & " And (cont_apuntes.importe Between '" & escaparSql(importeDesde) & "' And '" & escaparSql(importeHasta) & "' OR cont_apuntes.importe Between '-" & escaparSql(importeHasta) & "' And '-" & escaparSql(importeDesde) & "')" & orden, bdEmpresaServer)
        ' Everything is cleared before filling, so an empty result leaves blank totals and an
        ' empty lbidAsiento, which stops editing and deleting.
        Me.lvListado.Items.Clear()
        Me.lbSaldoDebe.Text = ""
        Me.lbSaldoHaber.Text = ""
        Me.lbidAsiento.Text = ""
        If filtrado.Rows.Count <> 0 Then
            ' The first row's entry becomes the current entry, so edit and delete act on it before
            ' the user picks a row.
            Me.lbidAsiento.Text = filtrado.Rows(0)("idasiento")
            Dim saldoDebe As Double = 0
            Dim saldoHaber As Double = 0
            For i = 0 To filtrado.Rows.Count - 1
                lvListado.Items.Add(filtrado.Rows(i)("id"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("idasiento"))
                ' A change of entry id toggles the band colour and shows the date; later lines of
                ' the same entry get a blank date. Printing, PDF and the imbalance check treat a
                ' non-blank date as the start of a new entry, which holds only while an entry's
                ' lines are adjacent.
                If idasiento <> filtrado.Rows(i)("idasiento") Then
                    Select Case color
                        Case Color.LightCyan
                            color = Color.White
                        Case Color.White
                            color = Color.LightCyan
                    End Select
                    lvListado.Items(i).BackColor = color
                    lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("fecha"))
                Else
                    lvListado.Items(i).BackColor = color
                    lvListado.Items(i).SubItems.Add("")
                End If
                lvListado.Items(i).SubItems.Add("(" & filtrado.Rows(i)("subcuenta") & ") " & filtrado.Rows(i)("conceptoSubcuenta"))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("concepto"))
                ' Positive amounts go to debit. Zero and negative amounts go to credit as absolute
                ' values, so a zero line shows 0 under credit. FormatNumber with -1 uses the
                ' regional default for decimal places.
                If filtrado.Rows(i)("importe") > 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i)("importe"), -1))
                    lvListado.Items(i).SubItems.Add("")
                    saldoDebe += filtrado.Rows(i)("importe")
                Else
                    lvListado.Items(i).SubItems.Add("")
                    lvListado.Items(i).SubItems.Add(FormatNumber(Math.Abs(filtrado.Rows(i)("importe")), -1))
                    saldoHaber += Math.Abs(filtrado.Rows(i)("importe"))
                End If
                ' The matching id read from the idcontejo column is stored in column 7. Matched
                ' lines (non-zero id) are drawn dark green, and lvListado_SelectedIndexChanged
                ' reads this column back.
                Dim idcotejo As Integer = filtrado.Rows(i)("idcontejo")
                lvListado.Items(i).SubItems.Add(idcotejo)
                If idcotejo <> 0 Then
                    lvListado.Items(i).ForeColor = Color.DarkGreen
                End If
                ' Remembers this row's entry id for the comparison on the next row.
                idasiento = filtrado.Rows(i)("idasiento")
            Next
            ' The totals cover every listed line across all entries, not only the selected one.
            Me.lbSaldoDebe.Text = FormatNumber(saldoDebe, -1)
            Me.lbSaldoHaber.Text = FormatNumber(saldoHaber, -1)
        End If
    End Sub

    ''' <summary>
    ''' Both year labels change together, so a range from one year to another cannot be built here.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        Me.lbDesdeEjercicio.Text = "/" & Me.udEjercicio.Value
        Me.lbHastaEjercicio.Text = "/" & Me.udEjercicio.Value
        If activarBusqueda Then cargarListado()
    End Sub
    ''' <summary>
    ''' A typed dot is swallowed and a comma is sent through SendKeys instead. The comma arrives as
    ''' a new KeyPress and passes the filter below. Any other character that is not a digit, dot,
    ''' comma, minus or backspace (Chr 8) is replaced with Chr(0), which drops it.
    ''' </summary>
    Private Sub txtImporteDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporteDesde.KeyPress
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Same input rules as txtImporteDesde_KeyPress, applied to the upper amount.
    ''' </summary>
    Private Sub txtImporteHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporteHasta.KeyPress
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If

        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub
    ''' <summary>
    ''' Debounce: each keystroke resets the counter to 0 and restarts the timer. The search runs
    ''' only after five ticks without typing, when lbTiempoBusqueda_TextChanged sees 5.
    ''' </summary>
    Private Sub txtbusca_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbusca.TextChanged
        Me.lbTiempoBusqueda.Text = 0
        Me.tmBusqueda.Start()
    End Sub

    ''' <summary>
    ''' Gated by activarBusqueda. Focus returns to the search box so that typing can continue after
    ''' the reload.
    ''' </summary>
    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If activarBusqueda Then
            Me.txtbusca.Focus()
            cargarListado()
        End If
    End Sub

    Private Sub opConcepto_Click(sender As Object, e As EventArgs)
        If activarBusqueda Then
            Me.txtbusca.Focus()
            cargarListado()
        End If
    End Sub

    Private Sub opCuenta_Click(sender As Object, e As EventArgs)
        If activarBusqueda Then
            Me.txtbusca.Focus()
            cargarListado()
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs)
        If activarBusqueda Then
            Me.txtbusca.Focus()
            cargarListado()
        End If
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        añadirAsiento()
    End Sub
    ''' <summary>
    ''' Prepares the shared default instance of frmEditarAsiento for a new entry: current year,
    ''' current activity, destination "asientos" and document type "Apunte", with the import and
    ''' process buttons shown. It then opens the editor modally.
    ''' </summary>
    Private Sub añadirAsiento()
        With My.Forms.frmEditarAsiento
            .ejercicio = Me.udEjercicio.Value
            .cargarActividades(Me.txtActividad.SelectedValue)
            .lbDestino.Text = "asientos"
            .txtTipoDocumento.Text = "Apunte"
            .cargarFormulario("Apunte")
            .btnImportarExcel.Visible = True
            .btnProcesos.Visible = True
            .ShowDialog()
        End With
    End Sub

    Private Sub opCuenta_CheckedChanged(sender As Object, e As EventArgs)
        If activarBusqueda Then
            Me.txtbusca.Focus()
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Reacts only while the month combo has focus, so code that changes txtMes.Text (such as the
    ''' date LostFocus handlers clearing it) does not overwrite the typed dates. This reload ignores
    ''' activarBusqueda.
    ''' </summary>
    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        If Me.txtMes.Focused Then
            FECHASDEMES(Me.txtMes, Me.txtDesdeFecha, Me.txtHastaFecha, Me.udEjercicio.Value)
            Me.cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' Maps a Spanish month name to its first and last day in dd/MM. The last day is found by
    ''' moving to day 1 (subtracting Day-1, which is already zero here), adding a month and stepping
    ''' back a day. For example, "01/02" with a leap-year label gives 29/02, and otherwise 28/02.
    ''' </summary>
    Friend Sub seleccionarMes()
        Select Case Me.txtMes.Text
            Case "Enero"
                Me.txtDesdeFecha.Text = "01/01"
                Me.txtHastaFecha.Text = Format(CDate("01/01" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/01" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Febrero"
                Me.txtDesdeFecha.Text = "01/02"
                Me.txtHastaFecha.Text = Format(CDate("01/02" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/02" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Marzo"
                Me.txtDesdeFecha.Text = "01/03"
                Me.txtHastaFecha.Text = Format(CDate("01/03" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/03" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Abril"
                Me.txtDesdeFecha.Text = "01/04"
                Me.txtHastaFecha.Text = Format(CDate("01/04" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/04" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Mayo"
                Me.txtDesdeFecha.Text = "01/05"
                Me.txtHastaFecha.Text = Format(CDate("01/05" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/05" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Junio"
                Me.txtDesdeFecha.Text = "01/06"
                Me.txtHastaFecha.Text = Format(CDate("01/06" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/06" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Julio"
                Me.txtDesdeFecha.Text = "01/07"
                Me.txtHastaFecha.Text = Format(CDate("01/07" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/07" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Agosto"
                Me.txtDesdeFecha.Text = "01/08"
                Me.txtHastaFecha.Text = Format(CDate("01/08" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/08" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Septiembre"
                Me.txtDesdeFecha.Text = "01/09"
                Me.txtHastaFecha.Text = Format(CDate("01/09" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/09" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Octubre"
                Me.txtDesdeFecha.Text = "01/10"
                Me.txtHastaFecha.Text = Format(CDate("01/10" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/10" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Noviembre"
                Me.txtDesdeFecha.Text = "01/11"
                Me.txtHastaFecha.Text = Format(CDate("01/11" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/11" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Diciembre"
                Me.txtDesdeFecha.Text = "01/12"
                Me.txtHastaFecha.Text = Format(CDate("01/12" & Me.lbDesdeEjercicio.Text).AddDays(-CDate("01/12" & Me.lbDesdeEjercicio.Text).Day + 1).AddMonths(1).AddDays(-1), "dd/MM")
            ' An empty month name resets the range to the whole year. Any other unlisted text
            ' leaves both date boxes unchanged.
            Case ""
                Me.txtDesdeFecha.Text = "01/01"
                Me.txtHastaFecha.Text = "31/12"
        End Select
    End Sub
    ''' <summary>
    ''' A non-empty to-date is normalised by formatoDDMM against the year, the month choice is
    ''' cleared because the range is now custom, and the list reloads. An empty box is skipped here,
    ''' and cargarListado then treats it as 31/12.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If Me.txtHastaFecha.Text <> "" Then
            Me.txtHastaFecha.Text = formatoDDMM(Me.txtHastaFecha.Text, Me.udEjercicio.Value)
            Me.txtMes.Text = ""
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the to-date handler; an empty box falls back to 01/01 in cargarListado.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If Me.txtDesdeFecha.Text <> "" Then
            Me.txtDesdeFecha.Text = formatoDDMM(Me.txtDesdeFecha.Text, Me.udEjercicio.Value)
            Me.txtMes.Text = ""
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Disposes the form as it closes, releasing its controls and its loaded data.
    ''' </summary>
    Private Sub frmListadoApuntes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminarAsiento()
    End Sub
    ''' <summary>
    ''' Needs write permission and a confirmed current entry. Before the entry row is deleted, each
    ''' non-zero matching id on its lines is cleared from every line that shares it, including lines
    ''' of other entries, so their partners no longer show as matched.
    ''' </summary>
    Private Sub eliminarAsiento()
        If permisoEscritura(1) Then
            If Me.lbidAsiento.Text <> "" AndAlso MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta") = MsgBoxResult.Yes Then
                Dim dt As DataTable = consultar("SELECT * FROM cont_apuntes  WHERE idasiento=" & Me.lbidAsiento.Text & "", bdEmpresaServer)
                For i = 0 To dt.Rows.Count - 1
                    Dim idcotejo As Integer = dt.Rows(i)("idcontejo")
                    If idcotejo <> 0 Then
                        execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idcotejo & " ", bdEmpresaServer)
                    End If
                Next
                execSql("DELETE FROM cont_asientos WHERE id=" & Me.lbidAsiento.Text & "", bdEmpresaServer)
                Me.lbidAsiento.Text = ""
            End If
            ' The list reloads even when the user answers No or no entry is current.
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' The label text is compared numerically through VB conversion. The reset to 0 from txtbusca
    ''' also raises this event but does nothing.
    ''' </summary>
    Private Sub lbTiempoBusqueda_TextChanged(sender As Object, e As EventArgs) Handles lbTiempoBusqueda.TextChanged
        If Me.lbTiempoBusqueda.Text = 5 Then
            Me.tmBusqueda.Stop()
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' The string label plus 1 converts to a number and is written back as text, e.g. "3" becomes
    ''' "4".
    ''' </summary>
    Private Sub tmBusqueda_Tick(sender As Object, e As EventArgs) Handles tmBusqueda.Tick
        Me.lbTiempoBusqueda.Text = Me.lbTiempoBusqueda.Text + 1
    End Sub

    ''' <summary>
    ''' The first mouse move over the filter group turns on the reloads that activarBusqueda gates,
    ''' for the rest of the form's life.
    ''' </summary>
    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        activarBusqueda = True
    End Sub

    ''' <summary>
    ''' Normalises the typed amount. If the upper bound is empty, it copies this value, so one
    ''' amount such as 150 searches for exactly ±150. Text that FormatNumber cannot convert throws;
    ''' the box is then cleared and no reload happens.
    ''' </summary>
    Private Sub txtImporteDesde_LostFocus(sender As Object, e As EventArgs) Handles txtImporteDesde.LostFocus
        If Me.txtImporteDesde.Text <> "" Then
            Try
                Me.txtImporteDesde.Text = FormatNumber(Me.txtImporteDesde.Text, -1)
                If Me.txtImporteHasta.Text = "" Then
                    Me.txtImporteHasta.Text = Me.txtImporteDesde.Text
                End If
                cargarListado()
            Catch ex As Exception
                Me.txtImporteDesde.Text = ""
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Always reloads, even when empty, in which case the 999999999 upper bound applies.
    ''' </summary>
    Private Sub txtImporteHasta_LostFocus(sender As Object, e As EventArgs) Handles txtImporteHasta.LostFocus
        cargarListado()
    End Sub

    ''' <summary>
    ''' Add, delete and bank-interpreter buttons follow the write permission. IDLICENCIA 18 shows
    ''' the Contaplus export, programmer and generic Excel buttons, 73 shows only the Contaplus
    ''' export, and any other value shows only the generic Excel export.
    ''' </summary>
    Private Sub frmListadoAsientos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        permisoEscritura = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), 1).Split(",")
        Me.btnAñadir.Visible = permisoEscritura(1)
        Me.btnEliminar.Visible = permisoEscritura(1)
        Me.btnInterpreteTesoreria.Visible = permisoEscritura(1)

        Select Case IDLICENCIA
            Case 18
                Me.btnExportarExcelContaplus.Visible = True
                Me.btnProgramador.Visible = True
                Me.btnExportarExcel1.Visible = True
            Case 73
                Me.btnExportarExcelContaplus.Visible = True
            Case Else
                Me.btnExportarExcel1.Visible = True
        End Select
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificarAsiento()
    End Sub
    ''' <summary>
    ''' Opens the editor only when there is a current entry and a selected row. It passes the entry
    ''' id and the selected row's ListView index to cargarAsiento, shows the lock checkbox only with
    ''' write permission, and reloads after the modal dialog closes so the edits appear.
    ''' </summary>
    Private Sub modificarAsiento()
        If Me.lbidAsiento.Text <> "" Then
            If Me.lvListado.SelectedItems.Count <> 0 Then
                Dim seleccion As Integer = Me.lvListado.SelectedIndices(0)
                With My.Forms.frmEditarAsiento
                    .chBloqueo.Visible = permisoEscritura(1)
                    .Text = "Modificar Asiento"
                    .ejercicio = Me.udEjercicio.Value
                    .cargarActividades(Me.txtActividad.SelectedValue)
                    .cargarAsiento(Me.lbidAsiento.Text, seleccion, False)
                    .ShowDialog()
                End With
                cargarListado()
            End If
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarAsiento()
    End Sub


    Private Sub txtDesdeFecha_TextChanged(sender As Object, e As EventArgs) Handles txtDesdeFecha.TextChanged

    End Sub

    ''' <summary>
    ''' Builds a "diario" table from list columns 2 to 6. The asiento column holds the row index i,
    ''' not the entry id. A blank row is inserted after any row whose next row has a date, so rows
    ''' A1, A2, B1 become A1, A2, blank, B1. An empty date box prints as just "/year".
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = Me.lvListado.Items.Count
        Dim datos As New DataTable("diario")
        datos.Columns.Add("fecha")
        datos.Columns.Add("asiento")
        datos.Columns.Add("cuenta")
        datos.Columns.Add("concepto")
        datos.Columns.Add("debe")
        datos.Columns.Add("haber")
        Dim fila As DataRow = datos.NewRow
        For i = 0 To Me.lvListado.Items.Count - 1
            fila = datos.NewRow
            fila.Item("fecha") = Me.lvListado.Items(i).SubItems(2).Text
            fila.Item("asiento") = i
            fila.Item("cuenta") = Me.lvListado.Items(i).SubItems(3).Text
            fila.Item("concepto") = Me.lvListado.Items(i).SubItems(4).Text
            fila.Item("debe") = Me.lvListado.Items(i).SubItems(5).Text
            fila.Item("haber") = Me.lvListado.Items(i).SubItems(6).Text
            datos.Rows.Add(fila)
            ' The i < Count-1 test keeps the look-ahead from indexing past the last row.
            If i < Me.lvListado.Items.Count - 1 AndAlso Me.lvListado.Items(i + 1).SubItems(2).Text <> "" Then
                fila = datos.NewRow
                fila.Item("fecha") = ""
                fila.Item("asiento") = ""
                fila.Item("cuenta") = ""
                fila.Item("concepto") = ""
                fila.Item("debe") = ""
                fila.Item("haber") = ""
                datos.Rows.Add(fila)
            End If
            frmProgreso.progreso(i)
        Next
        frmProgreso.Close()
        imprimirLibroDiario(datos, Me.txtDesdeFecha.Text & Me.lbDesdeEjercicio.Text, Me.txtHastaFecha.Text & Me.lbHastaEjercicio.Text)
    End Sub

    ''' <summary>
    ''' The file name defaults to the form caption. Cancelling the dialog, or confirming an empty
    ''' name, does nothing. Otherwise the same table as for printing is built and written to the
    ''' chosen path.
    ''' </summary>
    Private Sub btnPdf_Click(sender As Object, e As EventArgs) Handles btnPdf.Click
        Dim ruta As String = ""
        With Me.sfdPdf
            .Filter = "Archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            .FileName = Me.Text
            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then
                ruta = Me.sfdPdf.FileName
                frmProgreso.Show()
                frmProgreso.pbProceso.Maximum = Me.lvListado.Items.Count
                Dim datos As New DataTable("diario")
                datos.Columns.Add("fecha")
                datos.Columns.Add("asiento")
                datos.Columns.Add("cuenta")
                datos.Columns.Add("concepto")
                datos.Columns.Add("debe")
                datos.Columns.Add("haber")
                Dim fila As DataRow = datos.NewRow
                For i = 0 To Me.lvListado.Items.Count - 1
                    fila = datos.NewRow
                    fila.Item("fecha") = Me.lvListado.Items(i).SubItems(2).Text
                    fila.Item("asiento") = i
                    fila.Item("cuenta") = Me.lvListado.Items(i).SubItems(3).Text
                    fila.Item("concepto") = Me.lvListado.Items(i).SubItems(4).Text
                    fila.Item("debe") = Me.lvListado.Items(i).SubItems(5).Text
                    fila.Item("haber") = Me.lvListado.Items(i).SubItems(6).Text
                    datos.Rows.Add(fila)
                    ' i + 1 < Count is the same look-ahead bound as in btnImprimir_Click.
                    If i + 1 < Me.lvListado.Items.Count AndAlso Me.lvListado.Items(i + 1).SubItems(2).Text <> "" Then
                        fila = datos.NewRow
                        fila.Item("fecha") = ""
                        fila.Item("asiento") = ""
                        fila.Item("cuenta") = ""
                        fila.Item("concepto") = ""
                        fila.Item("debe") = ""
                        fila.Item("haber") = ""
                        datos.Rows.Add(fila)
                    End If
                    frmProgreso.progreso(i)
                Next
                frmProgreso.Close()
                imprimirLibroDiarioPdf(datos, Me.txtDesdeFecha.Text & Me.lbDesdeEjercicio.Text, Me.txtHastaFecha.Text & Me.lbHastaEjercicio.Text, ruta)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clearing the lower amount also clears the upper one, which mirrors the copy made in
    ''' txtImporteDesde_LostFocus.
    ''' </summary>
    Private Sub txtImporteDesde_TextChanged(sender As Object, e As EventArgs) Handles txtImporteDesde.TextChanged
        If Me.txtImporteDesde.Text = "" Then
            Me.txtImporteHasta.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Makes the selected row's entry the current one. With write permission, it scans the adjacent
    ''' rows that share that entry id, upward from the row itself and then downward. If the company
    ''' setting bloquearCotejados is on and any of those rows has a non-zero matching id, the delete
    ''' button is hidden; otherwise it is shown.
    ''' </summary>
    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged
        If Me.lvListado.SelectedItems.Count <> 0 Then
            Dim seleccion As Integer = Me.lvListado.SelectedItems(0).Index
            Dim idasiento As String = Me.lvListado.Items(seleccion).SubItems(1).Text
            Dim idcotejo As Integer = Me.lvListado.Items(seleccion).SubItems(7).Text
            Dim bloqueado As Boolean = False
            If permisoEscritura(1) Then
                Dim i As Integer = seleccion
                While i >= 0 AndAlso Me.lvListado.Items(i).SubItems(1).Text = idasiento
                    Dim idcotejoAnterior As Integer = Me.lvListado.Items(i).SubItems(7).Text
                    If RWEMPRESA("bloquearCotejados") AndAlso idcotejoAnterior <> 0 Then
                        bloqueado = True
                        Exit While
                    End If
                    i -= 1
                End While
                i = seleccion + 1
                While i < Me.lvListado.Items.Count AndAlso Me.lvListado.Items(i).SubItems(1).Text = idasiento
                    Dim idcotejoPosterior As Integer = Me.lvListado.Items(i).SubItems(7).Text
                    If RWEMPRESA("bloquearCotejados") AndAlso idcotejoPosterior <> 0 Then
                        bloqueado = True
                        Exit While
                    End If
                    i += 1
                End While
                Me.btnEliminar.Visible = Not (bloqueado)
            End If
            Me.lbidAsiento.Text = idasiento

        End If
    End Sub
    ''' <summary>
    ''' The Delete key in any of the filter boxes clears both amount boxes. The key still performs
    ''' its normal deletion in the focused box.
    ''' </summary>
    Private Sub combinaciones_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDesdeFecha.KeyDown, txtHastaFecha.KeyDown, txtImporteDesde.KeyDown, txtImporteHasta.KeyDown, txtbusca.KeyDown
        If e.KeyCode = Keys.Delete Then
            Me.txtImporteHasta.Text = ""
            Me.txtImporteDesde.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Receives rows of {entry id, debit text, credit text} and sums debit and credit per run of
    ''' equal entry ids. When the id changes, the previous run's sums are compared, and the first
    ''' mismatch ends the work with that id as the Result. The starting id 0 with zero sums always
    ''' passes. If everything balances, Result stays Nothing. Lines of one entry that are not
    ''' adjacent are checked as separate runs.
    ''' </summary>
    Private Sub bgwDescuadre_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwDescuadre.DoWork
        Dim saldoDebe As Double = 0
        Dim saldoHaber As Double = 0

        Dim idasiento As Integer = 0
        Dim filas As List(Of String()) = e.Argument
        For i = 0 To filas.Count - 1
            Dim idasientoNuevo As Integer = filas(i)(0)
            If idasiento <> idasientoNuevo Then
                ' FormatNumber rounds to the regional decimal places and returns text, which
                ' converts back to Double. For example, 60.05 + 40.05 compares as 100.1 against a
                ' debit of 100.10, instead of failing on floating-point residue.
                saldoDebe = FormatNumber(saldoDebe, -1)
                saldoHaber = FormatNumber(saldoHaber, -1)
                If saldoDebe <> saldoHaber Then
                    e.Result = idasiento
                    Return
                Else
                    idasiento = idasientoNuevo
                    If filas(i)(1) <> "" Then
                        saldoDebe = filas(i)(1)
                    Else
                        saldoDebe = 0
                    End If
                    If filas(i)(2) <> "" Then
                        saldoHaber = filas(i)(2)
                    Else
                        saldoHaber = 0
                    End If
                End If

            Else
                If filas(i)(1) <> "" Then
                    saldoDebe += filas(i)(1)
                End If
                If filas(i)(2) <> "" Then
                    saldoHaber += filas(i)(2)
                End If
            End If
            bgwDescuadre.ReportProgress(i)
        Next
        ' After the loop, the last entry's run is checked, since no later id change triggers its
        ' comparison.
        saldoDebe = FormatNumber(saldoDebe, -1)
        saldoHaber = FormatNumber(saldoHaber, -1)
        If saldoDebe <> saldoHaber Then e.Result = idasiento
    End Sub
    ''' <summary>
    ''' ReportProgress passes the row index, not a percentage, which matches the progress bar
    ''' maximum of the item count set before the worker starts.
    ''' </summary>
    Private Sub bgwDescuadre_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwDescuadre.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' The unbalanced entry id becomes current; a Nothing result gives an empty label and the
    ''' message. modificarAsiento then opens the editor only if an entry is current and a row is
    ''' selected.
    ''' </summary>
    Private Sub bgwDescuadre_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwDescuadre.RunWorkerCompleted
        frmProgreso.Close()
        Me.lbidAsiento.Text = e.Result
        If Me.lbidAsiento.Text = "" Then MsgBox("Enhorabuenta, no se han encontrado descuadres", MsgBoxStyle.Information, "Aviso")
        modificarAsiento()
    End Sub

    ''' <summary>
    ''' Opens the bank-statement interpreter with activity 0 and its mailbox loaded, then reloads so
    ''' entries created there appear in the list.
    ''' </summary>
    Private Sub btnInterpreteTesoreria_Click(sender As Object, e As EventArgs) Handles btnInterpreteTesoreria.Click
        With My.Forms.frmEditarExtratoBancoInterprete
            .cargarActividades(0)
            .cargarBuzon()
            .ShowDialog()
            cargarListado()
        End With
    End Sub

    ''' <summary>
    ''' The progress maximum is the query's row count, which equals the number of listed rows. The
    ''' export itself runs on bgwExportarContaplus.
    ''' </summary>
    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcelContaplus.Click
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = Me.filtrado.Rows.Count
        Me.bgwExportarContaplus.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Passes the worker for progress reporting, the from and to dates joined with the year, and
    ''' the activity id and name.
    ''' </summary>
    Private Sub bgwExportarContaplus_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwExportarContaplus.DoWork
        ExportarExcelContaplus(Me.bgwExportarContaplus, Me.txtDesdeFecha.Text & Me.lbDesdeEjercicio.Text, Me.txtHastaFecha.Text & Me.lbHastaEjercicio.Text, Me.txtActividad.SelectedValue, Me.txtActividad.Text)
    End Sub
    Private Sub bgwExportarContaplus_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwExportarContaplus.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub
    Private Sub bgwExportarContaplus_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwExportarContaplus.RunWorkerCompleted
        frmProgreso.Close()
    End Sub
    ''' <summary>
    ''' The progress maximum is the list's item count, and the worker receives the ListView itself
    ''' along with the date range.
    ''' </summary>
    Private Sub btnExportarExcel1_Click(sender As Object, e As EventArgs) Handles btnExportarExcel1.Click
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = Me.lvListado.Items.Count
        Me.bgwExportarExcel.RunWorkerAsync()
    End Sub
    Private Sub bgwExportarExcel_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwExportarExcel.DoWork
        modAsientos.ExportarExcel(Me.bgwExportarExcel, Me.lvListado, Me.txtDesdeFecha.Text & Me.lbDesdeEjercicio.Text, Me.txtHastaFecha.Text & Me.lbHastaEjercicio.Text)
    End Sub
    Private Sub bgwExportarExcel_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwExportarExcel.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub
    Private Sub bgwExportarExcel_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwExportarExcel.RunWorkerCompleted
        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Hands the current list to importarExcelActiva.
    ''' </summary>
    Private Sub btnProgramador_Click(sender As Object, e As EventArgs) Handles btnProgramador.Click
        importarExcelActiva(Me.lvListado)
    End Sub
    ''' <summary>
    ''' The default order is date, entry order, entry id, then line id. This keeps each entry's
    ''' lines adjacent, which colour banding, print separators, the lock scan and the imbalance
    ''' check rely on.
    ''' </summary>
    Dim orden As String = " ORDER BY cont_asientos.fecha, cont_asientos.orden, cont_asientos.id, cont_apuntes.id"
    ''' <summary>
    ''' Clicking columns 0 to 4 picks a new order and reloads. Clicks on debit, credit or the
    ''' matching column return without reloading. Orders led by subaccount code or concept can split
    ''' an entry's lines apart.
    ''' </summary>
    Private Sub lvListado_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvListado.ColumnClick
        Select Case e.Column
            Case 0
                orden = " ORDER BY cont_apuntes.id ASC"
            Case 1
                orden = " ORDER BY cont_asientos.id, " & " cont_asientos.fecha, cont_asientos.orden, cont_apuntes.id"
            Case 2
                orden = " ORDER BY cont_asientos.fecha, cont_asientos.orden, cont_asientos.id, cont_apuntes.id"
            Case 3
                orden = " ORDER BY cont_subcuentas.subcuenta, cont_asientos.fecha, cont_asientos.orden, cont_asientos.id, cont_apuntes.id"
            Case 4
                orden = " ORDER BY cont_subcuentas.concepto, cont_asientos.fecha, cont_asientos.orden, cont_asientos.id, cont_apuntes.id"
            Case Else
                Return
        End Select
        cargarListado()

    End Sub

    ''' <summary>
    ''' Works only with write permission. Ctrl+D starts the imbalance check unless it is already
    ''' running, copying columns 1, 5 and 6 into string arrays on the UI thread so the worker reads
    ''' no controls. Delete removes the current entry only while the delete button is visible, that
    ''' is, when the lock rule has not hidden it.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        If permisoEscritura(1) Then
            Select Case True
                ' Select Case True runs the first Case whose expression is True, so Ctrl+D is
                ' checked before Delete.
                Case e.Control And e.KeyCode = Keys.D AndAlso Not bgwDescuadre.IsBusy
                    frmProgreso.Show()
                    frmProgreso.pbProceso.Maximum = Me.lvListado.Items.Count
                    Dim filas As New List(Of String())
                    For Each item As ListViewItem In Me.lvListado.Items
                        filas.Add(New String() {item.SubItems(1).Text, item.SubItems(5).Text, item.SubItems(6).Text})
                    Next
                    bgwDescuadre.RunWorkerAsync(filas)
                Case e.KeyCode = Keys.Delete
                    If Me.btnEliminar.Visible Then Me.eliminarAsiento()

            End Select
        End If
    End Sub
End Class
