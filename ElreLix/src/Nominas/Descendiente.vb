' Holds one descendant's birth year, disability grade and whether they count fully or only as a
' share.
Namespace Nominas

    Public Class Descendiente
        Public Property AnioNacimiento As Integer
        Public Property Discapacidad As GradoDiscapacidad = GradoDiscapacidad.Ninguna
        Public Property PorEntero As Boolean = True   ' True=descendiente completo, False=media entre parientes
    End Class

End Namespace
