''' <summary>
''' Moves the bar to valor and labels the truncated percentage of Maximum, so 37 of 200 shows 18%.
''' </summary>
Public Class frmProgreso
    Public Sub progreso(ByVal valor As Integer)
        pbProceso.Value = valor
        lbEstado.Text = Int(100.0 * valor / pbProceso.Maximum) & "% Completado"
    End Sub
End Class
