''' <summary>
''' Shows the ledger extract of one subaccount (its id in lbIdCuenta) for a date range and lets the
''' user edit, delete, match (cotejo), reassign and raise incidents on its entries. cargarListado
''' queries the apuntes joined with their asientos and fills lvExtrato. Every other action reads ids
''' and amounts back from lvExtrato's subitems by position: 0 apunte id, 1 date, 2 concept, 3 debe,
''' 4 haber, 5 running saldo, 6 cotejo id, 7 asiento id. Automatic matching changes only column 6
''' and sets guardarCotejos, so each handler that reloads, edits or leaves calls actualizarCotejo
''' first to write those marks. Dialogs are shown modally; afterwards the list is reloaded and the
''' previous row index is reselected if it still exists.
''' </summary>
Public Class frmExtratoCuenta
    ''' <summary>
    ''' Result of the last entry query in cargarListado; its rows are in the same order as the
    ''' lvExtrato items built from them.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' True while automatic matching has changed cotejo ids only in the list view; actualizarCotejo
    ''' writes them and resets the flag, so every reload path checks it first or the marks are lost.
    ''' </summary>
    Dim guardarCotejos As Boolean = False
    ''' <summary>
    ''' Permission flags split on commas; element 1 is converted implicitly to Boolean and gates
    ''' every write action, so it must hold text that converts, such as True or False.
    ''' </summary>
    Dim permisoEscritura() As String
    ''' <summary>
    ''' Id, debe and haber of the items selected when more than one is selected; lvExtrato_Click
    ''' fills it and sums it for the matching panel. It is created in the Load handler.
    ''' </summary>
    Dim tbCotejos As DataTable
    ''' <summary>
    ''' Account code of the loaded subaccount, set by cargarListado and read by buscarCobroFactura
    ''' and buscarPagoFactura.
    ''' </summary>
    Dim subcuenta As String
    ''' <summary>
    ''' Optional list that the form was opened from; each item's Text is a subaccount id. The
    ''' previous and next account buttons do nothing while it is Nothing.
    ''' </summary>
    Friend lvListadoSubcuentas As ListView
    ''' <summary>
    ''' Index in lvListadoSubcuentas of the account now shown.
    ''' </summary>
    Friend filaListadoSubcuentas As Integer

    ''' <summary>
    ''' Moves both dates into the chosen year and keeps their day and month. An empty box becomes
    ''' the first or last day of that year.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        If txtDesdeFecha.Text <> "" Then
            txtDesdeFecha.Text = New DateTime(Convert.ToInt32(udEjercicio.Value), DateTime.Parse(txtDesdeFecha.Text).Month, DateTime.Parse(txtDesdeFecha.Text).Day).ToShortDateString
        Else
            ' This default is built in day/month/year order, so the year always ends up at the end
            ' of the string.
            txtDesdeFecha.Text = "01/01/" & udEjercicio.Value
        End If
        If txtHastaFecha.Text <> "" Then
            txtHastaFecha.Text = New DateTime(Convert.ToInt32(udEjercicio.Value), DateTime.Parse(txtHastaFecha.Text).Month, DateTime.Parse(txtHastaFecha.Text).Day).ToShortDateString
        Else
            txtHastaFecha.Text = "31/12/" & udEjercicio.Value
        End If
        ' Only a change the user makes on the control reloads the list; a value set from code only
        ' rewrites the two dates.
        If udEjercicio.Focused = True Then
            If guardarCotejos Then
                actualizarCotejo()
            End If

            cargarListado()
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds lvExtrato, the three totals and the title from the database using the date range,
    ''' the activity, the cotejo filter and the incidence checkbox. It does nothing when no account
    ''' id is set. Every action that changes entries calls it afterwards.
    ''' </summary>
    Sub cargarListado()
        ' A date box left with text that is not a date comes back empty; nothing is reloaded then.
        If Not IsDate(txtDesdeFecha.Text) OrElse Not IsDate(txtHastaFecha.Text) Then Exit Sub
        If lbIdCuenta.Text <> "" Then
            Dim dtSub As DataRow
            Dim dt As DataTable
            Dim saldo As Double

            ' lbIdCuenta must hold an existing subaccount id; the first row supplies the code kept
            ' in subcuenta and the concept for the title.
            dt = consultar("SELECT * FROM cont_subcuentas WHERE id=" & lbIdCuenta.Text & "", bdEmpresaServer)
            dtSub = dt.Rows(0)
            subcuenta = dtSub.Item("subcuenta")

            lbTitulo.Text = subcuenta & " - " & dtSub("concepto")

            Dim fechadesde As String, fechahasta As String

            fechadesde = formatoFechaDb(CDate(txtDesdeFecha.Text))
            fechahasta = formatoFechaDb(CDate(txtHastaFecha.Text))

            Dim filtroActividad As String = ""
            ' An activity value of 0 means no activity filter.
            If txtActividad.SelectedValue <> 0 Then
                filtroActividad = " AND cont_asientos.idactividad=" & txtActividad.SelectedValue & ""
            End If

            lvExtrato.Items.Clear()
            Dim cotejos As String = ""
            Dim sumaDebe As Double
            Dim sumahaber As Double
            Dim sumasaldo As Double
            Select Case cbCotejo.Text
                Case "Todos"
                    cotejos = ""
                Case "Cotejados"
                    cotejos = " AND cont_apuntes.idcontejo<>0"
                Case "No cotejados"
                    cotejos = " AND cont_apuntes.idcontejo=0"
            End Select

            Dim filtroIncidencias As String = ""

            ' Unless incidents are shown, only entries with an empty incidencia are listed.
            If Not chMostraIncidencias.Checked Then
                filtroIncidencias = "  AND cont_apuntes.incidencia=''"
            End If

            ' The order by date, then asiento orden, then apunte id is the order the running
            ' balance builds up in, so changing it changes every saldo shown.
            filtrado = consultar("SELECT cont_apuntes.*, cont_asientos.fecha, cont_asientos.id idAsiento FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
                     "WHERE cont_apuntes.idsubcuenta=" & lbIdCuenta.Text & " And cont_asientos.fecha Between '" & fechadesde & "' And '" & fechahasta & "' " & filtroActividad & cotejos & " " & filtroIncidencias & " " &
                     "ORDER BY cont_asientos.fecha, cont_asientos.orden, cont_apuntes.id ", bdEmpresaServer)
            For i = 0 To filtrado.Rows.Count - 1
                ' importe is signed: positive goes to debe, negative goes to haber as its absolute
                ' value. For example, importes 100 and -30 give row one debe 100 and saldo 100,
                ' then row two haber 30 and saldo 70.
                saldo += filtrado.Rows(i)("importe")

                With lvExtrato
                    .Items.Add(filtrado.Rows(i)("id"))
                    .Items(.Items.Count - 1).SubItems.Add(filtrado.Rows(i)("fecha"))
                    .Items(.Items.Count - 1).SubItems.Add(filtrado.Rows(i)("concepto"))

                    If filtrado.Rows(i)("importe") > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(filtrado.Rows(i)("importe"), -1))
                            .Items(.Items.Count - 1).SubItems.Add("")
                            sumaDebe += filtrado.Rows(i)("importe")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add("")
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(Math.Abs(filtrado.Rows(i)("importe")), -1))
                            sumahaber += Math.Abs(filtrado.Rows(i)("importe"))
                        End If
                        ' FormatNumber with -1 uses the regional number of decimals, and the
                        ' formatted text is compared with 0. A balance that rounds to zero at that
                        ' precision, such as a tiny floating residue like 0.001, shows as an empty
                        ' cell.
                        If FormatNumber(saldo, -1) <> 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(FormatNumber(saldo, -1))
                        Else
                            .Items(.Items.Count - 1).SubItems.Add("")
                        End If

                        ' Column 6 carries the cotejo id. Matching, unmatching, saving and the
                        ' bold grouping in lvExtrato_Click all read it from here.
                        Dim idCotejo As Integer = filtrado.Rows(i).Item("idcontejo")
                        .Items(.Items.Count - 1).SubItems.Add(idCotejo)

                        ' Items(i) is the item just added because the list was cleared before the
                        ' loop. Matched entries turn green; unmatched ones with an incidence turn
                        ' orange.
                        If idCotejo <> 0 Then
                            lvExtrato.Items(i).ForeColor = Color.DarkGreen
                            lvExtrato.Items(i).ForeColor = Color.DarkGreen
                        ElseIf filtrado.Rows(i).Item("incidencia") <> "" Then
                            lvExtrato.Items(i).ForeColor = Color.Orange
                        End If

                    ' Column 7 carries the asiento id; cotejar uses it to add the balancing apunte
                    ' to the same asiento.
                    .Items(.Items.Count - 1).SubItems.Add(filtrado.Rows(i)("idAsiento"))
                End With

            Next
            ' Each total shows empty instead of zero.
            If sumaDebe <> 0 Then
                txttotalDebe.Text = FormatNumber(sumaDebe, -1)
            Else
                txttotalDebe.Text = ""
            End If

            If sumahaber <> 0 Then
                txtTotalHaber.Text = FormatNumber(sumahaber, -1)
            Else
                txtTotalHaber.Text = ""
            End If

            If saldo <> 0 Then
                txtTotalSaldo.Text = FormatNumber(saldo, -1)
            Else
                txtTotalSaldo.Text = ""
            End If
        End If

    End Sub
    ''' <summary>
    ''' formatoCortoFecha completes the typed text with the exercise year before the list is
    ''' reloaded with the new range.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        txtDesdeFecha.Text = formatoCortoFecha(txtDesdeFecha.Text, Convert.ToInt32(udEjercicio.Value))
        lvExtrato.Focus()

        ' Pending automatic cotejos are saved before the list is reloaded.
        If guardarCotejos Then
            actualizarCotejo()
        End If
        cargarlistado()
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoCortoFecha(txtHastaFecha.Text, Convert.ToInt32(udEjercicio.Value))
        lvExtrato.Focus()

        If guardarCotejos Then
            actualizarCotejo()
        End If
        cargarlistado()
    End Sub

    ''' <summary>
    ''' Prints exactly what is on screen, so the printout follows the current filters. Columns 1 to
    ''' 5 are copied as displayed text, and the totals are passed as the text already shown in their
    ''' boxes.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click

        Dim dt As New DataTable("extrato")

        dt.Columns.Add("fecha")
        dt.Columns.Add("concepto")
        dt.Columns.Add("debe")
        dt.Columns.Add("haber")
        dt.Columns.Add("saldo")
        Dim dr As DataRow = dt.NewRow()

        For i = 0 To lvExtrato.Items.Count - 1
            dr = dt.NewRow()
            dr("fecha") = CStr(lvExtrato.Items(i).SubItems(1).Text)
            dr("concepto") = CStr(lvExtrato.Items(i).SubItems(2).Text)
            dr("debe") = CStr(lvExtrato.Items(i).SubItems(3).Text)
            dr("haber") = CStr(lvExtrato.Items(i).SubItems(4).Text)
            dr("saldo") = CStr(lvExtrato.Items(i).SubItems(5).Text)
            dt.Rows.Add(dr)
        Next

        extratoImprimir(dt, lbTitulo.Text, txttotalDebe.Text, txtTotalHaber.Text, txtTotalSaldo.Text, txtDesdeFecha.Text, txtHastaFecha.Text)


    End Sub
    ''' <summary>
    ''' Binds the activity combo and preselects the first row whose principal flag is true; when no
    ''' row has it, the combo keeps its default selection. The combo handler reloads only when the
    ''' combo has focus, so binding here does not trigger a reload.
    ''' </summary>
    Friend Sub cargarActividades(ByVal todos As Boolean)
        Dim dt As DataTable = modFunciones_comunes.cargarActividades(todos)
        txtActividad.DataSource = dt
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For i As Integer = 0 To dt.Rows.Count - 1
            If CBool(dt.Rows(i)("principal")) Then
                txtActividad.SelectedValue = dt.Rows(i)("id")
                Exit For
            End If
        Next


    End Sub

    ''' <summary>
    ''' Builds the same display table as the print action and writes it to a PDF file the user
    ''' picks. The suggested file name is the form caption. Cancelling the dialog returns before
    ''' anything is written.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim dt As New DataTable("extrato")
        Dim addr As String
        dt.Columns.Add("fecha")
        dt.Columns.Add("concepto")
        dt.Columns.Add("debe")
        dt.Columns.Add("haber")
        dt.Columns.Add("saldo")
        Dim dr As DataRow = dt.NewRow()

        For i = 0 To lvExtrato.Items.Count - 1
            dr = dt.NewRow()
            dr("fecha") = CStr(lvExtrato.Items(i).SubItems(1).Text)
            dr("concepto") = CStr(lvExtrato.Items(i).SubItems(2).Text)
            dr("debe") = CStr(lvExtrato.Items(i).SubItems(3).Text)
            dr("haber") = CStr(lvExtrato.Items(i).SubItems(4).Text)
            dr("saldo") = CStr(lvExtrato.Items(i).SubItems(5).Text)
            dt.Rows.Add(dr)
        Next
        With sfdPdf

            .Filter = " archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            .FileName = Me.Text
            If .ShowDialog() <> DialogResult.OK Then
                Return
            End If

            If sfdPdf.FileName <> "" Then
                addr = sfdPdf.FileName
            End If
        End With

        extratoPdf(dt, lbTitulo.Text, txttotalDebe.Text, txtTotalHaber.Text, txtTotalSaldo.Text, txtDesdeFecha.Text, txtHastaFecha.Text, addr)

    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        añadirAsiento()
    End Sub
    ''' <summary>
    ''' Opens the asiento editor for a new entry and reloads the list after it closes. What is
    ''' preloaded depends on the account and the selection.
    ''' </summary>
    Private Sub añadirAsiento()
        If guardarCotejos Then
            actualizarCotejo()
        End If

        With frmEditarAsiento
            .ejercicio = Convert.ToInt32(udEjercicio.Value)
            .cargarActividades(0)
            .txtActividad.SelectedValue = txtActividad.SelectedValue
            .cargarActividades(txtActividad.SelectedValue)
            .lbDestino.Text = "extrato_cuenta"
            ' When the title starts with 465, the selected entry's asiento is loaded as a template
            ' for a new one. The new one is dated on the last day of the month after the entry's
            ' month: 15/03 plus two months gives 15/05, then 01/05, and one day back gives 30/04.
            Dim esNominas As Boolean = lbTitulo.Text.Substring(0, 3) = "465"
            If esNominas = True Then
                ' With an empty list no branch prepares the editor, but the dialog below is still
                ' shown.
                If lvExtrato.Items.Count > 0 Then
                    Try
                        ' Any exception in this block, such as no selected item, falls back to an
                        ' empty Apunte form.
                        Dim idApunte As Integer = lvExtrato.SelectedItems(0).Text
                        Dim fechaAsiento As Date = lvExtrato.SelectedItems(0).SubItems(1).Text

                        fechaAsiento = CDate("01/" & Format(fechaAsiento.AddMonths(2), "MM/yyyy"))
                        fechaAsiento = fechaAsiento.AddDays(-1)

                        Dim idNomina As Integer = consultar("SELECT * FROM cont_apuntes WHERE id=" & idApunte & "", bdEmpresaServer).Rows(0).Item("idasiento")

                        .chBloqueo.Checked = False
                        .Text = "Nuevo asiento"
                        .ejercicio = fechaAsiento.Year
                        .cargarActividades(txtActividad.SelectedValue)
                        ' After the template asiento loads, the first control in the editor panel
                        ' is treated as frmAsientoNominas. Its asiento id is cleared so that
                        ' saving creates a new asiento instead of overwriting the template. Its
                        ' date is set as day and month only.
                        .cargarAsiento(idNomina, 0, False)

                        Dim frmAsiento As frmAsientoNominas
                        frmAsiento = .PnAsiento.Controls.Item(0)
                        frmAsiento.lbidAsiento.Text = ""
                        frmAsiento.txtFecha.Text = Format(fechaAsiento, "dd/MM")

                    Catch ex As Exception
                        .txtTipoDocumento.Text = "Apunte"
                        .cargarFormulario("Apunte")
                        .btnImportarExcel.Visible = True
                        .btnProcesos.Visible = True
                    End Try
                End If
            Else

                ' For other accounts, with no selection a blank Apunte form opens; with a
                ' selection the asiento of the selected apunte is loaded with the last argument
                ' True.
                If lvExtrato.SelectedItems.Count = 0 Then
                    .txtTipoDocumento.Text = "Apunte"
                    .cargarFormulario("Apunte")
                    .btnImportarExcel.Visible = True
                    .btnProcesos.Visible = True
                Else
                    Dim idApunte As Integer = lvExtrato.SelectedItems(0).Text
                    Dim idAsiento As Integer = consultar("SELECT * FROM cont_apuntes WHERE id=" & idApunte & "", bdEmpresaServer).Rows(0).Item("idasiento")

                    .Text = "Nuevo asiento"
                    .ejercicio = Convert.ToInt32(udEjercicio.Value)
                    .cargarActividades(txtActividad.SelectedValue)
                    .cargarAsiento(idAsiento, 0, True)
                End If
            End If


            .ShowDialog()
        End With
        cargarlistado()

    End Sub

    ''' <summary>
    ''' Only a selection the user makes reloads; the binding done in cargarActividades does not.
    ''' </summary>
    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If txtActividad.Focused = True Then
            If guardarCotejos Then
                actualizarCotejo()
            End If
            cargarlistado()
        End If
    End Sub
    ''' <summary>
    ''' Reacts to how many items are selected. With none, the matching panel is reset for write
    ''' users. With one, every item that shares its cotejo id is shown in bold. With several, the
    ''' selection is summed in tbCotejos and the panel shows whether it balances.
    ''' </summary>
    Private Sub lvExtrato_Click(sender As Object, e As EventArgs) Handles lvExtrato.Click

        Select Case True
            Case lvExtrato.SelectedIndices.Count = 0
                If permisoEscritura(1) Then
                    pnCotejado.Visible = False
                    lbCotejadoDebe.Text = ""
                    lbCotejadoHaber.Text = ""
                    lbCotejadoSaldo.Text = ""
                    tbCotejos.Rows.Clear()
                    btnCotejo.Text = "Cotejo Automatico"
                End If
            Case lvExtrato.SelectedIndices.Count = 1

                Dim fila As Integer
                fila = lvExtrato.SelectedIndices(0)
                pnCotejado.Visible = False
                lbCotejadoDebe.Text = ""
                lbCotejadoHaber.Text = ""
                lbCotejadoSaldo.Text = ""
                tbCotejos.Rows.Clear()
                ' Column 6 must be numeric text, which cargarListado always writes.
                btnCotejo.Visible = permisoEscritura(1)

                Dim idCotejo As Integer = lvExtrato.Items(fila).SubItems(6).Text

                If idCotejo <> 0 Then
                    Dim idCotejoFila As Integer

                    ' Bold marks the whole group that shares this cotejo id; an item whose cotejo
                    ' id is 0 does not change any fonts.
                    For j = 0 To lvExtrato.Items.Count - 1
                        idCotejoFila = lvExtrato.Items(j).SubItems(6).Text
                        If idCotejo = idCotejoFila Then
                            lvExtrato.Items(j).Font = New Font(lvExtrato.Font, FontStyle.Bold)
                        Else
                            lvExtrato.Items(j).Font = New Font(lvExtrato.Font, FontStyle.Regular)
                        End If
                    Next
                End If

            ' The panel becomes visible here, and that visibility is what makes cotejar match the
            ' selection instead of running automatic matching.
            Case lvExtrato.SelectedIndices.Count > 1
                pnCotejado.Visible = True
                tbCotejos.Rows.Clear()
                Dim dr = tbCotejos.NewRow()
                With lvExtrato
                    For i = 0 To .Items.Count - 1
                        If .Items(i).Selected Then
                            dr = tbCotejos.NewRow()
                            dr("id") = .Items(i).Text
                            ' Empty debe or haber cells are left DBNull, so the totals below skip
                            ' them.
                            If .Items(i).SubItems(3).Text <> "" Then
                                dr("debe") = .Items(i).SubItems(3).Text
                            End If
                            If .Items(i).SubItems(4).Text <> "" Then
                                dr("haber") = .Items(i).SubItems(4).Text
                            End If
                            tbCotejos.Rows.Add(dr)
                        End If
                    Next

                End With

                Dim totaldebe As Double
                Dim totalhaber As Double
                Dim totalsaldo As Double

                For i = 0 To tbCotejos.Rows.Count - 1
                    If Not IsDBNull(tbCotejos.Rows(i).Item("debe")) Then
                        totaldebe += tbCotejos.Rows(i).Item("debe")
                    End If
                    If Not IsDBNull(tbCotejos.Rows(i).Item("haber")) Then
                        totalhaber += tbCotejos.Rows(i).Item("haber")
                    End If

                Next

                ' The difference is rounded through its displayed format before the tolerance
                ' test.
                totalsaldo = FormatNumber((totaldebe - totalhaber), -1)

                lbCotejadoDebe.Text = FormatNumber(totaldebe, -1)
                lbCotejadoHaber.Text = FormatNumber(totalhaber, -1)
                lbCotejadoSaldo.Text = FormatNumber(totalsaldo, -1)
                ' A selection balances when debe minus haber lies within plus or minus 2. For
                ' example, debe 100 against haber 98.50 gives 1.50, so the panel turns green;
                ' against 97 it gives 3, so the panel turns red and the button is hidden.
                If totalsaldo >= -2 And totalsaldo <= 2 Then
                    pnCotejado.BackColor = Color.Lime
                    btnCotejo.Visible = True
                    btnCotejo.Text = "Cotejo Selección"
                Else
                    pnCotejado.BackColor = Color.Red
                    btnCotejo.Visible = False
                    btnCotejo.Text = "Cotejo Selección"

                End If

        End Select
    End Sub
    Private Sub lvExtrato_DoubleClick(sender As Object, e As EventArgs) Handles lvExtrato.DoubleClick
        modificarAsiento()
    End Sub
    ''' <summary>
    ''' Opens the asiento of the first selected apunte in the editor. Pending matches are saved
    ''' first because the list is rebuilt afterwards. The same row index is then reselected, which
    ''' may be a different entry if rows were added or removed.
    ''' </summary>
    Private Sub modificarAsiento()
        If lvExtrato.SelectedItems.Count <> 0 Then
            Dim fila As Integer
            fila = lvExtrato.SelectedIndices(0)

            Dim idApunte As Integer = lvExtrato.Items(fila).Text
            If guardarCotejos Then
                actualizarCotejo()
            End If

            Dim idAsiento As Integer = consultar("SELECT * FROM cont_apuntes WHERE id=" & idApunte & "", bdEmpresaServer).Rows(0).Item("idasiento")

            Dim frmAsiento = frmEditarAsiento
            With frmAsiento
                ' For write users, the lock box starts checked except on accounts whose title
                ' starts with 555, where the box is hidden instead.
                .chBloqueo.Visible = permisoEscritura(1)
                If permisoEscritura(1) Then
                    If lbTitulo.Text.Substring(0, 3) <> "555" Then
                        .chBloqueo.Checked = True
                    Else
                        .chBloqueo.Visible = False
                    End If

                End If
                .Text = "Modificar Asiento"
                .ejercicio = Convert.ToInt32(udEjercicio.Value)
                .cargarActividades(txtActividad.SelectedValue)
                .cargarAsiento(idAsiento, 0, False)
                .ShowDialog()
            End With
            cargarlistado()
            If fila < lvExtrato.Items.Count Then
                lvExtrato.EnsureVisible(fila)
                lvExtrato.Items(fila).Selected = True
            End If
        End If
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificarAsiento()

    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub
    ''' <summary>
    ''' Deletes the whole asiento of the selected apunte after the user confirms, then releases the
    ''' matches its apuntes took part in.
    ''' </summary>
    Private Sub eliminar()
        If guardarCotejos Then
            actualizarCotejo()
        End If
        If lvExtrato.SelectedItems.Count <> 0 Then
            Dim fila As Integer
            fila = lvExtrato.SelectedIndices(0)

            Dim idApunte As Integer = lvExtrato.Items(fila).Text

            ' All apuntes of the asiento are read before the delete, because their cotejo ids are
            ' needed afterwards.
            Dim dt As DataTable = consultar("SELECT * FROM cont_apuntes WHERE idasiento=(SELECT idasiento FROM cont_apuntes WHERE id=" & idApunte & ")", bdEmpresaServer)
            Dim idAsiento As Integer = dt.Rows(0).Item("idasiento")

            Dim b As Integer = MsgBox("¿Seguro que deseas eliminar el asiento seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pregunta")
            If b = MsgBoxResult.Yes Then

                execSql("DELETE FROM cont_asientos WHERE id=" & idAsiento & "", bdEmpresaServer)

                ' Each cotejo id is cleared on every apunte that carries it, so the partners of
                ' deleted entries go back to unmatched, even those outside the current filter.
                For i = 0 To dt.Rows.Count - 1
                    Dim idCotejo As Integer = dt.Rows(i).Item("idcontejo")
                    If idCotejo <> 0 Then
                        execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idCotejo & " ", bdEmpresaServer)
                    End If
                Next
                ' Clearing the list leaves nothing for the following actualizarCotejo to write
                ' back for the deleted rows.
                lvExtrato.Items.Clear()
            End If
            If guardarCotejos Then
                actualizarCotejo()
            End If
            cargarlistado()
            If fila < lvExtrato.Items.Count Then
                lvExtrato.EnsureVisible(fila)
                lvExtrato.Items(fila).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Before closing, pending matches are saved and the subaccount is marked as revisado. The form
    ''' is then disposed so its state is not reused.
    ''' </summary>
    Private Sub frmExtratoCuenta_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If guardarCotejos Then
            actualizarCotejo()
        End If

        execSql("UPDATE cont_subcuentas SET revisado=True WHERE id=" & lbIdCuenta.Text & " ", bdEmpresaServer)

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the cotejo id from column 6 of every listed item whose id is not 0. It also clears
    ''' the incidence and its notes on those apuntes, so a matched entry loses its incidence. Items
    ''' with id 0 are not written, so this never removes a match. With an empty list nothing happens
    ''' and guardarCotejos keeps its value.
    ''' </summary>
    Private Sub actualizarCotejo()
        With frmProgreso
            If lvExtrato.Items.Count > 0 Then
                .Show()
                ' progreso is called with indices 0 to Count-1, so the maximum is the last index.
                .pbProceso.Maximum = lvExtrato.Items.Count - 1

                For i = 0 To lvExtrato.Items.Count - 1
                    Dim idApunte As Integer = lvExtrato.Items(i).Text
                    Dim idCotejo As Integer = lvExtrato.Items(i).SubItems(6).Text
                    If idCotejo <> 0 Then
                        execSql("UPDATE cont_apuntes SET idcontejo=" & idCotejo & ", incidencia='', notasIncidencia=NULL   WHERE id=" & idApunte & "", bdEmpresaServer)
                    End If
                    .progreso(i)
                Next
                frmProgreso.Close()
                guardarCotejos = False
            End If

        End With
    End Sub

    ''' <summary>
    ''' After matching, the button stays visible only when IDLICENCIA equals 18.
    ''' </summary>
    Private Sub btnCotejo_Click(sender As Object, e As EventArgs) Handles btnCotejo.Click
        cotejar()
        If IDLICENCIA = 18 Then
            btnCotejo.Visible = True
        Else
            btnCotejo.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Has two modes. With the panel visible it matches the current selection and writes it at
    ''' once. Otherwise it pairs equal debits and credits in the list only and leaves them to be
    ''' saved later.
    ''' </summary>
    Private Sub cotejar()

        If lvExtrato.Items.Count <> 0 Then
            If pnCotejado.Visible = True Then
                Dim totalapuntes As Integer = lvExtrato.Items.Count - 1
                ' saldo is the rounded selection difference shown in the panel, at most 2 away
                ' from zero by the visibility rule in lvExtrato_Click.
                Dim saldo As Decimal = CDec(lbCotejadoSaldo.Text)
                Dim idCotejo As Integer = 0
                For Each Item As ListViewItem In lvExtrato.SelectedItems
                    ' The apunte id of the first selected item becomes the cotejo id of the whole
                    ' group.
                    If idCotejo = 0 Then
                        idCotejo = Item.Text
                    End If
                    Dim concepto As String = Item.SubItems(2).Text
                    Item.SubItems(6).Text = idCotejo
                    Item.ForeColor = Color.DarkGreen
                    Item.Selected = False

                    ' When a difference remains, the first selected item whose concept is not an
                    ' issued or received invoice or a LIQUIDO entry absorbs it. Its importe is
                    ' changed, and a new apunte for the difference is added to its asiento on the
                    ' first subaccount whose code starts with 555. Example: debe 100 against haber
                    ' 98.50 gives saldo 1.50, and the debe item becomes 100 - 1.50 = 98.50. A 1.50
                    ' apunte is inserted, and the group now balances.
                    If saldo <> 0 Then
                        If Not concepto?.StartsWith("Fact. Recibida nº") Then
                            If Not concepto?.StartsWith("Fact. Expedida nº") Then
                                If Not concepto?.StartsWith("LIQUIDO/") Then
                                    Dim idasiento As Integer = Item.SubItems(7).Text
                                    Dim debe As Decimal = If(Item.SubItems(3).Text <> "", Item.SubItems(3).Text, 0)
                                    Dim haber As Decimal = If(Item.SubItems(4).Text <> "", Item.SubItems(4).Text, 0)
                                    Dim resta = debe - haber
                                    resta += -saldo
                                    Dim idApunte As Integer = Item.Text
                                    execSql("UPDATE cont_apuntes SET importe='" & formatoDecimalDb(resta) & "' WHERE id=" & idApunte & "", bdEmpresaServer)
                                    execSql("INSERT INTO cont_apuntes ( idasiento, idsubcuenta,  concepto, importe) VALUES (" & idasiento & ", (SELECT id FROM cont_subcuentas WHERE subcuenta LIKE '555%' LIMIT 1),  '" & concepto.Replace("\", "\\").Replace("'", "''") & "', '" & formatoDecimalDb(saldo) & "') ", bdEmpresaServer)
                                    ' Setting saldo to 0 limits the adjustment to a single item.
                                    saldo = 0
                                End If
                            End If
                        End If

                    End If
                Next
                pnCotejado.Visible = False
                lbCotejadoDebe.Text = ""
                lbCotejadoHaber.Text = ""
                lbCotejadoSaldo.Text = ""
                btnCotejo.Visible = True
                btnCotejo.Text = "Cotejo Automatico"
                ' The new cotejo ids are written now instead of waiting for guardarCotejos, and
                ' the reload shows the adjusted importes.
                actualizarCotejo()
                cargarlistado()
            Else
                ' Each unmatched debit is paired with the first unmatched credit of exactly the
                ' same amount, and both get the debit item's apunte id as cotejo id. With debits
                ' 50, 50 and one credit 50, only the first debit is paired.
                With lvExtrato
                    For i = 0 To .Items.Count - 1
                        If .Items(i).SubItems(3).Text <> "" And .Items(i).SubItems(6).Text = 0 Then
                            Dim idAsiento As Integer = .Items(i).Text
                            Dim debe As Double = .Items(i).SubItems(3).Text
                            For j = 0 To .Items.Count - 1
                                If .Items(j).SubItems(4).Text <> "" And .Items(j).SubItems(6).Text = 0 Then
                                    Dim haber As Double = .Items(j).SubItems(4).Text
                                    If debe = haber Then
                                        .Items(i).SubItems(6).Text = idAsiento
                                        .Items(i).ForeColor = Color.DarkGreen
                                        .Items(j).SubItems(6).Text = idAsiento
                                        .Items(j).ForeColor = Color.DarkGreen
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    Next
                End With
                ' The pairs exist only in the list until actualizarCotejo runs.
                guardarCotejos = True

            End If


        End If
    End Sub

    ''' <summary>
    ''' On a user change, pending matches are saved, the matching panel is reset and the list is
    ''' reloaded with the new cotejo filter.
    ''' </summary>
    Private Sub cbCotejo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCotejo.SelectedIndexChanged
        If cbCotejo.Focused = True Then
            If guardarCotejos Then
                actualizarCotejo()
            End If
            pnCotejado.Visible = False
            lbCotejadoDebe.Text = ""
            lbCotejadoHaber.Text = ""
            lbCotejadoSaldo.Text = ""
            cargarlistado()
        End If
    End Sub

    ''' <summary>
    ''' Sets the permission array, shows the incidence checkbox and the search panel only when
    ''' IDLICENCIA equals 18, and hides write controls and write menu items for users without write
    ''' permission.
    ''' </summary>
    Private Sub frmExtratoCuenta_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Traducir permisos del usuario
        permisoEscritura = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), 1).Split(",")

        Dim admin() = traducirPermiso(RWUSUARIOACTIVO("permisoGeneral"), 1).Split(",")

        If IDLICENCIA = 18 Then
            chMostraIncidencias.Visible = True
            pnSeleciconApuntes.Visible = True
        End If
        ' Modificar los permisos de los botones
        btnAñadir.Visible = permisoEscritura(1)
        btnEliminar.Visible = permisoEscritura(1)
        btnCotejo.Visible = permisoEscritura(1)

        lvExtrato.ContextMenuStrip = cmsOpciones

        If permisoEscritura(1) = False Then
            BuscarCobroFacturaToolStripMenuItem.Visible = False
            BuscarPagoFacturaToolStripMenuItem.Visible = False
            LiquidarDeSaldoToolStripMenuItem.Visible = False
            SaldarPor570CajaToolStripMenuItem.Visible = False
            CambiarDeActividadToolStripMenuItem.Visible = False
            CambiarCuentaToolStripMenuItem.Visible = False
            ToolStripSeparator3.Visible = False
            IncidenciaToolStripMenuItem.Visible = False
        End If

        ' tbCotejos must exist before the first list click with several items selected.
        crearTablaCotejos()
    End Sub
    ''' <summary>
    ''' The columns are typed, so text amounts are converted on assignment and empty cells stay
    ''' DBNull.
    ''' </summary>
    Private Sub crearTablaCotejos()
        tbCotejos = New DataTable("cotejos")

        Dim cId As New DataColumn("id")
        cId.DataType = Type.GetType("System.Int32")
        tbCotejos.Columns.Add(cId)

        Dim cdebe As New DataColumn("debe")
        cdebe.DataType = Type.GetType("System.Decimal")
        tbCotejos.Columns.Add(cdebe)

        Dim chaber As New DataColumn("haber")
        chaber.DataType = Type.GetType("System.Decimal")
        tbCotejos.Columns.Add(chaber)

    End Sub

    ''' <summary>
    ''' Marks the current account as revisado and moves to the next account in lvListadoSubcuentas.
    ''' The account is marked even when there is no next one.
    ''' </summary>
    Private Sub btnCuentaPosterior_Click(sender As Object, e As EventArgs) Handles btnCuentaPosterior.Click
        If Not IsNothing(lvListadoSubcuentas) Then
            execSql("UPDATE cont_subcuentas SET revisado=True WHERE id=" & lbIdCuenta.Text & " ", bdEmpresaServer)

            If lvListadoSubcuentas.Items.Count > filaListadoSubcuentas + 1 Then
                filaListadoSubcuentas += 1
                pnCotejado.Visible = False
                lbCotejadoDebe.Text = ""
                lbCotejadoHaber.Text = ""
                lbCotejadoSaldo.Text = ""
                btnCotejo.Visible = permisoEscritura(1)
                btnCotejo.Text = "Cotejo Automatico"

                ' This must run before lbIdCuenta changes, because actualizarCotejo writes the
                ' cotejo ids of the list still on screen, which belongs to the previous account.
                If guardarCotejos Then
                    actualizarCotejo()
                End If

                lbIdCuenta.Text = lvListadoSubcuentas.Items(filaListadoSubcuentas).Text
                cargarlistado()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves to the previous account and marks the one being left as revisado. lbIdCuenta still
    ''' holds the old id when the update runs.
    ''' </summary>
    Private Sub btnCuentaAnterior_Click(sender As Object, e As EventArgs) Handles btnCuentaAnterior.Click
        If Not IsNothing(lvListadoSubcuentas) AndAlso filaListadoSubcuentas <> 0 Then
            filaListadoSubcuentas -= 1
            execSql("UPDATE cont_subcuentas SET revisado=True WHERE id=" & lbIdCuenta.Text & " ", bdEmpresaServer)
            pnCotejado.Visible = False
            lbCotejadoDebe.Text = ""
            lbCotejadoHaber.Text = ""
            lbCotejadoSaldo.Text = ""
            btnCotejo.Visible = permisoEscritura(1)
            btnCotejo.Text = "Cotejo Automatico"


            If guardarCotejos Then
                actualizarCotejo()
            End If

            lbIdCuenta.Text = lvListadoSubcuentas.Items(filaListadoSubcuentas).Text
            cargarlistado()
        End If
    End Sub

    ''' <summary>
    ''' For each selected entry, calls saldarPorCaja with the entry's asiento activity, account,
    ''' concept and signed amount, then reloads.
    ''' </summary>
    Private Sub SaldarPor570CajaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaldarPor570CajaToolStripMenuItem.Click
        If guardarCotejos Then
            actualizarCotejo()
        End If
        With frmProgreso
            .Show()
            ' Math.Max keeps the maximum at 0 when the list is empty.
            .pbProceso.Maximum = Math.Max(0, lvExtrato.Items.Count - 1)
            For i = 0 To lvExtrato.Items.Count - 1
                If lvExtrato.Items(i).Selected = True Then
                    Dim idApunte As Integer = lvExtrato.Items(i).Text
                    Dim dr As DataRow = consultar("SELECT cont_asientos.* FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id WHERE cont_apuntes.id=" & idApunte & "", bdEmpresaServer).Rows(0)
                    Dim fecha As Date = lvExtrato.Items(i).SubItems(1).Text
                    ' Entries from earlier years are settled on 1 January of the chosen exercise.
                    If fecha.Year < udEjercicio.Value Then
                        fecha = New Date(udEjercicio.Value, 1, 1)
                    End If
                    Dim idActividadOrigen As Integer = dr.Item("idactividad")
                    Dim idcuentaOrigen As Integer = lbIdCuenta.Text
                    Dim conceptoOrigen As String = lvExtrato.Items(i).SubItems(2).Text
                    Dim debeHaber = ""
                    ' Debits are passed as their displayed text and credits negated. For example,
                    ' a haber of 30 is passed as -30.
                    If lvExtrato.Items(i).SubItems(3).Text <> "" Then
                        debeHaber = lvExtrato.Items(i).SubItems(3).Text
                    End If

                    If lvExtrato.Items(i).SubItems(4).Text <> "" Then
                        debeHaber = -lvExtrato.Items(i).SubItems(4).Text
                    End If

                    saldarPorCaja(formatoFechaDb(CDate(fecha.ToShortDateString)), idActividadOrigen, idcuentaOrigen, conceptoOrigen, debeHaber, idApunte)


                End If
                .progreso(i)

            Next

            pnCotejado.Visible = False
            lbCotejadoDebe.Text = ""
            lbCotejadoHaber.Text = ""
            lbCotejadoSaldo.Text = ""
            btnCotejo.Visible = True
            btnCotejo.Text = "Cotejo Automatico"

            frmProgreso.Close()
            cargarlistado()
        End With
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts, for write users only. Ctrl+C runs cotejar with zero or several items
    ''' selected, or the collection search with exactly one. Ctrl+P runs the payment search, Ctrl+T
    ''' runs the account transfer and Delete runs deletion. Delete obeys the same visibility rule as
    ''' the delete button.
    ''' </summary>
    Private Sub funcionesCombinadas(sender As Object, e As KeyEventArgs) Handles btnCuentaPosterior.KeyDown, lvExtrato.KeyDown, btnCuentaAnterior.KeyDown
        If permisoEscritura(1) Then
            Select Case True
                Case e.Control And e.KeyCode = Keys.C

                    If lvExtrato.SelectedItems.Count = 0 OrElse lvExtrato.SelectedItems.Count > 1 Then
                        cotejar()
                    Else
                        buscarCobroFactura()
                    End If

                Case e.Control And e.KeyCode = Keys.P
                    buscarPagoFactura()
                Case e.Control And e.KeyCode = Keys.I
                    Select Case lbTitulo.Text.Substring(0, 3)
                        Case "400"
                            IncidenciaPagos()
                        Case "410"
                            IncidenciaPagos()
                        Case "440"
                            incidenciaCobros()
                        Case "430"
                            incidenciaCobros()
                        Case Else
                            incidenciaApunte()
                    End Select

                Case e.Control And e.KeyCode = Keys.T
                    cambiarCuenta()
                Case e.KeyCode = Keys.Delete
                    If btnEliminar.Visible = True Then
                        eliminar()
                    End If
            End Select


        End If
    End Sub

    ''' <summary>
    ''' Removes the whole match group of every selected entry from the database, including partners
    ''' outside the current filter, and then reloads.
    ''' </summary>
    Private Sub QuitarCotejoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitarCotejoToolStripMenuItem.Click
        If guardarCotejos Then
            actualizarCotejo()
        End If
        With frmProgreso
            .Show()
            .pbProceso.Maximum = Math.Max(0, lvExtrato.Items.Count - 1)

            For i = 0 To lvExtrato.Items.Count - 1
                If lvExtrato.Items(i).Selected = True Then
                    Dim idCotejo As Integer = lvExtrato.Items(i).SubItems(6).Text
                    If idCotejo <> 0 Then
                        execSql("UPDATE cont_apuntes SET idcontejo=0 WHERE idcontejo=" & idCotejo & " ", bdEmpresaServer)
                    End If
                End If
                .progreso(i)
            Next

            pnCotejado.Visible = False
            lbCotejadoDebe.Text = ""
            lbCotejadoHaber.Text = ""
            lbCotejadoSaldo.Text = ""
            btnCotejo.Visible = True
            btnCotejo.Text = "Cotejo Automatico"
            cargarlistado()
            .Close()
        End With
    End Sub

    Private Sub EditarToolStripMenuItem_Click(sender As Object, e As EventArgs)
        modificarAsiento()
    End Sub

    Private Sub CobroFacturasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CobroFacturasToolStripMenuItem.Click
        incidenciaCobros()
    End Sub
    ''' <summary>
    ''' Opens the incidence form with the list view itself and a default message chosen from the
    ''' first selected concept: issued invoices ask whether and how they were collected, and
    ''' anything else asks for a copy.
    ''' </summary>
    Private Sub incidenciaCobros()
        If lvExtrato.SelectedItems.Count <> 0 Then

            Dim fila As Integer
            fila = lvExtrato.SelectedIndices(0)
            Dim nombreConcepto As String

            nombreConcepto = lvExtrato.Items(fila).SubItems(2).Text
            If guardarCotejos Then
                actualizarCotejo()
            End If
            With frmExtratoCuentaIncidencia
                .lvExtrato = lvExtrato
                .lbIncidencias.Text = lvExtrato.SelectedItems.Count & " incidencias seleccionadas a notificar"
                If nombreConcepto.StartsWith("Fact. Expedida") Then
                    .txtMotivos.Text = ("Esta factura esta cobrada? como? cuando?")
                Else
                    .txtMotivos.Text = ("Factura no encontrada, necesito copia de esta factura emitida")
                End If
                .lbDestino.Text = "cobro_factura"
                .cargarConceptos()
                .ShowDialog()
            End With
            cargarlistado()
            If fila < lvExtrato.Items.Count Then
                lvExtrato.EnsureVisible(fila)
                lvExtrato.Items(fila).Selected = True
            End If
        End If
    End Sub

    Private Sub PagoFacturasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PagoFacturasToolStripMenuItem.Click
        IncidenciaPagos()
    End Sub
    ''' <summary>
    ''' Payment variant of the incidence form. The message is chosen by the account prefix, and 555
    ''' is tested before the broader first-digit 4 case. Other accounts get no default text from
    ''' here.
    ''' </summary>
    Private Sub IncidenciaPagos()
        If lvExtrato.SelectedItems.Count <> 0 Then
            If guardarCotejos Then
                actualizarCotejo()
            End If
            Dim fila As Integer
            fila = lvExtrato.SelectedIndices(0)
            With frmExtratoCuentaIncidencia
                .lvExtrato = lvExtrato
                .lbIncidencias.Text = lvExtrato.SelectedItems.Count & " incidencias seleccionadas a notificar"
                Select Case True
                    Case lbTitulo.Text.Substring(0, 3) = "555"
                        .txtMotivos.Text = ("Necesito las facturas correspondientes a este pago")
                    Case lbTitulo.Text.Substring(0, 1) = "4"
                        .txtMotivos.Text = ("Factura no encontrada, solicitar duplicado de factura recibida")
                End Select
                .lbDestino.Text = "pago_factura"
                .cargarConceptos()
                .ShowDialog()
            End With
            cargarlistado()
            If fila < lvExtrato.Items.Count Then
                lvExtrato.EnsureVisible(fila)
                lvExtrato.Items(fila).Selected = True
            End If
        End If
    End Sub

    Private Sub ApunteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApunteToolStripMenuItem.Click
        incidenciaApunte()
    End Sub
    ''' <summary>
    ''' Plain entry incidence. It sets the same default messages as payments but no destination and
    ''' no concept list.
    ''' </summary>
    Private Sub incidenciaApunte()
        If lvExtrato.SelectedItems.Count <> 0 Then
            If guardarCotejos Then
                actualizarCotejo()
            End If
            Dim fila As Integer
            fila = lvExtrato.SelectedIndices(0)
            With frmExtratoCuentaIncidencia
                .lvExtrato = lvExtrato
                .lbIncidencias.Text = lvExtrato.SelectedItems.Count & " incidencias seleccionadas a notificar"
                Select Case True
                    Case lbTitulo.Text.Substring(0, 3) = "555"
                        .txtMotivos.Text = ("Seleccione las facturas correspondientes a este pago")
                    Case lbTitulo.Text.Substring(0, 1) = "4"
                        .txtMotivos.Text = ("Factura no encontrada, solicitar duplicado")
                End Select
                .ShowDialog()
            End With
            cargarlistado()
            If fila < lvExtrato.Items.Count Then
                lvExtrato.EnsureVisible(fila)
                lvExtrato.Items(fila).Selected = True
            End If
        End If
    End Sub

    Private Sub CambiarCuentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarCuentaToolStripMenuItem.Click
        cambiarCuenta()
    End Sub
    ''' <summary>
    ''' Copies columns 0 to 4 of every selected entry into frmTraspasarACuenta. They are appended
    ''' after any items that list already has. After its dialog closes, the list is reloaded and the
    ''' matching panel reset.
    ''' </summary>
    Private Sub cambiarCuenta()
        If lvExtrato.SelectedItems.Count <> 0 Then
            If guardarCotejos Then
                actualizarCotejo()
            End If
            Dim fila As Integer
            fila = lvExtrato.SelectedIndices(0)
            With frmTraspasarACuenta
                .lbCuentaOrigen.Text = lbTitulo.Text
                For i As Integer = 0 To lvExtrato.Items.Count - 1
                    If lvExtrato.Items(i).Selected = True Then
                        Dim cont As Integer = .lvExtrato.Items.Count

                        .lvExtrato.Items.Add(lvExtrato.Items(i).Text)
                        .lvExtrato.Items(cont).SubItems.Add(lvExtrato.Items(i).SubItems(1).Text)
                        .lvExtrato.Items(cont).SubItems.Add(lvExtrato.Items(i).SubItems(2).Text)
                        .lvExtrato.Items(cont).SubItems.Add(lvExtrato.Items(i).SubItems(3).Text)
                        .lvExtrato.Items(cont).SubItems.Add(lvExtrato.Items(i).SubItems(4).Text)
                    End If
                Next

                .ShowDialog()
            End With
            cargarlistado()
            pnCotejado.Visible = False
            lbCotejadoDebe.Text = ""
            lbCotejadoHaber.Text = ""
            lbCotejadoSaldo.Text = ""
            btnCotejo.Visible = True
            btnCotejo.Text = "Cotejo Automatico"

            If fila < lvExtrato.Items.Count Then
                lvExtrato.EnsureVisible(fila)
                lvExtrato.Items(fila).Selected = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens a blank Apunte editor without the import and process buttons and reselects the first
    ''' selected row afterwards.
    ''' </summary>
    Private Sub LiquidarLaCuentaToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If guardarCotejos Then
            actualizarCotejo()
        End If

        Dim fila As Integer
        fila = lvExtrato.SelectedIndices(0)

        With frmEditarAsiento
            .ejercicio = Convert.ToInt32(udEjercicio.Value)
            .cargarActividades(0)
            .txtActividad.SelectedValue = txtActividad.SelectedValue
            .cargarActividades(txtActividad.SelectedValue)
            .lbDestino.Text = "extrato_cuenta"
            .txtTipoDocumento.Text = "Apunte"
            .cargarFormulario("Apunte")
            .btnImportarExcel.Visible = False
            .btnProcesos.Visible = False
            .ShowDialog()
        End With
        cargarlistado()
        If fila < lvExtrato.Items.Count Then
            lvExtrato.EnsureVisible(fila)
            lvExtrato.Items(fila).Selected = True
        End If


    End Sub

    Private Sub BuscarCobroFacturaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BuscarCobroFacturaToolStripMenuItem.Click
        buscarCobroFactura()
    End Sub
    ''' <summary>
    ''' Opens the collection form for the first selected apunte unless its concept is an issued or
    ''' received invoice. Only concepts longer than 14 characters are checked, so a concept of
    ''' exactly "Fact. Expedida" passes.
    ''' </summary>
    Private Sub buscarCobroFactura()
        Dim fila As Integer
        If lvExtrato.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If guardarCotejos Then
            actualizarCotejo()
        End If
        fila = lvExtrato.SelectedIndices(0)

        Dim idApunte As Integer = lvExtrato.Items(fila).Text
        Dim nombreConcepto As String

        nombreConcepto = lvExtrato.Items(fila).SubItems(2).Text
        If nombreConcepto.Length > 14 Then
            Select Case True
                Case nombreConcepto.Substring(0, 14) = "Fact. Expedida"
                    MsgBox("No se puede utilizar esta funcion cuando el apunte es Fact. Expedida", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
                Case nombreConcepto.Substring(0, 14) = "Fact. Recibida"
                    MsgBox("No se puede utilizar esta funcion cuando el apunte es Fact. Recibida", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
            End Select
        End If
        ' The join returns one row per apunte of the same asiento; the form is filled from the
        ' first row, so importe is that row's amount.
        Dim dt As DataTable = consultar("SELECT cont_apuntes.id, cont_asientos.fecha, CONCAT('(',cont_subcuentas.subcuenta,') ',cont_subcuentas.concepto) cuenta, cont_apuntes.concepto, contrapartida.importe, cont_apuntes.idasiento FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
                                        "JOIN cont_apuntes contrapartida ON cont_asientos.id=contrapartida.idasiento " &
                                        "JOIN cont_subcuentas ON contrapartida.idsubcuenta=cont_subcuentas.id " &
                                        "WHERE cont_apuntes.id=" & idApunte & "", bdEmpresaServer)

        With frmEditarIncidenciaCobroFacturas
            .lbId.Text = dt.Rows(0).Item("id")
            .lbFecha.Text = dt.Rows(0).Item("fecha")
            .lbConcepto.Text = dt.Rows(0).Item("concepto")
            Dim importe As Double = dt.Rows(0).Item("importe")
            .lbImporte.Text = FormatNumber(importe, -1)
            .lbImporteOrigen.Text = FormatNumber(importe, -1)

            .lbNotas.Text = ""
            .cargarActividades(True)
            .cargarFacturasPendientes()
            .btnIncidencia.Visible = True
            .lbSubcuentaOrigen.Text = subcuenta
            ' The form also receives the current account code and the asiento id for the
            ' collections it loads.
            .cargarCobros(dt.Rows(0).Item("idasiento"))
            .ShowDialog()

        End With

        cargarlistado()
        If fila < lvExtrato.Items.Count Then
            lvExtrato.EnsureVisible(fila)
            lvExtrato.Items(fila).Selected = True
        End If
    End Sub

    Private Sub BuscarPagoFacturaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BuscarPagoFacturaToolStripMenuItem.Click
        buscarPagoFactura()
    End Sub
    ''' <summary>
    ''' Opens the payment form for the first selected apunte, with the same invoice-concept refusal
    ''' as the collection search.
    ''' </summary>
    Private Sub buscarPagoFactura()
        Dim fila As Integer
        If lvExtrato.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If guardarCotejos Then
            actualizarCotejo()
        End If
        fila = lvExtrato.SelectedIndices(0)

        Dim idApunte As Integer = lvExtrato.Items(fila).Text
        Dim nombreConcepto As String

        nombreConcepto = lvExtrato.Items(fila).SubItems(2).Text
        Try
            Select Case True
                Case nombreConcepto.Substring(0, 14) = "Fact. Expedida"
                    MsgBox("No se puede utilizar esta funcion cuando el apunte es Fact. Expedida", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
                Case nombreConcepto.Substring(0, 14) = "Fact. Recibida"
                    MsgBox("No se puede utilizar esta funcion cuando el apunte es Fact. Recibida", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
            End Select
        Catch ex As Exception
            'no pasa nada, es posible que el contecto sea distinto a Expedida o Recibida por lo que hay que permitir buscarPagoFactura
        End Try


        Dim dt As DataTable = consultar("SELECT cont_apuntes.id, cont_asientos.fecha,  cont_subcuentas.id idSubCuenta, CONCAT('(',cont_subcuentas.subcuenta,') ',cont_subcuentas.concepto) cuenta, cont_apuntes.concepto, contrapartida.importe FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
                                        "JOIN cont_apuntes contrapartida ON cont_asientos.id=contrapartida.idasiento " &
                                        "JOIN cont_subcuentas ON contrapartida.idsubcuenta=cont_subcuentas.id " &
                                        "WHERE cont_apuntes.id=" & idApunte & "", bdEmpresaServer)

        With frmEditarIncidenciaPagoFacturas
            .lbId.Text = dt.Rows(0).Item("id")
            .lbFecha.Text = dt.Rows(0).Item("fecha")
            .lbConcepto.Text = dt.Rows(0).Item("concepto")
            .lbIdSubcuentaTesoreria.Text = dt.Rows(0).Item("idSubCuenta")
            Dim importe As Double = dt.Rows(0).Item("importe")
            ' On accounts starting with 555 the amount is shown with its sign reversed, so an
            ' importe of -200 appears as 200.
            If subcuenta.Substring(0, 3) = "555" Then
                importe = -importe
            End If
            .lbImporte.Text = FormatNumber(importe, -1)
            .lbImporteOrigen.Text = FormatNumber(importe, -1)

            .lbNotas.Text = ""
            .cargarActividades(True)
            .txtActividad.SelectedValue = txtActividad.SelectedValue

            .cargarFacturasPendientes()
            .btnIncidencia.Visible = True
            .ShowDialog()

        End With

        cargarlistado()
        If fila < lvExtrato.Items.Count Then
            lvExtrato.EnsureVisible(fila)
            lvExtrato.Items(fila).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Exports what the list shows to Excel. Dates and concepts are copied as text, while debe and
    ''' haber go into Decimal columns that stay DBNull when the cell is empty.
    ''' </summary>
    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        With frmProgreso
            .Show()
            .pbProceso.Maximum = lvExtrato.Items.Count

            Dim dt As New DataTable("registros")

            Dim cfecha As New DataColumn("fecha")
            cfecha.DataType = Type.GetType("System.String")
            dt.Columns.Add(cfecha)

            Dim cconcepto As New DataColumn("concepto")
            cconcepto.DataType = Type.GetType("System.String")
            dt.Columns.Add(cconcepto)

            Dim cdebe As New DataColumn("debe")
            cdebe.DataType = Type.GetType("System.Decimal")
            dt.Columns.Add(cdebe)

            Dim chaber As New DataColumn("haber")
            chaber.DataType = Type.GetType("System.Decimal")
            dt.Columns.Add(chaber)

            Dim dr As DataRow = dt.NewRow()

            With lvExtrato

                For i As Integer = 0 To .Items.Count - 1

                    dr = dt.NewRow()
                    dr("fecha") = .Items(i).SubItems(1).Text
                    dr("concepto") = .Items(i).SubItems(2).Text
                    If .Items(i).SubItems(3).Text <> "" Then
                        dr("debe") = .Items(i).SubItems(3).Text
                    End If
                    If .Items(i).SubItems(4).Text <> "" Then
                        dr("haber") = .Items(i).SubItems(4).Text
                    End If

                    dt.Rows.Add(dr)
                    frmProgreso.progreso(i)
                Next

            End With
            Dim desdeFecha As String = txtDesdeFecha.Text
            Dim hastaFecha As String = txtHastaFecha.Text
            ' The activity's display text and the title are passed for the sheet header, and the
            ' dates are passed as shown.
            modExtrato.exportarExcel(dt, txtActividad.Text, lbTitulo.Text, desdeFecha, hastaFecha)

            frmProgreso.Close()

        End With
    End Sub

    ''' <summary>
    ''' Hands the list view to the activity change form and reloads after the dialog closes.
    ''' </summary>
    Private Sub CambiarDeActividadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarDeActividadToolStripMenuItem.Click
        If guardarCotejos Then
            actualizarCotejo()
        End If
        With frmCambiarActividadExtrato
            .cargarActividades()
            .lv = lvExtrato
            .ShowDialog()
        End With
        cargarlistado()
    End Sub

    ''' <summary>
    ''' Pending matches are saved before the list is reloaded with or without incidents.
    ''' </summary>
    Private Sub chMostraIncidencias_Click(sender As Object, e As EventArgs) Handles chMostraIncidencias.Click
        If guardarCotejos Then
            actualizarCotejo()

        End If

        cargarlistado()
    End Sub

    ''' <summary>
    ''' Needs a selected row with a running balance. It opens the liquidation form with that balance
    ''' as the amount, the row's date, the current account and activity, and a subaccount prefilled
    ''' by formatoCuentaContable("57").
    ''' </summary>
    Private Sub LiquidarDeSaldoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LiquidarDeSaldoToolStripMenuItem.Click
        If lvExtrato.SelectedItems.Count = 0 Then
        Else

            Dim fila As Integer
            fila = lvExtrato.SelectedIndices(0)
            If lvExtrato.Items(fila).SubItems(5).Text = "" Then
            Else


                Dim saldoAnterior As Double = lvExtrato.Items(fila).SubItems(5).Text

                Dim fecha As Date = lvExtrato.Items(fila).SubItems(1).Text

                ' As when settling by cash, a date from an earlier year becomes 1 January of the
                ' exercise; the form receives day and month and the year separately.
                If fecha.Year < udEjercicio.Value Then
                    fecha = New Date(udEjercicio.Value, 1, 1)

                End If

                If guardarCotejos Then
                    actualizarCotejo()
                End If
                With frmLiquidarSaldoContable
                    .txtFecha.Text = Format(fecha, "dd/MM")
                    .lbejercicio.Text = "/" & fecha.Year
                    .lbIdCuenta.Text = lbIdCuenta.Text
                    .lbIdActividad.Text = txtActividad.SelectedValue
                    .txtSubCuenta.Text = formatoCuentaContable("57")
                    .cargarCuenta()
                    .txtImporte.Text = FormatNumber(saldoAnterior, -1)
                    .ShowDialog()
                    cargarlistado()

                End With

            End If
        End If

    End Sub

    ''' <summary>
    ''' Fires once typing pauses, because every keystroke restarts the timer; it stops itself so the
    ''' selection runs once per pause.
    ''' </summary>
    Private Sub tmSeleccionApuntes_Tick(sender As Object, e As EventArgs) Handles tmSeleccionApuntes.Tick
        tmSeleccionApuntes.Stop()
        seleccionarApuntes()
    End Sub
    ''' <summary>
    ''' Selects every entry whose concept contains the typed text, ignoring case; empty text selects
    ''' every entry.
    ''' </summary>
    Private Sub seleccionarApuntes()
        Dim apuntesString As String = txtSeleccionApuntes.Text.Trim.ToLower
        For Each it As ListViewItem In lvExtrato.Items
            it.Selected = False
            If it.SubItems(2).Text.ToLower.Contains(apuntesString) Then
                it.Selected = True
            End If
        Next
    End Sub
    Private Sub txtSeleccionApuntes_TextChanged(sender As Object, e As EventArgs) Handles txtSeleccionApuntes.TextChanged
        tmSeleccionApuntes.Stop()
        tmSeleccionApuntes.Start()
    End Sub

    ''' <summary>
    ''' When the company setting bloquearCotejados is on, the delete button hides while the first
    ''' selected entry is matched. Users without write permission are not affected, since Load
    ''' already hid the button for them.
    ''' </summary>
    Private Sub lvExtrato_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvExtrato.SelectedIndexChanged
        If lvExtrato.SelectedItems.Count <> 0 AndAlso permisoEscritura(1) Then
            Dim idCotejo As Integer = lvExtrato.SelectedItems(0).SubItems(6).Text
            If RWEMPRESA("bloquearCotejados") AndAlso idCotejo <> 0 Then
                btnEliminar.Visible = False
            Else
                btnEliminar.Visible = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same shortcuts as on the list, so the user can select entries by text and act on them
    ''' without leaving the search box.
    ''' </summary>
    Private Sub txtSeleccionApuntes_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSeleccionApuntes.KeyDown
        If permisoEscritura(1) Then
            Select Case True
                Case e.Control And e.KeyCode = Keys.C

                    If lvExtrato.SelectedItems.Count = 0 OrElse lvExtrato.SelectedItems.Count > 1 Then
                        cotejar()
                    Else
                        buscarCobroFactura()
                    End If

                Case e.Control And e.KeyCode = Keys.P
                    buscarPagoFactura()
                Case e.Control And e.KeyCode = Keys.I
                    Select Case lbTitulo.Text.Substring(0, 3)
                        Case "400"
                            IncidenciaPagos()
                        Case "410"
                            IncidenciaPagos()
                        Case "440"
                            incidenciaCobros()
                        Case "430"
                            incidenciaCobros()
                        Case Else
                            incidenciaApunte()
                    End Select

                Case e.Control And e.KeyCode = Keys.T
                    cambiarCuenta()
                Case e.KeyCode = Keys.Delete
                    If btnEliminar.Visible = True Then
                        eliminar()
                    End If
            End Select


        End If
    End Sub
End Class
