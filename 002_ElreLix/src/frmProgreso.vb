Public Class frmProgreso
    Public Sub progreso(ByVal valor As Integer)
        pbProceso.Value = valor
        lbEstado.Text = Int(100 / pbProceso.Maximum * valor + 1) & "% Completado"
    End Sub
End Class
