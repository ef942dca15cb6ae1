' Handles the payment fields of the edit form: Enter in the amount box saves the payment through
' gravarCobro, the box filters keystrokes, and the payment date is reformatted when it loses
' focus.
Partial Public Class frmEditarAlbaran
    Inherits System.Windows.Forms.Form

    Private Sub txtImporteCobro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporteCobro.KeyPress
        If e.KeyChar = Chr(13) Then
            gravarCobro()

            e.Handled = True
        End If
        ' A typed period is swallowed and a comma is sent in its place, so the decimal separator
        ' arrives as a comma.
        If e.KeyChar = "." Then
            e.Handled = True
            SendKeys.Send(",")
        End If
        ' Keys outside digits, separators, minus and backspace are blanked to Chr(0), including
        ' Enter after saving.
        If InStr(1, "0123456789.,-" & Chr(8), e.KeyChar) = 0 Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    Private Sub txtFechaCobro_LostFocus(sender As Object, e As EventArgs) Handles txtFechaCobro.LostFocus
        ' Passes the current year along with the typed text.
        txtFechaCobro.Text = formatoCortoFecha(txtFechaCobro.Text, Date.Now.Year)
    End Sub

    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged

    End Sub


    Private Sub txtCif_TextChanged(sender As Object, e As EventArgs) Handles txtCif.TextChanged
    End Sub

    Private Sub txtEspecificaciones_TextChanged(sender As Object, e As EventArgs) Handles txtEspecificaciones.TextChanged

    End Sub
End Class
