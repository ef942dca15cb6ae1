''' <summary>
''' Edits one fixed asset (subaccount, description, nature, start date, periodicity, amount and
''' yearly percentage) and builds its depreciation schedule in lvListado, whose subitems 1 to 4 hold
''' period end date, percentage, amount and remaining value. cargarInmobilizado fills the fields
''' from the record whose id is in lbId and then calls calcular. Edits to the amount, date or
''' periodicity rerun calcular at once, while percentage edits are delayed through calculationTimer.
''' On accept the asset row is inserted or updated, its stored schedule is deleted and rewritten
''' from the list, and enviarDatos passes the id back to the owner form. The same list rows feed
''' printing, PDF and Excel export, and tbInmobilizado, assigned from outside, drives previous/next
''' navigation by id.
''' </summary>
Public Class frmEditarInmobilizado
    ''' <summary>
    ''' Must be assigned, with an "id" column, before the previous/next buttons are used; its row
    ''' order defines which asset counts as previous or next.
    ''' </summary>
    Friend tbInmobilizado As DataTable
    ''' <summary>
    ''' lbId.Text must already hold a numeric id, because CInt converts it into the WHERE clause;
    ''' the join with cont_subcuentas supplies the subaccount code and concept shown beside the id.
    ''' </summary>
    Friend Sub cargarInmobilizado()

        Dim tbl As DataTable = consultar("SELECT * FROM cont_inmobilizado JOIN cont_subcuentas on cont_inmobilizado.idsubcuenta=cont_subcuentas.id WHERE cont_inmobilizado.id=" & CInt(Me.lbId.Text) & "", bdEmpresaServer)

        If tbl.Rows.Count > 0 Then

            lbIdSubcuenta.Text = tbl.Rows(0).Item("idsubcuenta")
            txtSubcuenta.Text = tbl.Rows(0).Item("subcuenta")
            txtConceptoCuenta.Text = tbl.Rows(0).Item("concepto")
            txtDescripcion.Text = tbl.Rows(0).Item("descripcion")
            txtNaturaleza.Text = tbl.Rows(0).Item("naturaleza")
            txtFecha.Text = tbl.Rows(0).Item("fechainicio")
            txtPeriodicidad.Text = tbl.Rows(0).Item("periodicidad")
            ' Amount and percentage are shown through FormatNumber, and calcular later reads this
            ' formatted text back with Double.Parse.
            txtImporte.Text = FormatNumber(tbl.Rows(0).Item("importe"))
            txtPorcentaje.Text = FormatNumber(tbl.Rows(0).Item("porcentaje"))


        End If
        ' Runs even when no row was found, so the schedule is rebuilt from whatever the fields
        ' hold at that moment.
        calcular()
    End Sub
    Private Sub txtSubcuenta_LostFocus(sender As Object, e As EventArgs) Handles txtSubcuenta.LostFocus

        If txtSubcuenta.Text <> "" Then
            ' The typed code is normalised by formatoCuentaContable before lookup, so the prefix
            ' test in cargarSubcuenta sees the formatted code.
            txtSubcuenta.Text = formatoCuentaContable(txtSubcuenta.Text)
            cargarSubcuenta()
        End If

    End Sub

    ''' <summary>
    ''' A Nothing result from modContabilidad.cargarSubcuenta means the code is unknown;
    ''' lbIdSubcuenta is filled only by a successful lookup or a record load, and btnAceptar relies
    ''' on that label.
    ''' </summary>
    Friend Sub cargarSubcuenta()
        Dim sbce As SubCuenta

        If txtSubcuenta.Text <> "" Then
            sbce = modContabilidad.cargarSubcuenta(txtSubcuenta.Text)

            If Not IsNothing(sbce) Then
                lbIdSubcuenta.Text = sbce.Id
                txtConceptoCuenta.Text = sbce.ConceptoSubcuenta

                ' Substring(0, 2) needs a code of at least two characters; prefixes 20, 21 and 22
                ' set the nature, and any other prefix leaves txtNaturaleza as it was.
                Select Case txtSubcuenta.Text.Substring(0, 2)
                    Case "20"
                        txtNaturaleza.Text = "Inmovilizado intangible"
                    Case "21"
                        txtNaturaleza.Text = "Inmovilizado material"
                    Case "22"
                        txtNaturaleza.Text = "Inversiones inmobiliarias"
                End Select

            Else
                ' After the create dialog closes the lookup is repeated, and only the id and
                ' concept are filled in on this path; the nature text is set only in the branch
                ' above.
                If MsgBox("Cuenta no encontrada, ¿Desea crearla?", vbInformation + vbYesNo, "Aviso") = vbYes Then
                    With frmEditarSubCuenta
                        .txtSubCuenta.Text = txtSubcuenta.Text
                        .ShowDialog()
                        sbce = modContabilidad.cargarSubcuenta(txtSubcuenta.Text)
                        If Not IsNothing(sbce) Then
                            lbIdSubcuenta.Text = sbce.Id
                            txtConceptoCuenta.Text = sbce.ConceptoSubcuenta
                        End If
                    End With
                End If
            End If
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged

    End Sub

    Private Sub txtDescripcion_GotFocus(sender As Object, e As EventArgs) Handles txtDescripcion.GotFocus
        ' Defaults the description to the account concept only when it is empty, so a typed
        ' description is never replaced.
        If txtDescripcion.Text = "" Then txtDescripcion.Text = txtConceptoCuenta.Text
    End Sub

    ''' <summary>
    ''' Enter is swallowed, '.' is replaced by a ',' sent through SendKeys, and any key not in the
    ''' digit, separator, minus or backspace (Chr(8)) set is discarded by overwriting e.KeyChar; '.'
    ''' passes the InStr test, so Handled alone stops it.
    ''' </summary>
    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporte.KeyPress
        If e.KeyChar = Chr(13) Then e.Handled = True
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub txtPorcentaje_TextChanged(sender As Object, e As EventArgs) Handles txtPorcentaje.TextChanged

        ' Stop followed by Start resets the 500 ms countdown on each keystroke, so calcular runs
        ' once after typing pauses instead of on every character.
        If txtImporte.Text = "" Or txtPorcentaje.Text = "" Then
            lvListado.Items.Clear()
        Else
            calculationTimer.Stop()
            calculationTimer.Start()
        End If


    End Sub

    ''' <summary>
    ''' Each period's charge is importe * rate / 100, capped at the remaining value. While the
    ''' period end is in the start year, the rate is prorated by days over a 360-day year; later
    ''' years use the full rate for ANUAL, a quarter for TRIMESTRAL and a twelfth for MENSUAL.
    ''' Example, ANUAL, 1000 at 10% from 01/07: 184 days give 5.11% and 51.11, then 100 per year for
    ''' nine years, and a final row capped at 48.89.
    ''' </summary>
    Friend Sub calcular()

        If txtImporte.Text = "" Or txtPorcentaje.Text = "" Then
            lvListado.Items.Clear()
            Return
        End If

        ' Empty amount or percentage is handled above, but txtFecha must also hold a date
        ' Date.Parse accepts; amount and percentage are parsed in the current culture, matching
        ' the comma typed by the KeyPress handlers.
        Dim importe As Double = Double.Parse(txtImporte.Text)
        Dim fecha As Date = Date.Parse(txtFecha.Text)
        Dim periodicidad As String = txtPeriodicidad.Text
        Dim porcentaje As Double = Double.Parse(txtPorcentaje.Text)
        Dim amortizacion As Double
        Dim pendiente As Double = importe

        Dim fechaFin, fechaAux As Date
        Dim dias_fecha As Integer
        Dim importe_anual As Double

        Dim trimestre As Integer
        Dim nuevoMes As Integer

        Dim anterior As Integer

        lvListado.Items.Clear()

        ' A zero percentage leaves the list empty, which btnAceptar then refuses to save.
        If porcentaje <> 0 Then

            fechaAux = fecha

            Do While pendiente > 0

                ' The test compares years, not periods, so in TRIMESTRAL and MENSUAL every period
                ' ending in the start year takes this prorating branch, with days always counted
                ' from the start date.
                If fechaAux.Year = fecha.Year Then

                    Select Case periodicidad

                        Case "ANUAL"
                            ' Days run from the start date to 31 December inclusive, hence the +1;
                            ' 1 July gives 183 + 1 = 184.
                            dias_fecha = DateDiff(DateInterval.Day, fecha, New Date(fecha.Year, 12, 31)) + 1
                            porcentaje = (Double.Parse(txtPorcentaje.Text) / 360) * dias_fecha
                            amortizacion = importe * (porcentaje / 100)
                            fechaAux = New Date(fechaAux.Year, "12", "31")
                        Case "TRIMESTRAL"
                            anterior = fechaAux.Month

                            ' Moves fechaAux to the last day of its quarter; for quarters after
                            ' the first, fechaAux is already a quarter end, so it stays put.
                            If anterior >= 1 And anterior <= 3 Then
                                nuevoMes = 3
                                fechaAux = New Date(fechaAux.Year, nuevoMes, Date.DaysInMonth(fechaAux.Year, nuevoMes))
                            ElseIf anterior >= 4 And anterior <= 6 Then
                                nuevoMes = 6
                                fechaAux = New Date(fechaAux.Year, nuevoMes, Date.DaysInMonth(fechaAux.Year, nuevoMes))
                            ElseIf anterior >= 7 And anterior <= 9 Then
                                nuevoMes = 9
                                fechaAux = New Date(fechaAux.Year, nuevoMes, Date.DaysInMonth(fechaAux.Year, nuevoMes))
                            ElseIf anterior >= 10 And anterior <= 12 Then
                                fechaAux = New Date(fechaAux.Year, 12, 31)
                            End If

                            ' Start 15 Feb (non-leap year): 44 + 1 = 45 days to 31 March, giving
                            ' rate / 360 * 45, one eighth of the yearly rate.
                            trimestre = DateDiff(DateInterval.Day, fecha, fechaAux) + 1
                            porcentaje = (Double.Parse(txtPorcentaje.Text) / 360) * trimestre
                            'Limitar la amortización del trimestre si la fecha inicio es mayor del mes 1 del trimestre
                            If trimestre > 90 Then porcentaje = Double.Parse(txtPorcentaje.Text) / 4
                            amortizacion = importe * (porcentaje / 100)

                        Case "MENSUAL"
                            fechaAux = New Date(fechaAux.Year, fechaAux.Month, Date.DaysInMonth(fechaAux.Year, fechaAux.Month))
                            ' From 15 January, January counts 17 days (rate / 360 * 17); from
                            ' February onwards the count passes 30 days and the cap gives rate /
                            ' 12.
                            dias_fecha = DateDiff(DateInterval.Day, fecha, fechaAux) + 1
                            porcentaje = (Double.Parse(txtPorcentaje.Text) / 360) * dias_fecha
                            If dias_fecha > 30 Then porcentaje = Double.Parse(txtPorcentaje.Text) / 12
                            amortizacion = importe * (porcentaje / 100)
                    End Select

                Else

                    Select Case periodicidad
                        Case "ANUAL"
                            ' Full years keep the 31 December date, so each later row is a whole
                            ' year at the full rate.
                            porcentaje = Double.Parse(txtPorcentaje.Text)
                            amortizacion = importe * (porcentaje / 100)
                            fechaAux = New Date(fechaAux.Year, "12", "31")
                        Case "TRIMESTRAL"
                            porcentaje = Double.Parse(txtPorcentaje.Text) / 4
                            amortizacion = importe * (porcentaje / 100)
                        Case "MENSUAL"
                            porcentaje = Double.Parse(txtPorcentaje.Text) / 12
                            amortizacion = importe * (porcentaje / 100)

                    End Select

                End If

                ' Ends the loop when no positive charge is produced, as with a negative
                ' percentage; an unmatched periodicity leaves amortizacion at 0 on the first pass,
                ' so the list stays empty.
                If amortizacion <= 0 Then Exit Do

                ' The cap makes the last row take exactly the remainder, while the percentage
                ' column still shows the uncapped rate.
                If amortizacion > pendiente Then amortizacion = pendiente
                pendiente = pendiente - amortizacion

                With lvListado

                    ' Column 0 is a placeholder "0"; the order of the four subitems added next is
                    ' what saving and all exports read by index.
                    .Items.Add(0)
                    .Items(.Items.Count - 1).SubItems.Add(Format(fechaAux, "dd/MM/yyyy"))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(porcentaje))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(amortizacion))
                    .Items(.Items.Count - 1).SubItems.Add(FormatNumber(pendiente))

                End With

                ' Stops right after the row that brings the remaining value to zero, without
                ' advancing the date.
                If pendiente <= 0 Then Exit Do

                Select Case periodicidad
                    Case "ANUAL"
                        fechaAux = fechaAux.AddYears(1)
                    Case "TRIMESTRAL"
                        Select Case fechaAux.Month
                            Case 1 To 3
                                ' CDate reads these strings in the current culture; with day-first
                                ' order "01/07" is 1 July, and the day before is 30 June, the end
                                ' of the next quarter.
                                fechaAux = CDate("01/07/" & fechaAux.Year).AddDays(-1)
                            Case 4 To 6
                                fechaAux = CDate("01/10/" & fechaAux.Year).AddDays(-1)
                            Case 7 To 9
                                fechaAux = CDate("01/01/" & fechaAux.Year + 1).AddDays(-1)
                            Case 10 To 12
                                fechaAux = CDate("01/04/" & fechaAux.Year + 1).AddDays(-1)
                        End Select
                    Case "MENSUAL"
                        ' AddMonths clamps to the target month's length, so 31 January becomes 28
                        ' or 29 February.
                        fechaAux = fechaAux.AddMonths(1)
                End Select

            Loop

        End If

    End Sub

    Private Sub txtFecha_LostFocus(sender As Object, e As EventArgs) Handles txtFecha.LostFocus
        ' The date is normalised by formatoCortoFecha, given the current year as second argument,
        ' before the schedule is rebuilt from it.
        txtFecha.Text = formatoCortoFecha(txtFecha.Text, Date.Now.Year)
        If txtImporte.Text = "" Or txtPorcentaje.Text = "" Then
            lvListado.Items.Clear()
        Else
            calcular()
        End If
    End Sub

    Private Sub txtPeriodicidad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtPeriodicidad.SelectedIndexChanged
        ' Only changes made while the combo has focus recalculate here; cargarInmobilizado calls
        ' calcular itself after loading.
        If txtPeriodicidad.Focused Then
            calcular()
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        ' Antes de guardar nada comprobamos que esta todo correcto
        If lbIdSubcuenta.Text = "" Then
            MsgBox("Seleccione la subcuenta", vbInformation, "Aviso")
            txtSubcuenta.Focus()
            Return
        ElseIf txtDescripcion.Text = "" Then
            MsgBox("Debe poner la descripción del inmovilizado", vbInformation, "Aviso")
            txtDescripcion.Focus()
            Return
        End If

        ' The schedule must exist, since it is what gets stored below; an empty list usually means
        ' a zero percentage or a missing amount.
        If lvListado.Items.Count = 0 Then
            MsgBox("No existe plan de amortizacion", vbInformation, "Aviso")
            Return
        End If

        ' An empty lbId marks a new asset; after the insert, lbId takes the highest id in
        ' cont_inmobilizado, and the schedule rows below are keyed by it.
        If lbId.Text = "" Then
            execSql("INSERT INTO cont_inmobilizado (idsubcuenta, descripcion, naturaleza, fechainicio, periodicidad, importe, porcentaje) VALUES (" & CInt(lbIdSubcuenta.Text) & ", '" & txtDescripcion.Text.Replace("'", "''") & "', '" & textoSql(txtNaturaleza.Text) & "', '" & textoSql(formatoFechaDb(txtFecha.Text)) & "', '" & textoSql(txtPeriodicidad.Text) & "', '" & textoSql(formatoDecimalDb(txtImporte.Text)) & "', '" & textoSql(formatoDecimalDb(txtPorcentaje.Text)) & "') ", bdEmpresaServer)
            lbId.Text = consultar("SELECT Max(Id) AS MaxDeId FROM cont_inmobilizado", bdEmpresaServer).Rows(0).Item("MaxDeId")
        Else
            execSql("UPDATE cont_inmobilizado SET idsubcuenta=" & CInt(lbIdSubcuenta.Text) & ", descripcion='" & txtDescripcion.Text.Replace("'", "''") & "', naturaleza='" & textoSql(txtNaturaleza.Text) & "', fechainicio='" & textoSql(formatoFechaDb(txtFecha.Text)) & "', periodicidad='" & textoSql(txtPeriodicidad.Text) & "', importe='" & textoSql(formatoDecimalDb(txtImporte.Text)) & "', porcentaje='" & textoSql(formatoDecimalDb(txtPorcentaje.Text)) & "' WHERE id=" & CInt(Me.lbId.Text) & "", bdEmpresaServer)
        End If

        ' All stored schedule rows for the asset are deleted and then rewritten from the list, so
        ' the saved plan matches what was on screen; the remaining-value column is not stored.
        execSql("DELETE FROM cont_inmobilizadoamortizacion WHERE idinmobilizado=" & CInt(lbId.Text) & "", bdEmpresaServer)

        With lvListado

            For i As Integer = 0 To .Items.Count - 1
                execSql("INSERT INTO cont_inmobilizadoamortizacion (idinmobilizado, fecha, porcentaje, importe) VALUES (" & CInt(lbId.Text) & ", '" & textoSql(formatoFechaDb(.Items(i).SubItems(1).Text)) & "', '" & textoSql(formatoDecimalDb(.Items(i).SubItems(2).Text)) & "', '" & textoSql(formatoDecimalDb(.Items(i).SubItems(3).Text)) & "') ", bdEmpresaServer)
            Next

        End With

        ' enviarDatos may already close the form, and Dispose follows in every case, so nothing
        ' may use the form after this.
        enviarDatos()
        Me.Dispose()
    End Sub

    Private Function textoSql(valor As String) As String
        ' Doubles each apostrophe so the value can sit inside a single-quoted SQL literal.
        Return valor.Replace("'", "''")
    End Function
    Private Sub enviarDatos()
        ' lbDestino names the caller; each case casts Owner to that caller's form type and writes
        ' the id into one of its four labels, so Owner must be of the type the case expects. An
        ' unmatched value does nothing here.
        Select Case lbDestino.Text
            Case "asientoImpuestos1"
                CType(Me.Owner, frmAsientoImpuestos).lbIdBienInversion1.Text = lbId.Text
                Me.Close()
            Case "asientoImpuestos2"
                CType(Me.Owner, frmAsientoImpuestos).lbIdBienInversion2.Text = lbId.Text
                Me.Close()
            Case "asientoImpuestos3"
                CType(Me.Owner, frmAsientoImpuestos).lbIdBienInversion3.Text = lbId.Text
                Me.Close()
            Case "asientoImpuestos4"
                CType(Me.Owner, frmAsientoImpuestos).lbIdBienInversion4.Text = lbId.Text
                Me.Close()
            Case "asientoInterpreteImpuestos1"
                CType(Me.Owner, frmEditarAsientoInterprete).lbIdBienInversion1.Text = lbId.Text
                Me.Close()
            Case "asientoInterpreteImpuestos2"
                CType(Me.Owner, frmEditarAsientoInterprete).lbIdBienInversion2.Text = lbId.Text
                Me.Close()
            Case "asientoInterpreteImpuestos3"
                CType(Me.Owner, frmEditarAsientoInterprete).lbIdBienInversion3.Text = lbId.Text
                Me.Close()
            Case "asientoInterpreteImpuestos4"
                CType(Me.Owner, frmEditarAsientoInterprete).lbIdBienInversion4.Text = lbId.Text
                Me.Close()
            Case "listadoInmovilizado"
                Me.Dispose()
        End Select
    End Sub

    Private Sub txtImporte_TextChanged(sender As Object, e As EventArgs) Handles txtImporte.TextChanged
        ' Unlike the percentage, amount edits recalculate at once, and the reformatting in
        ' txtImporte_LostFocus fires this again.
        If txtImporte.Text = "" Or txtPorcentaje.Text = "" Then
            lvListado.Items.Clear()
        Else
            calcular()
        End If
    End Sub

    Private Sub btnBuscarSubcuenta_Click(sender As Object, e As EventArgs) Handles btnBuscarSubcuenta.Click
        buscarSubCuenta()
    End Sub

    Private Sub txtSubcuenta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSubcuenta.KeyDown

        Select Case e.KeyCode
            Case Keys.F4
                buscarSubCuenta()
        End Select

    End Sub

    ''' <summary>
    ''' Opens the subaccount list modally as an owned form, set to a content search for "2" in the
    ''' current year; once it closes, cargarSubcuenta re-resolves whatever code txtSubcuenta then
    ''' holds.
    ''' </summary>
    Private Sub buscarSubCuenta()

        Dim str As String = ""

        Const dest As String = "inmobilizado"

        Const tipoBusqueda As String = "contenido"

        Const txtBusca As String = "2"
        Const lb As String = ""

        Const MODAL As Boolean = True
        Dim frm As New frmListadoSubCuentas()

        With frm
            .lbdestino.Text = dest
            .udEjercicio.Value = DateTime.Now.Year
            .txtTipoBusqueda.Text = tipoBusqueda
            .txtbusca.Text = txtBusca
            .cargarActividades(MODAL)
            .txtActividad.SelectedValue = 0
            .strCuenta = str
            .cargarListado()

            Me.AddOwnedForm(frm)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
        End With

        cargarSubcuenta()


    End Sub

    Private Sub txtPorcentaje_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPorcentaje.KeyPress

        ' Same filtering as the amount field, except that Enter is not swallowed here.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")

        End If
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If

    End Sub

    Private Sub frmEditarInmobilizado_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close keeps no instance of the form alive between openings.
        Me.Dispose()
    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        Dim cuenta As String
        Dim tbDatos As DataTable

        'Asignamos a varible los datos del input..
        cuenta = "(" & txtSubcuenta.Text & ") " & txtConceptoCuenta.Text

        'Pasamos a un datatable lso datos del listview...
        tbDatos = New DataTable("plan")

        Dim myDatacolumn As DataColumn = New DataColumn("año")
        myDatacolumn.DataType = Type.GetType("System.String")

        tbDatos.Columns.Add(myDatacolumn)

        myDatacolumn = New DataColumn("coeficiente")
        myDatacolumn.DataType = Type.GetType("System.Decimal")

        tbDatos.Columns.Add(myDatacolumn)

        myDatacolumn = New DataColumn("amortizacion")
        myDatacolumn.DataType = Type.GetType("System.Decimal")

        tbDatos.Columns.Add(myDatacolumn)

        myDatacolumn = New DataColumn("pendiente")
        myDatacolumn.DataType = Type.GetType("System.Decimal")

        tbDatos.Columns.Add(myDatacolumn)

        ' Decimal columns receive the formatted list text, which the DataRow converts on
        ' assignment, so every list cell must hold a number readable in the current culture.
        Dim myRow As DataRow = tbDatos.NewRow

        With lvListado

            For iReg = 0 To .Items.Count - 1

                myRow = tbDatos.NewRow
                myRow.Item("año") = .Items(iReg).SubItems.Item(1).Text
                myRow.Item("coeficiente") = .Items(iReg).SubItems.Item(2).Text
                myRow.Item("amortizacion") = .Items(iReg).SubItems.Item(3).Text
                myRow.Item("pendiente") = .Items(iReg).SubItems.Item(4).Text
                tbDatos.Rows.Add(myRow)

                frmProgreso.progreso(iReg)
            Next

        End With

        'Imprimimos con modulo creado...
        imPrimirInmobilizado(cuenta, txtDescripcion.Text, txtNaturaleza.Text, CDate(txtFecha.Text), CDbl(txtImporte.Text), CDbl(txtPorcentaje.Text), tbDatos)

    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

        Dim strArchivo As String = ""

        With sfdPdf
            .Filter = "Archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            .FileName = "Inmobilizado"

            ' Nothing is built or written unless the user confirms a non-empty file name.
            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then

                strArchivo = sfdPdf.FileName

                Dim cuenta As String
                Dim tbDatos As DataTable

                'Asignamos a varible los datos del input..
                cuenta = "(" & txtSubcuenta.Text & ") " & txtConceptoCuenta.Text

                'Pasamos a un datatable lso datos del listview...
                tbDatos = New DataTable("plan")

                Dim myDatacolumn As DataColumn = New DataColumn("año")
                myDatacolumn.DataType = Type.GetType("System.String")

                tbDatos.Columns.Add(myDatacolumn)

                myDatacolumn = New DataColumn("coeficiente")
                myDatacolumn.DataType = Type.GetType("System.Decimal")

                tbDatos.Columns.Add(myDatacolumn)

                myDatacolumn = New DataColumn("amortizacion")
                myDatacolumn.DataType = Type.GetType("System.Decimal")

                tbDatos.Columns.Add(myDatacolumn)

                myDatacolumn = New DataColumn("pendiente")
                myDatacolumn.DataType = Type.GetType("System.Decimal")

                tbDatos.Columns.Add(myDatacolumn)

                Dim myRow As DataRow = tbDatos.NewRow

                With lvListado

                    For iReg = 0 To .Items.Count - 1

                        myRow = tbDatos.NewRow
                        myRow.Item("año") = .Items(iReg).SubItems.Item(1).Text
                        myRow.Item("coeficiente") = .Items(iReg).SubItems.Item(2).Text
                        myRow.Item("amortizacion") = .Items(iReg).SubItems.Item(3).Text
                        myRow.Item("pendiente") = .Items(iReg).SubItems.Item(4).Text
                        tbDatos.Rows.Add(myRow)

                        frmProgreso.progreso(iReg)
                    Next

                End With

                'Imprimimos con modulo creado...
                pdfInmobilizado(cuenta, txtDescripcion.Text, txtNaturaleza.Text, CDate(txtFecha.Text), CDbl(txtImporte.Text), CDbl(txtPorcentaje.Text), tbDatos, strArchivo)
            End If
        End With

    End Sub

    Private Sub chBloqueo_CheckedChanged(sender As Object, e As EventArgs) Handles chBloqueo.CheckedChanged
        Dim intBloqueo As Boolean
        intBloqueo = True

        ' Checking locks the group box and hides Aceptar; unchecking unlocks and also hides the
        ' checkbox itself, so the lock cannot be set again from this form.
        Select Case chBloqueo.Checked
            Case intBloqueo
                Me.gb1.Enabled = False
                Me.btnAceptar.Visible = False
                Me.chBloqueo.Visible = True
            Case Else
                Me.gb1.Enabled = True
                Me.btnAceptar.Visible = True
                Me.chBloqueo.Visible = False

        End Select
    End Sub

    Private Sub frmEditarInmobilizado_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Configurar timer para optimización
        calculationTimer.Interval = 500
        calculationTimer.Enabled = False
    End Sub

    Private Sub txtImporte_LostFocus(sender As Object, e As EventArgs) Handles txtImporte.LostFocus
        ' Formatear el importe a formato monetario con 2 decimales
        If Me.txtImporte.Text <> "" Then txtImporte.Text = FormatNumber(txtImporte.Text)
    End Sub

    Private Sub btnCuentaAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click

        Dim intId As Integer

        ' lbId.Text must be numeric, since it is converted implicitly to Integer.
        intId = Me.lbId.Text

        For i As Integer = 0 To tbInmobilizado.Rows.Count - 1
            If intId = tbInmobilizado.Rows(i)("id") Then

                ' At the first row, or when the current id is absent from the table, nothing
                ' changes.
                If i = 0 Then
                    Exit For
                Else
                    Me.lbId.Text = tbInmobilizado.Rows(i - 1)("id")
                    cargarInmobilizado()
                    Exit For
                End If

            End If
        Next

    End Sub

    Private Sub btnPosterior_Click(sender As Object, e As EventArgs) Handles btnPosterior.Click

        Dim intId As Integer

        intId = Me.lbId.Text

        For i As Integer = 0 To tbInmobilizado.Rows.Count - 1
            If intId = tbInmobilizado.Rows(i)("id") Then

                ' At the last row, or when the current id is absent from the table, nothing
                ' changes.
                If i = (tbInmobilizado.Rows.Count - 1) Then
                    Exit For
                Else
                    Me.lbId.Text = tbInmobilizado.Rows(i + 1)("id")
                    cargarInmobilizado()
                    Exit For
                End If

            End If
        Next
    End Sub

    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        frmProgreso.Show()
        ' One extra step beyond the row count is reserved in the progress bar.
        frmProgreso.pbProceso.Maximum = lvListado.Items.Count + 1

        ' Preparar datos para exportación
        Dim cuenta As String = "(" & txtSubcuenta.Text & ") " & txtConceptoCuenta.Text
        Dim descripcion As String = txtDescripcion.Text
        Dim naturaleza As String = txtNaturaleza.Text
        Dim fechaAlta As String = txtFecha.Text
        ' Amount and percentage convert implicitly from the field text, so both must hold numbers.
        Dim importe As Double = txtImporte.Text
        Dim porcentaje As Double = txtPorcentaje.Text

        ' Crear DataTable con los datos del listview
        Dim tbDatos As New DataTable("registros")
        Dim myDatacolumn As DataColumn = New DataColumn("ano")
        myDatacolumn.DataType = Type.GetType("System.String")
        tbDatos.Columns.Add(myDatacolumn)

        myDatacolumn = New DataColumn("coeficiente")
        myDatacolumn.DataType = Type.GetType("System.Decimal")
        tbDatos.Columns.Add(myDatacolumn)

        myDatacolumn = New DataColumn("amortizacion")
        myDatacolumn.DataType = Type.GetType("System.Decimal")
        tbDatos.Columns.Add(myDatacolumn)

        myDatacolumn = New DataColumn("pendiente")
        myDatacolumn.DataType = Type.GetType("System.Decimal")
        tbDatos.Columns.Add(myDatacolumn)

        Dim myRow As DataRow = tbDatos.NewRow

        With lvListado
            For iReg = 0 To .Items.Count - 1
                myRow = tbDatos.NewRow
                myRow.Item("ano") = .Items(iReg).SubItems(1).Text
                ' Empty cells are skipped and stay DBNull instead of failing the Decimal
                ' conversion.
                If .Items(iReg).SubItems(2).Text <> "" Then myRow.Item("coeficiente") = .Items(iReg).SubItems(2).Text
                If .Items(iReg).SubItems(3).Text <> "" Then myRow.Item("amortizacion") = .Items(iReg).SubItems(3).Text
                If .Items(iReg).SubItems(4).Text <> "" Then myRow.Item("pendiente") = .Items(iReg).SubItems(4).Text
                tbDatos.Rows.Add(myRow)
                frmProgreso.progreso(iReg)
            Next
        End With

        ' Exportar a Excel usando el módulo
        exportarExcelCuadro(tbDatos, cuenta, descripcion, naturaleza, fechaAlta, importe, porcentaje)
        ' The progress window is closed only after exportarExcelCuadro returns.
        frmProgreso.Close()
    End Sub

    Private Sub calculationTimer_Tick(sender As Object, e As EventArgs) Handles calculationTimer.Tick
        ' Parar el timer y realizar el cálculo
        calculationTimer.Stop()
        calcular()
    End Sub
End Class
