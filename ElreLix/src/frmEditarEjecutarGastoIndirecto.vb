Public Class frmEditarEjecutarGastoIndirecto
    ''' <summary>
    ''' Working days per month, read once at load; gravar divides the prorated repercussion by it.
    ''' </summary>
    Dim diasTrabajoEfectivo As Integer = 0

    ''' <summary>
    ''' A type of "LABORAL" in any letter case opens the worker list, and any other type opens the
    ''' supplier list. Both lists get the same destino marker. Afterwards focus moves to the price
    ''' box and the total is recomputed.
    ''' </summary>
    Private Sub btnBuscarTrajador_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarTrajador.Click
        If txtTipoGasto.Text.ToUpper = "LABORAL" Then
            With frmListadoObreros
                .destino.Text = "editarEjecucioGastoIndirecto"
                .ShowDialog()
            End With
        Else
            With frmListadoProveedores
                .destino.Text = "editarEjecucioGastoIndirecto"
                .ShowDialog()
            End With
        End If
        txtPrecio.Select()
        calcularTotal()
    End Sub

    ''' <summary>
    ''' Only the caption changes here; gravar reads the checkbox state again when saving.
    ''' </summary>
    Private Sub chProrrateo_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chProrrateo.CheckedChanged
        If chProrrateo.Checked = True Then
            Label3.Text = "Precio/mes"
        Else
            Label3.Text = "Precio/uds"
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    ''' <summary>
    ''' Computes total as units × price and the repercussion as total × afeccion / 100. It then
    ''' either appends a row to lvGastos on frmEjecucionGastosIndirectos or overwrites the selected
    ''' row, and has the owner form recompute its sums.
    ''' </summary>
    Private Sub gravar()
        Dim tipoGasto As String = txtTipoGasto.Text
        Dim prorrateo As String = ""
        ' Empty units, price or afeccion count as zero, as in calcularTotal.
        Dim udsGI As Decimal = 0
        If txtUds.Text <> "" Then udsGI = txtUds.Text
        Dim precioGI As Decimal = 0
        If txtPrecio.Text <> "" Then precioGI = txtPrecio.Text
        Dim total As Decimal = udsGI * precioGI
        Dim afeccion As Decimal = 0
        If txtAfeccion.Text <> "" Then afeccion = txtAfeccion.Text
        Dim totalRepercutido As Decimal = total * (afeccion / 100)
        ' Example: total 100 and afeccion 50 give 50. With 20 working days and udDias at 5, that
        ' is 2.50 per day, or 12.50. FormatNumber rounds the daily amount before it is multiplied.
        If chProrrateo.Checked = True Then
            prorrateo = "x"
            totalRepercutido = FormatNumber(totalRepercutido / diasTrabajoEfectivo, , , , TriState.UseDefault)
            totalRepercutido = totalRepercutido * frmEjecucionGastosIndirectos.udDias.Value
        End If
        Dim fila As Integer
        ' An empty lbFila means a new row. Otherwise the row selected in lvGastos is edited, so
        ' that list must have a selection.
        If lbFila.Text = "" Then
            With frmEjecucionGastosIndirectos.lvGastos
                fila = .Items.Count
                ' The first column holds an empty string. The subitems added below must keep the
                ' order that the edit branch addresses as indices 1 to 8.
                .Items.Add("")
                .Items(fila).SubItems.Add(tipoGasto)
                .Items(fila).SubItems.Add(txtConcepto.Text)
                .Items(fila).SubItems.Add(FormatNumber(udsGI, , , , TriState.UseDefault))
                .Items(fila).SubItems.Add(FormatNumber(precioGI, , , , TriState.UseDefault))
                .Items(fila).SubItems.Add(FormatNumber(total, , , , TriState.UseDefault))
                .Items(fila).SubItems.Add(FormatNumber(afeccion, , , , TriState.UseDefault))
                .Items(fila).SubItems.Add(prorrateo)
                .Items(fila).SubItems.Add(FormatNumber(totalRepercutido, , , , TriState.UseDefault))
                ' After adding, the form stays open and is reset for another entry.
                limpiar()
                frmEjecucionGastosIndirectos.sumarCostes()
                txtTipoGasto.Select()
            End With
        Else
            With frmEjecucionGastosIndirectos.lvGastos
                fila = .SelectedIndices(0)
                .Items(fila).SubItems(1).Text = tipoGasto
                .Items(fila).SubItems(2).Text = txtConcepto.Text
                .Items(fila).SubItems(3).Text = FormatNumber(udsGI, , , , TriState.UseDefault)
                .Items(fila).SubItems(4).Text = FormatNumber(precioGI, , , , TriState.UseDefault)
                .Items(fila).SubItems(5).Text = FormatNumber(total, , , , TriState.UseDefault)
                .Items(fila).SubItems(6).Text = FormatNumber(afeccion, , , , TriState.UseDefault)
                .Items(fila).SubItems(7).Text = prorrateo
                .Items(fila).SubItems(8).Text = FormatNumber(totalRepercutido, , , , TriState.UseDefault)
                frmEjecucionGastosIndirectos.sumarCostes()
                ' Editing ends the form after a single save.
                Me.Dispose()
            End With
        End If
    End Sub
    Private Sub limpiar()
        txtConcepto.Text = ""
        ' Units reset to 1. Type, afeccion and the prorate flag are kept for the next entry.
        txtUds.Text = FormatNumber(1, , , , TriState.UseDefault)
        txtPrecio.Text = ""
        txtTotal.Text = ""
        lbIdSujeto.Text = ""
    End Sub

    Private Sub frmEditarGastoIndirecto_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtUdsPrecio_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPrecio.KeyUp, txtUds.KeyUp, txtAfeccion.KeyUp
        calcularTotal()
    End Sub
    ''' <summary>
    ''' Repeats the units × price product from gravar for display only; afeccion plays no part here.
    ''' </summary>
    Private Sub calcularTotal()
        Dim dUdsMat As Decimal
        If txtUds.Text <> "" Then dUdsMat = txtUds.Text
        Dim dPrecioMat As Decimal
        If txtPrecio.Text <> "" Then dPrecioMat = txtPrecio.Text
        Dim dTotal As Decimal = dUdsMat * dPrecioMat
        txtTotal.Text = FormatNumber(dTotal, , , , TriState.UseDefault)
    End Sub

    ''' <summary>
    ''' Enter saves the entry. A typed period is cancelled and a comma is sent in its place, so
    ''' decimals are entered with a comma.
    ''' </summary>
    Private Sub txtUdsPrecio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecio.KeyPress, txtUds.KeyPress, txtAfeccion.KeyPress
        If e.KeyChar = Chr(13) Then 'enter
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then    'si pulsamos el punto,...
            e.Handled = True
            SendKeys.Send(",")    'forzamos la coma 
        End If
        ' Any character other than digits, period, comma, minus or backspace becomes Chr(0), which
        ' discards it.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub frmEditarGastoIndirecto_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        diasTrabajoEfectivo = RWEMPRESA("diasTrabajoMes")
        cargarTiposGasto()
    End Sub
    Private Sub cargarTiposGasto()
        Dim dt As DataTable
        ' GROUP BY yields each stored tipo once, so the autocomplete list holds no duplicates.
        dt = consultar("SELECT tipo FROM pyt_proyectos_GastosIndirectos GROUP BY tipo", bdEmpresaServer)
        Dim col As New AutoCompleteStringCollection
        For i As Integer = 0 To dt.Rows.Count - 1
            col.Add(dt.Rows(i)("tipo"))
        Next
        txtTipoGasto.AutoCompleteCustomSource = col
    End Sub
End Class
