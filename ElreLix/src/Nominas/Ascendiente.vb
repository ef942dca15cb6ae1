Namespace Nominas

    ''' <summary>
    ''' One ascendant, held in DatosIrpf.Ascendientes.
    ''' </summary>
    Public Class Ascendiente
        Public Property AnioNacimiento As Integer
        Public Property Discapacidad As GradoDiscapacidad = GradoDiscapacidad.Ninguna
        Public Property Convivencia As Integer = 1   ' 1=convive con el contribuyente, 2=no convive
    End Class

End Namespace
