' Wires the form's accept button so that each click runs gravar.
Partial Public Class frmEditarUsuario
    Inherits System.Windows.Forms.Form

#Region "BOTONES"


    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        gravar()
    End Sub


#End Region


End Class
