''' <summary>
''' Edits the list of indirect costs for one project, whose id is read from lbIdProyecto, and writes
''' it back to pyt_proyectos_GastosIndirectos. lvGastos holds the working data as text, in fixed
''' columns: 0 id (empty for generated rows), 1 type, 2 concept, 3 units, 4 price, 5 total, 6
''' percentage, 7 "x" when the cost is prorated, and 8 cost. Rows come from cargarDatos, from
''' btnGenerarGastos or from the frmEditarGastoIndirecto dialog. recalcularProrrateos and
''' sumarCostes keep columns 8 and the total box in step with udDias. gravar replaces the stored
''' rows and passes the days and total to frmEditarProyecto.
''' </summary>
Public Class frmGastosIndirectos
    ''' <summary>
    ''' Working days per month from the company record, set in Load; every prorated cost is divided
    ''' by it, so it must be loaded before any recalculation.
    ''' </summary>
    Dim diasTrabajoEfectivo As Integer = 0

    Private Sub btnBuscarGasto_Click(sender As Object, e As EventArgs)
        buscaGasto("pyt_gastoIndirecto")

    End Sub

    ''' <summary>
    ''' Opens frmListadoSubCuentas as a modal dialog owned by this form. It is limited to the fixed
    ''' account list and the current year, and destino tells that listing where to send the chosen
    ''' entry.
    ''' </summary>
    Private Sub buscaGasto(destino As String)
        Dim cuentas As String = "400,410,465"

        Dim frmPoner As New frmListadoSubCuentas
        With frmPoner
            .lbdestino.Text = destino
            .udEjercicio.Value = Date.Now.Year
            .txtTipoBusqueda.Text = "contenido"
            .cargarActividades(True)
            .txtActividad.SelectedValue = 0

            .strCuenta = cuentas
            .cargarListado()
            Me.AddOwnedForm(frmPoner)
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()

        End With
    End Sub


    Private Sub btnBuscarGasto_KeyDown(sender As Object, e As KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.F4
                buscaGasto("pyt_gastoIndirecto")

        End Select
    End Sub

    Friend Shared Sub cargarGastoContabilidad(idGasto As Integer)
        Dim rwGasto As DataRow = modConexionServer.consultar("SELECT * FROM cont_subcuentas WHERE cont_subcuentas.id = " & idGasto, modConexionServer.bdEmpresaServer).Rows(0)
        Dim id As Integer = rwGasto("id")
        Dim concepto As String = rwGasto("concepto")
        Select Case rwGasto("origen")
            Case "personal"

            Case Else

        End Select
    End Sub

    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        frmEditarGastoIndirecto.ShowDialog()
    End Sub


    Private Sub udDias_ValueChanged(sender As Object, e As EventArgs) Handles udDias.ValueChanged
        ' Only recalculates when the user is editing the control, so values set from code do not
        ' trigger a recalculation.
        If udDias.Focused Then recalcularProrrateos()
    End Sub

    ''' <summary>
    ''' Recomputes column 8 only for rows flagged "x", as total times percentage divided by working
    ''' days, times udDias. For example, a total of 1200 at 50 with 20 working days and 10 days
    ''' gives 600 / 20 * 10 = 300. Rows without the flag keep their stored cost.
    ''' </summary>
    Private Sub recalcularProrrateos()
        For i As Integer = 0 To lvGastos.Items.Count - 1
            If lvGastos.Items(i).SubItems(7).Text = "x" Then
                Dim afeccion As Decimal = lvGastos.Items(i).SubItems(5).Text
                Dim prorrateo As Decimal = 0
                ' An empty percentage cell counts as 0, which makes the cost 0 rather than failing
                ' the Decimal conversion.
                If lvGastos.Items(i).SubItems(6).Text <> "" Then prorrateo = lvGastos.Items(i).SubItems(6).Text
                Dim coste As Decimal = ((afeccion * prorrateo / 100) / diasTrabajoEfectivo) * udDias.Value
                lvGastos.Items(i).SubItems(8).Text = FormatNumber(coste, , , , )
            End If
        Next
        sumarCostes()
    End Sub

    ''' <summary>
    ''' Adds up column 8 of every row, prorated or not, by converting the displayed text back to
    ''' Decimal, and shows the result formatted in txtTotalCoste.
    ''' </summary>
    Friend Sub sumarCostes()
        Dim total As Decimal = 0
        For i As Integer = 0 To lvGastos.Items.Count - 1
            Dim coste As Decimal = lvGastos.Items(i).SubItems(8).Text
            total += coste
        Next
        txtTotalCoste.Text = FormatNumber(total, , , , )
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    ''' <summary>
    ''' Saves by deleting every stored row for the project and inserting the current list again, so
    ''' the list view is the whole source of truth and rows removed from it disappear from the
    ''' table.
    ''' </summary>
    Private Sub gravar()
        If lvGastos.Items.Count = 0 Then
            MsgBox("Debe poner al menos un gasto", 64, "Aviso")
            Exit Sub
        End If

        Dim idProyecto As Integer = lbIdProyecto.Text
        modConexionServer.execSql("DELETE FROM pyt_proyectos_GastosIndirectos WHERE idProyecto=" & idProyecto, modConexionServer.bdEmpresaServer)
        For i As Integer = 0 To lvGastos.Items.Count - 1
            Dim tipo As String = lvGastos.Items(i).SubItems(1).Text
            Dim concepto As String = lvGastos.Items(i).SubItems(2).Text
            ' Values are converted from their display format with formatoDecimalDb before they go
            ' into the SQL text. The text fields double backslashes and single quotes.
            Dim uds As String = modFunciones_comunes.formatoDecimalDb(lvGastos.Items(i).SubItems(3).Text)
            Dim precio As String = modFunciones_comunes.formatoDecimalDb(lvGastos.Items(i).SubItems(4).Text)
            Dim total As String = modFunciones_comunes.formatoDecimalDb(lvGastos.Items(i).SubItems(5).Text)
            Dim afeccion As String = modFunciones_comunes.formatoDecimalDb(lvGastos.Items(i).SubItems(6).Text)
            Dim prorrateo As Boolean = False
            If lvGastos.Items(i).SubItems(7).Text = "x" Then prorrateo = True
            Dim coste As String = modFunciones_comunes.formatoDecimalDb(lvGastos.Items(i).SubItems(8).Text)

            ' The Boolean prorrateo is concatenated directly into the SQL, so it appears as its
            ' string form, not quoted.
            modConexionServer.execSql("INSERT INTO pyt_proyectos_GastosIndirectos (idProyecto, tipo, concepto, uds, precio, total, afeccion, prorrateo, coste) VALUES (" & idProyecto & ", '" & tipo.Replace("\", "\\").Replace("'", "''") & "', '" & concepto.Replace("\", "\\").Replace("'", "''") & "', '" & uds & "', '" & precio & "', '" & total & "', '" & afeccion & "', " & prorrateo & ", '" & coste & "')", modConexionServer.bdEmpresaServer)
        Next
        ' Pushes the day count and total cost to the project editor, recalculates its end date
        ' from the new days and then disposes this form.
        frmEditarProyecto.udDias.Value = udDias.Value
        frmEditarProyecto.calcularFechaFin()
        frmEditarProyecto.txtTotalCosteIndirecto.Text = txtTotalCoste.Text
        Me.Dispose()
    End Sub

    Private Sub frmGastosIndirectos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Expects an empty list, because Items(i) is used to reach the row just added at position i.
    ''' The percentage and cost are shown exactly as stored, not recalculated.
    ''' </summary>
    Friend Sub cargarDatos()
        Dim rw As DataTable = modConexionServer.consultar("SELECT * FROM pyt_proyectos_GastosIndirectos WHERE idProyecto =" & lbIdProyecto.Text, modConexionServer.bdEmpresaServer)
        For i As Integer = 0 To rw.Rows.Count - 1
            lvGastos.Items.Add(rw.Rows(i)("id"))
            lvGastos.Items(i).SubItems.Add(rw.Rows(i)("tipo"))
            lvGastos.Items(i).SubItems.Add(rw.Rows(i)("concepto"))
            lvGastos.Items(i).SubItems.Add(FormatNumber(rw.Rows(i)("uds"), , , , ))
            lvGastos.Items(i).SubItems.Add(FormatNumber(rw.Rows(i)("precio"), , , , ))
            lvGastos.Items(i).SubItems.Add(FormatNumber(rw.Rows(i)("total"), , , , ))
            lvGastos.Items(i).SubItems.Add(FormatNumber(rw.Rows(i)("afeccion"), , , , ))
            Dim prorrateo As String = ""
            If rw.Rows(i)("prorrateo") Then prorrateo = "x"
            lvGastos.Items(i).SubItems.Add(prorrateo)
            lvGastos.Items(i).SubItems.Add(FormatNumber(rw.Rows(i)("coste"), , , , ))

        Next
        sumarCostes()
    End Sub


    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificarGasto()
    End Sub

    Private Sub modificarGasto()
        If lvGastos.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Only the first selected row is edited. Its index goes to lbFila so the edit dialog knows
        ' which row to update.
        Dim i As Integer = lvGastos.SelectedIndices(0)
        With frmEditarGastoIndirecto
            .lbFila.Text = i
            .txtTipoGasto.Text = lvGastos.Items(i).SubItems(1).Text
            .txtConcepto.Text = lvGastos.Items(i).SubItems(2).Text
            .txtUds.Text = lvGastos.Items(i).SubItems(3).Text
            .txtPrecio.Text = lvGastos.Items(i).SubItems(4).Text
            .txtTotal.Text = lvGastos.Items(i).SubItems(5).Text
            .txtAfeccion.Text = lvGastos.Items(i).SubItems(6).Text
            ' Column 8 is not passed to the dialog, only the inputs the cost is derived from.
            .chProrrateo.Checked = (lvGastos.Items(i).SubItems(7).Text = "x")
            .ShowDialog()
        End With
    End Sub

    Private Sub lvGastos_DoubleClick(sender As Object, e As EventArgs) Handles lvGastos.DoubleClick
        modificarGasto()
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminarGasto()
    End Sub

    Private Sub eliminarGasto()
        If lvGastos.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim i As Integer = lvGastos.SelectedIndices(0)

        Dim resp As Integer = MsgBox("¿Seguro que desea eliminar el gasto seleccionado?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso")
        ' 6 is the Yes result of MsgBox. The total is recomputed whether or not the row was
        ' removed.
        If resp = 6 Then
            lvGastos.Items.RemoveAt(i)
            lvGastos.Refresh()
        End If
        sumarCostes()
    End Sub

    Private Sub btnGenerarGastos_Click(sender As Object, e As EventArgs) Handles btnGenerarGastos.Click
        Dim resp As Integer = MsgBox("¿Desea geberar gastos indirectos anteriormente introducidos?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Aviso")
        If resp = 6 Then
            ' Takes one row per type and concept from all projects' stored costs. uds, precio and
            ' afeccion are each the separate maximum, so they may come from different earlier
            ' rows, and total is recomputed as uds * precio.
            Dim rw As DataTable = modConexionServer.consultar("SELECT tipo, concepto, MAX(uds) uds, MAX(precio) precio, MAX(afeccion) afeccion, MAX(prorrateo) prorrateo FROM pyt_proyectos_GastosIndirectos GROUP BY tipo, concepto", modConexionServer.bdEmpresaServer)
            ' Clearing first keeps Items(i) aligned with row i of the query result.
            lvGastos.Items.Clear()
            For i As Integer = 0 To rw.Rows.Count - 1
                Dim tipo As String = rw.Rows(i)("tipo")
                Dim concepto As String = rw.Rows(i)("concepto")
                Dim prorrateo As String = ""

                Dim uds As Decimal = rw.Rows(i)("uds")
                Dim precio As Decimal = rw.Rows(i)("precio")
                Dim total As Decimal = uds * precio
                Dim afeccion As Decimal = rw.Rows(i)("afeccion")
                ' Example: uds 2, precio 50 and afeccion 30 give a total of 100 and a cost of 30.
                ' If the row is prorated, with 20 working days and 10 days, the cost becomes 30 /
                ' 20 * 10 = 15.
                Dim coste As Decimal = total * (afeccion / 100)
                If rw.Rows(i)("prorrateo") Then
                    prorrateo = "x"

                    ' The daily cost is not rounded before multiplying, as in recalcularProrrateos,
                    ' which rounds only at the end. Example: 100 over 30 days for 10 days costs
                    ' 33.33 in both.
                    coste = coste / diasTrabajoEfectivo
                    coste = coste * udDias.Value

                End If

                ' Generated rows have an empty id column because they are not yet stored.
                lvGastos.Items.Add("")
                lvGastos.Items(i).SubItems.Add(tipo)
                lvGastos.Items(i).SubItems.Add(concepto)
                lvGastos.Items(i).SubItems.Add(FormatNumber(uds, , , , ))
                lvGastos.Items(i).SubItems.Add(FormatNumber(precio, , , , ))
                lvGastos.Items(i).SubItems.Add(FormatNumber(total, , , , ))
                lvGastos.Items(i).SubItems.Add(FormatNumber(afeccion, , , , ))
                lvGastos.Items(i).SubItems.Add(prorrateo)
                lvGastos.Items(i).SubItems.Add(FormatNumber(coste, , , , ))

            Next
            sumarCostes()
        End If

    End Sub

    Private Sub frmGastosIndirectos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Loaded once when the form opens, and later divisions in recalcularProrrateos and
        ' btnGenerarGastos use this value.
        diasTrabajoEfectivo = modComunes.RWEMPRESA("diasTrabajoMes")
    End Sub
End Class
