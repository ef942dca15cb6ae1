' Copies the typed concept into the txtConceptoPartida box of the default frmEditarPresupuesto
' form and closes, on the accept button or Escape.
Imports System.Windows.Forms

Public Class frmConceptoPresupuesto

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        enviar()
    End Sub

    Private Sub txtConcepto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConcepto.KeyDown

        Select Case e.KeyCode

            Case Windows.Forms.Keys.Escape
                enviar()

        End Select

    End Sub

    Private Sub enviar()

        My.Forms.frmEditarPresupuesto.txtConceptoPartida.Text = Me.txtConcepto.Text
        ' Disposing last means txtConcepto is read before the form is released.
        Me.Dispose()

    End Sub


End Class
