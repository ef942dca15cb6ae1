' Holds empty handlers on a Windows Forms form for a tab page click, a picture box click and a
' text box text change.
Partial Public Class frmModelo390
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached to an event with AddHandler.
    ''' </summary>
    Private Sub frmModelo390_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub txtActividad0_TextChanged(sender As Object, e As EventArgs) Handles txtActividad0.TextChanged

    End Sub

End Class
