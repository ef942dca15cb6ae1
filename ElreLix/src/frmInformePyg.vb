''' <summary>
''' Shows a profit and loss listing for a chosen year, date range and optional activity. Each date
''' box holds day and month and its label holds "/year", so the two are joined before parsing.
''' </summary>
Public Class frmInformePyg
    Dim filtrado As DataTable

    Friend Sub cargarActividades()
        cargarComboActividades(txtActividad, True)
    End Sub

    ''' <summary>
    ''' Pérdidas y ganancias del periodo: saldo de cada cuenta de los grupos 6 y 7, con los
    ''' ingresos en positivo y los gastos en negativo, y el resultado.
    ''' </summary>
    Friend Sub cargarListado()
        Dim sql As String = "SELECT cc.id, cc.cuenta, cc.descripcion, -SUM(ap.importe) importe FROM cont_apuntes ap JOIN cont_asientos a ON ap.idasiento=a.id " &
            "JOIN cont_subcuentas s ON ap.idsubcuenta=s.id JOIN cont_cuentas cc ON s.idcuenta=cc.id WHERE a.fecha BETWEEN @p0 AND @p1 AND (s.subcuenta LIKE '6%' OR s.subcuenta LIKE '7%')"
        ' No selection or a value of 0 gives Val 0, so no activity filter is added and @p2 goes
        ' unused.
        If Val(txtActividad.SelectedValue & "") <> 0 Then sql &= " AND a.idactividad=@p2"
        filtrado = consultar(sql & " GROUP BY cc.id, cc.cuenta, cc.descripcion ORDER BY cc.cuenta", bdEmpresaServer,
                             CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text), CDate(txtHastaFecha.Text & lbHastaEjercicio.Text), Val(txtActividad.SelectedValue & ""))
        llenarListado(lvListado, filtrado, "cuenta", "descripcion", "importe")
        ' The result is the sum of the shown amounts, e.g. income 1,000 and expense -400 give 600.
        Dim resultado As Double = 0
        For Each fila As DataRow In filtrado.Rows
            resultado += fila("importe")
        Next
        lbResultado.Text = FormatNumber(resultado)
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        ' Only a user change reloads the listing. Setting the value from code just updates the
        ' labels.
        If udEjercicio.Focused Then cargarListado()
    End Sub

    Private Sub filtros_Changed(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged, txtDesdeFecha.Leave, txtHastaFecha.Leave
        ' Activity changes made from code are ignored, as is any change while either date does not
        ' parse.
        If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) And IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) And (sender IsNot txtActividad Or txtActividad.Focused) Then cargarListado()
    End Sub

    Private Sub frmInformePyg_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
End Class
