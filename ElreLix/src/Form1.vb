''' <summary>
''' Form class whose panel-move and stock-label-click handlers have empty bodies, so those events
''' change nothing.
''' </summary>
Public Class Form1
    Private Sub Label1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Panel1_Move(sender As Object, e As EventArgs) Handles Panel1.Move

    End Sub

    Private Sub lbStock_Click(sender As Object, e As EventArgs) Handles lbStock.Click

    End Sub
End Class
