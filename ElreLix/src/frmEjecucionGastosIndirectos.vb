Public Class frmEjecucionGastosIndirectos
    ''' <summary>
    ''' Working days per month, loaded from RWEMPRESA("diasTrabajoMes") when the form loads. It is
    ''' the divisor for prorated costs in recalcularProrrateos and btnGenerarGastos_Click. Until
    ''' Load runs it is 0, and dividing a Decimal by 0 throws.
    ''' </summary>
    Dim diasTrabajoEfectivo As Integer = 0
    ''' <summary>
    ''' Passes the destination key that buscaGasto writes into the picker's lbdestino label, as the
    ''' F4 handler also does.
    ''' </summary>
    Private Sub btnBuscarGasto_Click(sender As System.Object, e As System.EventArgs)
        buscaGasto("pyt_ejecucionGastoIndirecto")
    End Sub

    ''' <summary>
    ''' Configures frmListadoSubCuentas before showing it modally: the destination label, the
    ''' current year, search type "contenido", activities loaded with selection 0, and the account
    ''' list "400,410,465". strCuenta is assigned before cargarListado is called. AddOwnedForm makes
    ''' this form the picker's owner.
    ''' </summary>
    Private Sub buscaGasto(destino As String)
        Dim frm As New frmListadoSubCuentas
        Dim strCuenta As String = "400,410,465"

        With frm
            .lbdestino.Text = destino
            .udEjercicio.value = Date.Now().Year
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0
            .strCuenta = strCuenta
            .cargarListado()
        End With

        Me.AddOwnedForm(frm)
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ShowDialog()

    End Sub
    Private Sub btnBuscarGasto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F4
                buscaGasto("pyt_ejecucionGastoIndirecto")

        End Select
    End Sub
    Friend Shared Sub cargarGastoContabilidad(ByVal idGasto As Integer)

        ' Rows(0) requires a cont_subcuentas row with this id, otherwise indexing throws. The id
        ' is concatenated directly into the SQL text.
        Dim rwSubCuenta As DataRow = consultar("SELECT * FROM cont_subcuentas WHERE cont_subcuentas.id = " & idGasto & "", bdEmpresaServer).Rows(0)

        Dim idCuenta As Integer = rwSubCuenta("id")
        Dim cuenta As String = rwSubCuenta("concepto")
        Dim origen As Object = rwSubCuenta("origen")

    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As System.EventArgs) Handles btnAñadir.Click
        ' Opens the edit form's default instance modally to enter a new row.
        frmEditarEjecutarGastoIndirecto.ShowDialog()
    End Sub

    Private Sub udDias_ValueChanged(sender As Object, e As System.EventArgs) Handles udDias.ValueChanged
        ' Recalculates only while udDias has focus, so values set from code do not trigger it;
        ' user edits do.
        If udDias.Focused() Then
            recalcularProrrateos()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes column 8 (coste) for rows marked "x" in column 7 as total (column 5) × afeccion %
    ''' (column 6) ÷ diasTrabajoEfectivo × udDias. Example: 2,000 × 15% = 300, ÷ 25 = 12, × 10 days
    ''' = 120. Unmarked rows keep their cost.
    ''' </summary>
    Private Sub recalcularProrrateos()
        For fila As Integer = 0 To lvGastos.Items.Count - 1
            If lvGastos.Items(fila).SubItems(7).Text = "x" Then
                ' The implicit text-to-Decimal conversion parses the FormatNumber text using the
                ' current culture. Non-numeric text throws InvalidCastException.
                Dim total As Decimal = lvGastos.Items(fila).SubItems(5).Text
                Dim afeccion As Decimal = 0
                ' An empty afeccion cell counts as 0%, which gives a cost of 0.
                If lvGastos.Items(fila).SubItems(6).Text <> "" Then
                    afeccion = lvGastos.Items(fila).SubItems(6).Text
                End If

                Dim coste As Decimal = ((total * afeccion / 100) / diasTrabajoEfectivo) * udDias.Value
                lvGastos.Items(fila).SubItems(8).Text = FormatNumber(coste)

            End If
        Next

        ' Recomputes the total after the row costs change.
        sumarCostes()

    End Sub
    ''' <summary>
    ''' Adds column 8 of every row, prorated or not, and shows the formatted sum. An empty list
    ''' gives 0.
    ''' </summary>
    Friend Sub sumarCostes()
        Dim costeTotal As Decimal = 0
        For fila As Integer = 0 To lvGastos.Items.Count - 1
            Dim coste As Decimal = lvGastos.Items(fila).SubItems(8).Text
            costeTotal = costeTotal + coste
        Next

        txtTotalCoste.Text = FormatNumber(costeTotal)

    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Me.gravar()
    End Sub


    ''' <summary>
    ''' Saves by replacing: every stored row for the project is deleted, then each list row is
    ''' inserted. This keeps the stored set equal to the list. Afterwards it pushes days, end date
    ''' and total cost to frmEditarEjecucionProyecto and disposes this form.
    ''' </summary>
    Private Sub gravar()

        ' An empty list is rejected before the delete runs, so saving an empty list never erases
        ' the stored rows.
        If lvGastos.Items.Count = 0 Then
            MsgBox("Debe poner al menos un gasto", MsgBoxStyle.Information, "Aviso")
            Return
        End If


        Dim idProyecto As Integer = lbIdProyecto.Text

        ' Without this delete, every save would add the rows again on top of earlier ones.
        execSql("DELETE FROM pyt_ejecucion_proyectos_GastosIndirectos WHERE idproyectoejecucion=" & idProyecto & "", bdEmpresaServer)

        For fila As Integer = 0 To lvGastos.Items.Count - 1
            ' Single quotes are doubled so that text fits inside the quoted SQL literals. Numeric
            ' cells go through formatoDecimalDb and then textoSql.
            Dim tipo As String = lvGastos.Items(fila).SubItems(1).Text.Replace("'", "''")
            Dim concepto As String = lvGastos.Items(fila).SubItems(2).Text.Replace("'", "''")
            Dim uds As String = textoSql(formatoDecimalDb(lvGastos.Items(fila).SubItems(3).Text))
            Dim precio As String = textoSql(formatoDecimalDb(lvGastos.Items(fila).SubItems(4).Text))
            Dim total As String = textoSql(formatoDecimalDb(lvGastos.Items(fila).SubItems(5).Text))
            Dim afeccion As String = textoSql(formatoDecimalDb(lvGastos.Items(fila).SubItems(6).Text))
            Dim prorrateo As Boolean = False
            ' Concatenating the Boolean with & puts "True" or "False" into the SQL text.
            If lvGastos.Items(fila).SubItems(7).Text = "x" Then prorrateo = True
            Dim coste As String = textoSql(formatoDecimalDb(lvGastos.Items(fila).SubItems(8).Text))


            execSql("INSERT INTO pyt_ejecucion_proyectos_GastosIndirectos (idproyectoejecucion, tipo, concepto, uds, precio, total, afeccion, prorrateo, coste) VALUES (" & idProyecto & ", '" & tipo & "', '" & concepto & "', '" & uds & "', '" & precio & "', '" & total & "', '" & afeccion & "', " & prorrateo & ", '" & coste & "')", bdEmpresaServer)
        Next

        ' The day count is copied across before calcularFechaFin is called on the project form.
        frmEditarEjecucionProyecto.udDias.Value = udDias.Value
        frmEditarEjecucionProyecto.calcularFechaFin()
        frmEditarEjecucionProyecto.txtTotalCosteIndirecto.Text = txtTotalCoste.Text

        Me.Dispose()

    End Sub
    ''' <summary>
    ''' Returns Nothing unchanged; otherwise doubles each single quote, so "d'obra" becomes
    ''' "d''obra".
    ''' </summary>
    Private Shared Function textoSql(valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function
    Private Sub frmGastosIndirectos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close releases the form whether it is closed by the user or by gravar.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Appends the stored rows of the project whose id is in lbIdProyecto, in the same column order
    ''' gravar writes: a blank column 0, tipo, concepto, uds, precio, total, afeccion, the "x" flag
    ''' and coste. Items(fila) assumes the list starts empty, because the list is not cleared here.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim tbGastos As DataTable = consultar("SELECT * FROM pyt_ejecucion_proyectos_GastosIndirectos WHERE idproyectoejecucion =" & lbIdProyecto.Text & "", bdEmpresaServer)
        Dim profit As String = ""

        For fila As Integer = 0 To tbGastos.Rows.Count - 1
            lvGastos.Items.Add("")
            lvGastos.Items(fila).SubItems.Add(tbGastos.Rows(fila)("tipo"))
            lvGastos.Items(fila).SubItems.Add(tbGastos.Rows(fila)("concepto"))
            lvGastos.Items(fila).SubItems.Add(FormatNumber(tbGastos.Rows(fila)("uds")))
            lvGastos.Items(fila).SubItems.Add(FormatNumber(tbGastos.Rows(fila)("precio")))
            lvGastos.Items(fila).SubItems.Add(FormatNumber(tbGastos.Rows(fila)("total")))
            lvGastos.Items(fila).SubItems.Add(FormatNumber(tbGastos.Rows(fila)("afeccion")))
            profit = ""
            ' The stored flag becomes the "x" marker that recalcularProrrateos, gravar and
            ' modificarGasto test.
            If CBool(tbGastos.Rows(fila)("prorrateo")) = True Then profit = "x"
            lvGastos.Items(fila).SubItems.Add(profit)
            lvGastos.Items(fila).SubItems.Add(FormatNumber(tbGastos.Rows(fila)("coste")))
        Next

        sumarCostes()
    End Sub
    Private Sub btnModificar_Click(sender As System.Object, e As System.EventArgs) Handles btnModificar.Click
        modificarGasto()
    End Sub
    Private Sub modificarGasto()
        ' Does nothing without a selection; only the first selected row is edited.
        If lvGastos.SelectedItems.Count = 0 Then Return
        Dim fila As Integer = lvGastos.SelectedIndices(0)
        With frmEditarEjecutarGastoIndirecto
            ' The row index goes to the edit form in lbFila.
            .lbFila.Text = fila
            .txtTipoGasto.Text = lvGastos.Items(fila).SubItems(1).Text
            .txtConcepto.Text = lvGastos.Items(fila).SubItems(2).Text
            .txtUds.Text = lvGastos.Items(fila).SubItems(3).Text
            .txtPrecio.Text = lvGastos.Items(fila).SubItems(4).Text
            .txtTotal.Text = lvGastos.Items(fila).SubItems(5).Text
            .txtAfeccion.Text = lvGastos.Items(fila).SubItems(6).Text
            .chProrrateo.Checked = If(lvGastos.Items(fila).SubItems(7).Text = "x", True, False)
            .ShowDialog()
        End With
    End Sub
    Private Sub lvGastos_DoubleClick(sender As Object, e As System.EventArgs) Handles lvGastos.DoubleClick
        modificarGasto()
    End Sub
    Private Sub btnGenerarGastos_Click(sender As System.Object, e As System.EventArgs) Handles btnGenerarGastos.Click
        Dim result As Integer = MsgBox("¿Desea geberar gastos indirectos anteriormente introducidos?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso")
        If result = vbYes Then

            ' Groups stored rows from all projects by tipo and concepto, with no project filter.
            ' Each MAX is taken separately, so uds and precio may come from different rows.
            Dim tbGastos As DataTable = consultar("SELECT tipo, concepto, MAX(uds) uds, MAX(precio) precio, MAX(afeccion) afeccion, MAX(prorrateo) prorrateo FROM pyt_ejecucion_proyectos_GastosIndirectos  GROUP BY tipo, concepto", bdEmpresaServer)
            ' The list is cleared first, so Items(fila) below matches the row being read.
            lvGastos.Items.Clear()
            For fila As Integer = 0 To tbGastos.Rows.Count - 1
                Dim tipo As String = tbGastos.Rows(fila)("tipo")
                Dim concepto As String = tbGastos.Rows(fila)("concepto")
                Dim flag As String = ""
                Dim uds As Decimal = tbGastos.Rows(fila)("uds")
                Dim precio As Decimal = tbGastos.Rows(fila)("precio")
                ' The total is recomputed rather than read from storage, and the cost applies the
                ' percentage. Example: 4 × 50 = 200, and 10% of that is 20.
                Dim total As Decimal = (uds * precio)
                Dim afeccion As Decimal = tbGastos.Rows(fila)("afeccion")
                Dim coste As Decimal = total * (afeccion / 100)

                ' CBool of the grouped prorrateo value decides whether the cost is spread over
                ' days.
                If CBool(tbGastos.Rows(fila).Item("prorrateo")) Then
                    flag = "x"
                    ' The daily share is not rounded before it is multiplied, as in
                    ' recalcularProrrateos, which rounds only for display. Example: 120 / 20 = 6,
                    ' × 5 days = 30.
                    coste = coste / diasTrabajoEfectivo
                    coste = coste * udDias.Value
                End If

                lvGastos.Items.Add("")
                lvGastos.Items(fila).SubItems.Add(tipo)
                lvGastos.Items(fila).SubItems.Add(concepto)
                lvGastos.Items(fila).SubItems.Add(FormatNumber(uds))
                lvGastos.Items(fila).SubItems.Add(FormatNumber(precio))
                lvGastos.Items(fila).SubItems.Add(FormatNumber(total))
                lvGastos.Items(fila).SubItems.Add(FormatNumber(afeccion))
                lvGastos.Items(fila).SubItems.Add(flag)
                lvGastos.Items(fila).SubItems.Add(FormatNumber(coste))
            Next

            sumarCostes()

        End If
    End Sub

    Private Sub frmEjecucionGastosIndirectos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Must run before any prorating, because diasTrabajoEfectivo is the divisor.
        diasTrabajoEfectivo = RWEMPRESA("diasTrabajoMes")
    End Sub
End Class
