''' <summary>
''' Copies the typed concept into frmEditarAlbaran.txtConceptoPartida and disposes this form,
''' whether the accept button or Escape is used.
''' </summary>
Public Class frmConceptoAlbaran

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        enviar()
    End Sub

    Private Sub txtConcepto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConcepto.KeyDown
        Select Case e.KeyCode
            ' Escape sends the text too, rather than cancelling.
            Case Keys.Escape
                enviar()
        End Select
    End Sub

    Private Sub enviar()
        frmEditarAlbaran.txtConceptoPartida.Text = txtConcepto.Text
        Me.Dispose()
    End Sub
End Class
