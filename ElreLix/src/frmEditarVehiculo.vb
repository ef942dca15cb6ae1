''' <summary>
''' Collects one vehicle's data, requires plate, make and model, and passes every field back to
''' frmEditarCliente.cargarVehiculo before disposing itself. cargarMarcas fills the make box's
''' autocomplete list from the shared database, so it must run before the user types for suggestions
''' to appear. The three date boxes are rewritten through formatoCortoFecha whenever they lose
''' focus.
''' </summary>
Public Class frmEditarVehiculo

    Friend Sub cargarMarcas()
        ' GROUP BY returns each manufacturer once, sorted, so the autocomplete list gets no
        ' duplicates.
        Dim dt As DataTable = consultar("SELECT fabricante FROM fabricantesVehiculos GROUP BY fabricante ORDER BY fabricante", bdComunServer)
        For Each d As Object In dt.Rows
            txtMarca.AutoCompleteCustomSource.Add(CStr(d("fabricante")))
        Next
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    Private Sub gravar()
        ' Checks run in order plate, make, model; the first empty box shows a message, takes focus
        ' and stops the save.
        If txtMatricula.Text = "" Then
            MsgBox("Debe poner la matricula")
            txtMatricula.Focus()
            Exit Sub
        End If
        If txtMarca.Text = "" Then
            MsgBox("Debe poner la marca")
            txtMarca.Focus()
            Exit Sub
        End If
        If txtModelo.Text = "" Then
            MsgBox("Debe poner el modelo")
            txtModelo.Focus()
            Exit Sub
        End If

        ' The remaining fields may still be empty and are passed as typed.
        frmEditarCliente.cargarVehiculo(lbFila.Text, txtMarca.Text, txtModelo.Text, txtMatricula.Text, txtBastidor.Text, txtTipo.Text, txtCilindrada.Text, txtPotencia.Text, txtMatriculacion.Text, txtCombustible.Text, txtPaisFabricacion.Text, txtColor.Text, txtKilometros.Text, txtTipoMotor.Text, txtFechaFabricacion.Text, txtFechaCompra.Text)
        Me.Dispose()
    End Sub

    Private Sub txtMatriculacion_LostFocus(sender As Object, e As EventArgs) Handles txtMatriculacion.LostFocus
        ' The current year is passed along with the typed text.
        txtMatriculacion.Text = formatoCortoFecha(txtMatriculacion.Text, Date.Now.Year)
    End Sub
    Private Sub txtFechaCompra_LostFocus(sender As Object, e As EventArgs) Handles txtFechaCompra.LostFocus
        txtFechaCompra.Text = formatoCortoFecha(txtFechaCompra.Text, Date.Now.Year)
    End Sub
    Private Sub txtFechaFabricacion_LostFocus(sender As Object, e As EventArgs) Handles txtFechaFabricacion.LostFocus
        txtFechaFabricacion.Text = formatoCortoFecha(txtFechaFabricacion.Text, Date.Now.Year)
    End Sub

    Private Sub frmEditarVehiculo_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing disposes the form, as a successful save does.
        Me.Dispose()
    End Sub
End Class
