''' <summary>
''' Edits the amount in one row of frmEditarIncidenciaPagoFacturas.lvIncidencia. Both the accept
''' button and Enter call gravar. gravar rejects empty or non-numeric input, writes the formatted
''' amount into the fifth column of the row whose index is in lbFila, and disposes the form.
''' </summary>
Public Class frmEditarIncidenciaPagoFactura
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub

    Private Sub frmEditarIncidenciaCobroFactura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporte.KeyPress
        If e.KeyChar = Chr(13) Then
            gravar()
            e.Handled = True
        End If
        ' A typed dot is swallowed and sent again as a comma, which the filter below lets through.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Any key other than a digit, separator, minus sign or backspace has its character
        ' overwritten.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then e.KeyChar = ""
    End Sub

    Private Sub gravar()
        If txtImporte.Text = "" OrElse Not IsNumeric(txtImporte.Text) Then
            MsgBox("Debe poner el importe", vbInformation, "Aviso")
            Exit Sub
        End If

        ' lbFila holds the zero-based index of the list row to update.
        Dim indice As Integer = CInt(lbFila.Text)
        frmEditarIncidenciaPagoFacturas.lvIncidencia.Items(indice).SubItems(4).Text = FormatNumber(txtImporte.Text)
        Me.Dispose()
    End Sub

End Class
