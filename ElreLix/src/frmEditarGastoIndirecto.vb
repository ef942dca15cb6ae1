''' <summary>
''' A dialog for adding or editing one indirect-cost row in the list of frmGastosIndirectos. On load
''' it reads the monthly working days and fills the expense-type autocomplete from the database. Key
''' handlers keep txtTotal equal to units times price. gravar works out the own share from the
''' percentage, spreads it per day when prorating is checked, then either appends a row (empty
''' lbFila) or overwrites the selected row, and calls sumarCostes on the parent form. After an add
''' the fields are reset and the dialog stays open; after an edit it is disposed.
''' </summary>
Public Class frmEditarGastoIndirecto

    ''' <summary>
    ''' Set at Load and used only as the prorating divisor; if it stays 0, the Decimal division in
    ''' gravar throws.
    ''' </summary>
    Dim diasTrabajoEfectivo As Integer = 0

    Private Sub btnBuscarTrajador_Click(sender As Object, e As EventArgs) Handles btnBuscarTrajador.Click
        ' The type is compared in upper case, so any casing of "laboral" opens the worker list and
        ' every other type opens the supplier list.
        If Me.txtTipoGasto.Text.ToUpper() = "LABORAL" Then
            With frmListadoObreros
                .destino.Text = "editarGastoIndirecto"
                .ShowDialog()
            End With
        Else
            With frmListadoProveedores
                .destino.Text = "editarGastoIndirecto"
                .ShowDialog()
            End With
        End If

        ' Recalculates after the modal list closes.
        calcularTotal()
    End Sub

    Private Sub chProrrateo_CheckedChanged(sender As Object, e As EventArgs) Handles chProrrateo.CheckedChanged
        If chProrrateo.Checked Then
            ' Only the caption changes; the entered price is not converted.
            Label3.Text = "Precio/mes"
        Else
            Label3.Text = "Precio/uds"
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub
    Private Sub gravar()
        Dim tipoLinea As String = Me.txtTipoGasto.Text

        Dim porrateo As String = ""
        Dim uds As Decimal = 0
        ' Implicit String-to-Decimal conversion follows the current culture and throws on
        ' non-numeric text.
        If txtUds.Text <> "" Then uds = txtUds.Text
        Dim precio As Decimal = 0
        If txtPrecio.Text <> "" Then precio = txtPrecio.Text
        Dim total As Decimal = uds * precio

        Dim afeccion As Decimal = 0
        If txtAfeccion.Text <> "" Then afeccion = txtAfeccion.Text
        ' Example: 2 uds × 150 = 300 total; 40 afeccion gives 120 own share.
        Dim totalPropio = total * (afeccion / 100)

        If chProrrateo.Checked Then
            porrateo = "x"
            ' FormatNumber rounds the daily share to the regional default digits and is converted
            ' back to Decimal. Example: 120 / 20 days = 6, then × 5 days from udDias = 30.
            totalPropio = FormatNumber(totalPropio / diasTrabajoEfectivo)
            totalPropio = totalPropio * frmGastosIndirectos.udDias.Value
        End If
        ' An empty lbFila means a new row.
        If lbFila.Text = "" Then
            'nueva 
            With frmGastosIndirectos.lvGastos
                Dim n = .Items.Count
                ' The first column is left blank; subitems are appended in the order 1 to 8 that
                ' the edit branch indexes.
                .Items.Add("")
                .Items.Item(n).SubItems.Add(tipoLinea) 'laboral etc
                .Items.Item(n).SubItems.Add(txtConcepto.Text) ' concepto breve
                .Items.Item(n).SubItems.Add(FormatNumber(uds)) ' uds
                .Items.Item(n).SubItems.Add(FormatNumber(precio)) ' precio
                .Items.Item(n).SubItems.Add(FormatNumber(total)) 'total
                .Items.Item(n).SubItems.Add(FormatNumber(afeccion)) 'afeccion
                .Items.Item(n).SubItems.Add(porrateo) 'porrateo
                .Items.Item(n).SubItems.Add(FormatNumber(totalPropio))
                limpiar()

                frmGastosIndirectos.sumarCostes()
                txtConcepto.Select()
            End With

            Return
        End If
        With frmGastosIndirectos.lvGastos
            ' Edits whichever row is selected, not lbFila; with no selection Item(0) throws.
            Dim n = .SelectedIndices.Item(0)

            .Items.Item(n).SubItems(1).Text = tipoLinea
            .Items.Item(n).SubItems(2).Text = txtConcepto.Text 'descripcion


            .Items.Item(n).SubItems(3).Text = FormatNumber(uds) 'uds
            .Items.Item(n).SubItems(4).Text = FormatNumber(precio) 'precio/mes
            .Items.Item(n).SubItems(5).Text = FormatNumber(total) 'total
            .Items.Item(n).SubItems(6).Text = FormatNumber(afeccion) 'afeccion
            .Items.Item(n).SubItems(7).Text = porrateo 'porrateo
            .Items.Item(n).SubItems(8).Text = FormatNumber(totalPropio)

            frmGastosIndirectos.sumarCostes()
            Me.Dispose()
        End With
    End Sub
    Private Sub limpiar()
        txtConcepto.Text = ""
        ' Units reset to 1; type, percentage and prorating are kept for the next entry.
        txtUds.Text = FormatNumber(1)
        txtPrecio.Text = ""
        txtTotal.Text = ""

        lbIdSujeto.Text = ""
    End Sub

    Private Sub frmEditarGastoIndirecto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtUdsPrecio_KeyUp(sender As Object, e As KeyEventArgs) Handles txtUds.KeyUp, txtPrecio.KeyUp, txtAfeccion.KeyUp
        calcularTotal()
    End Sub
    Private Sub calcularTotal()
        Dim uds As Decimal
        If txtUds.Text <> "" Then uds = txtUds.Text
        Dim precio As Decimal
        If txtPrecio.Text <> "" Then precio = txtPrecio.Text
        Dim total As Decimal = uds * precio

        txtTotal.Text = FormatNumber(total)
    End Sub

    Private Sub txtUdsPrecio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUds.KeyPress, txtPrecio.KeyPress, txtAfeccion.KeyPress
        ' Enter saves directly from any numeric box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            gravar()
            e.Handled = True
        End If
        If e.KeyChar = "." Then
            e.Handled = True
            ' A typed point is replaced by a comma, the decimal separator the conversions expect.
            SendKeys.Send(",")
        End If

        ' Any other character is blanked so it never reaches the box.
        If InStr(1, "0123456789.,-" & ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub frmEditarGastoIndirecto_Load(sender As Object, e As EventArgs) Handles Me.Load
        diasTrabajoEfectivo = RWEMPRESA("diasTrabajoMes")

        cargarTiposGasto()
    End Sub
    Private Sub cargarTiposGasto()
        ' GROUP BY yields each stored type once.
        Dim sql As String = "SELECT tipo FROM pyt_proyectos_GastosIndirectos GROUP BY tipo"
        Dim dt As DataTable = consultar(sql, bdEmpresaServer)

        Dim col As New AutoCompleteStringCollection()

        For n As Integer = 0 To dt.Rows.Count - 1
            col.Add(dt.Rows(n).Item("tipo"))
        Next
        Me.txtTipoGasto.AutoCompleteCustomSource = col
    End Sub
End Class
