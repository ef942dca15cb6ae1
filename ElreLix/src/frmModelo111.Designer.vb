Partial Class frmModelo111
    Inherits frmModeloAeat

    Private Sub InitializeComponent()
    End Sub

End Class
