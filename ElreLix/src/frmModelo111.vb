' Overrides its inherited members to fix the form name, report model "111", and read the presented
' checkbox and exercise year from frmMod111_190's controls.
Partial Class frmModelo111

    Public Sub New()
        MyBase.New()
        Me.Name = "frmModelo111"
    End Sub

    Protected Overrides ReadOnly Property Modelo() As String
        Get
            Return "111"
        End Get
    End Property

    Protected Overrides Function ChkPresentado() As CheckBox
        Return frmMod111_190.chModeloPresentado
    End Function

    Protected Overrides Function EjercicioActual() As Integer
        Return CInt(frmMod111_190.udEjercicio.Value)
    End Function

End Class
