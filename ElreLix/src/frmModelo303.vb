''' <summary>
''' Specializes the base AEAT model form for model 303, reading the "presented" checkbox and the
''' exercise year from the shared frmMod303_390 form's controls.
''' </summary>
Public Class frmModelo303
    Inherits frmModeloAeat

    Public Sub New()
        Name = "frmModelo303"
    End Sub

    Protected Overrides ReadOnly Property Modelo As String
        Get
            Return "303"
        End Get
    End Property

    Protected Overrides Function ChkPresentado() As CheckBox
        Return frmMod303_390.chModeloPresentado
    End Function

    Protected Overrides Function EjercicioActual() As Integer
        Return CInt(frmMod303_390.udEjercicio.Value)
    End Function
End Class
