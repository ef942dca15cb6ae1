' Builds a sums-and-balances listing of ledger entries between two day/month dates of the year
' chosen in udEjercicio, and can print it, save it as PDF or export it to Excel. cargarListado
' queries the database with optional activity, account-range and closing-entry filters, fills
' lvListado and writes the totals labels. Each export handler rebuilds a DataTable from the list
' view's sub-item text and reads the totals back from those labels, so the listing must be loaded
' first. The activarBusqueda flag keeps the year and activity controls from reloading until the
' mouse has moved over GroupBox1.
Imports System.Text.RegularExpressions

Public Class frmInformeSs
    ''' <summary>
    ''' Stays False until GroupBox1 sees a mouse move, so value changes made while the form is being
    ''' set up do not run queries; the date, account and closing-entry handlers reload without
    ''' checking it.
    ''' </summary>
    Private activarBusqueda As Boolean = False
    Dim filtradoActividad As String

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' The year labels hold "/" plus the year, and they are appended to the day/month text
        ' boxes everywhere a full date is needed.
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value

        If activarBusqueda = True Then cargarListado()
    End Sub
    ''' <summary>
    ''' Rebuilds lvListado from the database; exits without clearing the list when either date, with
    ''' the year appended, does not parse.
    ''' </summary>
    Sub cargarListado()
        ' Formatamos fechas
        If Not IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) OrElse Not IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then Exit Sub
        Dim fechaDesde As String = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        Dim fechaHasta As String = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))

        lvListado.Items.Clear()

        filtradoActividad = ""
        ' A SelectedValue of 0 applies no activity filter; any other value restricts entries to
        ' that idactividad.
        If txtActividad.SelectedValue <> 0 Then filtradoActividad = " AND cont_asientos.idactividad=" & txtActividad.SelectedValue & ""

        Dim filtradoCuentas As String = ""
        ' The range filter applies only when both bounds are non-empty and contain nothing but
        ' digits; otherwise every subcuenta is listed.
        If txtCuentaDesde.Text <> "" And txtCuentaHasta.Text <> "" And Regex.IsMatch(txtCuentaDesde.Text, "^\d+$") And Regex.IsMatch(txtCuentaHasta.Text, "^\d+$") Then filtradoCuentas = "  AND cont_subcuentas.subcuenta BETWEEN " & txtCuentaDesde.Text & " AND " & txtCuentaHasta.Text & " "

        Dim filtradoCierre As String = ""
        ' With chCierre unchecked, entries whose origen is 'Cierre' are left out.
        If chCierre.Checked = False Then filtradoCierre = " AND cont_asientos.origen<>'Cierre'"

        Dim tabla As DataTable
        ' For each subcuenta, debe sums the positive amounts, haber sums the negative ones (it
        ' stays negative), and saldo is the net amount.
        If udNivel.Value = 0 Then    ' Mostramos sin agrupar por nivel
            tabla = consultar("SELECT cont_subcuentas.id, cont_subcuentas.subcuenta, cont_subcuentas.concepto, " &
                              "SUM(Case When cont_apuntes.importe > 0 Then cont_apuntes.importe Else 0 End) debe, " &
                              "SUM(Case When cont_apuntes.importe < 0 Then cont_apuntes.importe Else 0 End) haber, " &
                              "Sum(cont_apuntes.importe) saldo " &
                              "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
                              "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
                              "WHERE cont_asientos.fecha Between '" & fechaDesde & "' And '" & fechaHasta & "' " & filtradoCuentas & " " & filtradoCierre & " " & filtradoActividad &
                              " GROUP BY cont_subcuentas.id, cont_subcuentas.subcuenta, cont_subcuentas.concepto " &
                              "ORDER BY cont_subcuentas.subcuenta ",
                              bdEmpresaServer)
        Else    ' Mostramos agrupando por nivel
            ' Groups by the first udNivel characters of the subcuenta, so with udNivel 3,
            ' subcuentas starting "430" fall into one row labelled "430", with the description
            ' taken from cont_cuentas.
            tabla = consultar("SELECT cont_subcuentas.id, SUBSTRING(cont_subcuentas.subcuenta, 1, " & udNivel.Value & ") subcuenta, cont_cuentas.descripcion concepto, " &
                              "SUM(Case When cont_apuntes.importe > 0 Then cont_apuntes.importe Else 0 End) debe, " &
                              "SUM(Case When cont_apuntes.importe < 0 Then cont_apuntes.importe Else 0 End) haber, " &
                              "Sum(cont_apuntes.importe) saldo " &
                              "FROM cont_subcuentas JOIN cont_cuentas ON cont_subcuentas.idcuenta=cont_cuentas.id JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
                              "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
                              "WHERE cont_asientos.fecha Between '" & fechaDesde & "' And '" & fechaHasta & "'  " & filtradoCuentas & " " & filtradoCierre & " " & filtradoActividad &
                              " GROUP BY SUBSTRING(cont_subcuentas.subcuenta, 1, " & udNivel.Value & ") ORDER BY cont_subcuentas.subcuenta;",
                              bdEmpresaServer)
        End If

        Dim sumasDebe, sumasHaber, saldosDebe, saldosHaber As Double
        ' Items(i) lines up with Rows(i) only because the list was cleared before the query. The
        ' sub-item order (1 label, 2 debe, 3 haber, 4 balance debe, 5 balance haber) is what the
        ' three export handlers read.
        For i As Integer = 0 To tabla.Rows.Count - 1
            With lvListado
                .Items.Add(tabla.Rows(i)("id"))
                .Items(i).SubItems.Add("(" & tabla.Rows(i)("subcuenta") & ")  " & tabla.Rows(i)("concepto"))
                ' Zero amounts are shown as empty cells, not "0".
                If tabla.Rows(i)("debe") <> 0 Then
                    .Items(i).SubItems.Add(FormatNumber(tabla.Rows(i)("debe")))
                    sumasDebe += tabla.Rows(i)("debe")
                Else
                    .Items(i).SubItems.Add("")
                End If
                If tabla.Rows(i)("haber") <> 0 Then
                    ' Haber comes back negative, so it is shown and summed as a positive value.
                    .Items(i).SubItems.Add(FormatNumber(Math.Abs(tabla.Rows(i)("haber"))))
                    sumasHaber += Math.Abs(tabla.Rows(i)("haber"))
                Else
                    .Items(i).SubItems.Add("")
                End If
                ' Example: debe 150 and haber -40 give saldo 110, shown in column 4. A saldo of
                ' -30 shows 30 in column 5. A saldo of 0 leaves both cells empty and adds nothing.
                If tabla.Rows(i)("saldo") > 0 Then
                    .Items(i).SubItems.Add(FormatNumber(tabla.Rows(i)("saldo")))
                    .Items(i).SubItems.Add("")
                    saldosDebe += tabla.Rows(i)("saldo")
                Else
                    .Items(i).SubItems.Add("")
                    If tabla.Rows(i)("saldo") <> 0 Then
                        .Items(i).SubItems.Add(FormatNumber(Math.Abs(tabla.Rows(i)("saldo"))))
                    Else
                        .Items(i).SubItems.Add("")
                    End If
                    saldosHaber += Math.Abs(tabla.Rows(i)("saldo"))
                End If
            End With
        Next
        ' The export handlers convert these formatted totals back with CDbl.
        lbRegistros.Text = tabla.Rows.Count & " Registros"
        lbTotalDebe.Text = FormatNumber(sumasDebe)
        lbTotalHaber.Text = FormatNumber(sumasHaber)
        lbTotalSaldoDebe.Text = FormatNumber(saldosDebe)
        lbTotalSaldoHaber.Text = FormatNumber(saldosHaber)
    End Sub

    ''' <summary>
    ''' Accepts "dd/mm" directly. Otherwise it tries the first four characters as day and month, so
    ''' "0503" becomes "05/03". If that still does not parse, it warns and resets the field to
    ''' "01/01" without reloading.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                cargarListado()
            Else
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" & Mid(txtDesdeFecha.Text, 3, 2)
                If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtDesdeFecha.Text = "01/01"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the start date, but an invalid end date is reset to "31/12".
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                cargarListado()
            Else
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" & Mid(txtHastaFecha.Text, 3, 2)
                If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtHastaFecha.Text = "31/12"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds the activity list using its id and actividad columns and sets the displayed text to
    ''' "Todas las Actividades".
    ''' </summary>
    Friend Sub cargarActividades()
        Dim tablaActividades As DataTable = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = tablaActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        txtActividad.Text = "Todas las Actividades"
    End Sub

    ''' <summary>
    ''' The first mouse move over the filter group turns on reloading from the year and activity
    ''' controls.
    ''' </summary>
    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        activarBusqueda = True
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub frmInformeSs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Prints whatever is currently shown: rows are copied as displayed text, including empty
    ''' cells, and the dates passed on are the day/month text plus the year label.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click

        frmProgreso.Show()
        ' The progress bar maximum is the row count, and progreso receives the zero-based row
        ' index.
        frmProgreso.pbProceso.Maximum = lvListado.Items.Count

        Dim tabla As New DataTable("registros")
        tabla.Columns.Add("cuenta")
        tabla.Columns.Add("sumasdebe")
        tabla.Columns.Add("sumashaber")
        tabla.Columns.Add("saldosdebe")
        tabla.Columns.Add("saldoshaber")

        Dim fila As DataRow = tabla.NewRow
        With lvListado

            For i As Integer = 0 To .Items.Count - 1

                fila = tabla.NewRow
                fila.Item("cuenta") = .Items(i).SubItems(1).Text
                fila.Item("sumasdebe") = .Items(i).SubItems(2).Text
                fila.Item("sumashaber") = .Items(i).SubItems(3).Text
                fila.Item("saldosdebe") = .Items(i).SubItems(4).Text
                fila.Item("saldoshaber") = .Items(i).SubItems(5).Text

                tabla.Rows.Add(fila)

                frmProgreso.progreso(i)
            Next

        End With

        ImprimirSumasySaldos(tabla, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, CDbl(lbTotalDebe.Text), CDbl(lbTotalHaber.Text), CDbl(lbTotalSaldoDebe.Text), CDbl(lbTotalSaldoHaber.Text))

        frmProgreso.Close()

    End Sub

    ''' <summary>
    ''' Same table building as printing, but it runs only when a file name was chosen; cancelling
    ''' the dialog leaves nombrePdf empty and nothing is produced.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim nombrePdf As String = ""

        With sfdPdf
            .Filter = "Archivos pdf (*.pdf)|*.pdf"
            .Title = "Seleccionar una archivo"
            ' Suggests the form's title as the default file name.
            .FileName = Me.Text

            If .ShowDialog() = DialogResult.OK AndAlso .FileName <> "" Then nombrePdf = sfdPdf.FileName
        End With

        If nombrePdf <> "" Then

            frmProgreso.Show()
            frmProgreso.pbProceso.Maximum = lvListado.Items.Count

            Dim tabla As New DataTable("registros")
            tabla.Columns.Add("cuenta")
            tabla.Columns.Add("sumasdebe")
            tabla.Columns.Add("sumashaber")
            tabla.Columns.Add("saldosdebe")
            tabla.Columns.Add("saldoshaber")

            Dim fila As DataRow = tabla.NewRow
            With lvListado

                For i As Integer = 0 To .Items.Count - 1

                    fila = tabla.NewRow
                    fila.Item("cuenta") = .Items(i).SubItems(1).Text
                    fila.Item("sumasdebe") = .Items(i).SubItems(2).Text
                    fila.Item("sumashaber") = .Items(i).SubItems(3).Text
                    fila.Item("saldosdebe") = .Items(i).SubItems(4).Text
                    fila.Item("saldoshaber") = .Items(i).SubItems(5).Text

                    tabla.Rows.Add(fila)

                    frmProgreso.progreso(i)
                Next

            End With

            ImprimirSumasySaldosPdf(tabla, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, CDbl(lbTotalDebe.Text), CDbl(lbTotalHaber.Text), CDbl(lbTotalSaldoDebe.Text), CDbl(lbTotalSaldoHaber.Text), nombrePdf)

            frmProgreso.Close()
        End If

    End Sub

    ''' <summary>
    ''' Formats the lower bound, and when the upper bound is empty fills it from the formatted value
    ''' of "9" so that both ends of the range are set. It reloads even when the field is empty,
    ''' which clears the range filter.
    ''' </summary>
    Private Sub txtCuentaDesde_LostFocus(sender As Object, e As EventArgs) Handles txtCuentaDesde.LostFocus
        If txtCuentaDesde.Text <> "" Then
            txtCuentaDesde.Text = modContabilidad.formatoCuentaContable(txtCuentaDesde.Text)
            If txtCuentaHasta.Text = "" Then txtCuentaHasta.Text = modContabilidad.formatoCuentaContable(CStr(9))
        End If
        ' This reload does not depend on activarBusqueda.
        cargarListado()
    End Sub

    Private Sub txtCuentaHasta_LostFocus(sender As Object, e As EventArgs) Handles txtCuentaHasta.LostFocus
        If txtCuentaHasta.Text <> "" Then
            txtCuentaHasta.Text = modContabilidad.formatoCuentaContable(txtCuentaHasta.Text)
        End If
        cargarListado()
    End Sub

    Private Sub frmInformeSs_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing on close means the next use of this form gets a fresh instance.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Reloads on Click because CheckBox has already toggled Checked by the time Click is raised,
    ''' so cargarListado sees the new state.
    ''' </summary>
    Private Sub chCierre_Click(sender As Object, e As EventArgs) Handles chCierre.Click
        cargarListado()
    End Sub

    Private Sub chCierre_CheckedChanged(sender As Object, e As EventArgs) Handles chCierre.CheckedChanged
    End Sub

    Private Sub udNivel_ValueChanged(sender As Object, e As EventArgs) Handles udNivel.ValueChanged
        ' Reloads only when the control has focus, so value changes made from code do not trigger
        ' a query.
        If udNivel.Focused = True Then cargarListado()
    End Sub

    ''' <summary>
    ''' Unlike the print and PDF handlers, this builds Decimal amount columns so the export receives
    ''' numeric values.
    ''' </summary>
    Private Sub btnInformes_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click
        frmProgreso.Show()
        ' The maximum is one above the row count, while progreso is called only with indexes 0 to
        ' count-1.
        frmProgreso.pbProceso.Maximum = lvListado.Items.Count + 1

        Dim tabla As New DataTable("registros")

        Dim cuenta As New DataColumn("cuenta")
        cuenta.DataType = Type.GetType("System.String")
        tabla.Columns.Add(cuenta)

        Dim sumasdebe As New DataColumn("sumasdebe")
        sumasdebe.DataType = Type.GetType("System.Decimal")
        tabla.Columns.Add(sumasdebe)

        Dim sumashaber As New DataColumn("sumashaber")
        sumashaber.DataType = Type.GetType("System.Decimal")
        tabla.Columns.Add(sumashaber)

        Dim saldosdebe As New DataColumn("saldosdebe")
        saldosdebe.DataType = Type.GetType("System.Decimal")
        tabla.Columns.Add(saldosdebe)

        Dim saldoshaber As New DataColumn("saldoshaber")
        saldoshaber.DataType = Type.GetType("System.Decimal")
        tabla.Columns.Add(saldoshaber)

        Dim fila As DataRow = tabla.NewRow
        With lvListado

            For i As Integer = 0 To .Items.Count - 1

                fila = tabla.NewRow
                fila.Item("cuenta") = .Items(i).SubItems(1).Text
                ' Empty cells are skipped so those fields stay DBNull instead of converting ""
                ' into a Decimal column.
                If .Items(i).SubItems(2).Text <> "" Then fila.Item("sumasdebe") = .Items(i).SubItems(2).Text
                If .Items(i).SubItems(3).Text <> "" Then fila.Item("sumashaber") = .Items(i).SubItems(3).Text
                If .Items(i).SubItems(4).Text <> "" Then fila.Item("saldosdebe") = .Items(i).SubItems(4).Text
                If .Items(i).SubItems(5).Text <> "" Then fila.Item("saldoshaber") = .Items(i).SubItems(5).Text

                tabla.Rows.Add(fila)

                frmProgreso.progreso(i)
            Next

        End With

        ' Passes the activity's display text as a label, together with the two full date strings.
        modInformes.exportarEccelSs(tabla, txtActividad.Text, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)

        frmProgreso.Close()
    End Sub

End Class
