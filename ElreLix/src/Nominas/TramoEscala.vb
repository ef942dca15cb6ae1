' One bracket of a tax scale: lower bound, accumulated quota at that bound, percentage rate.
Namespace Nominas

    Public Class TramoEscala
        Public Property Desde As Decimal
        Public Property CuotaDesde As Decimal
        Public Property Tipo As Decimal
    End Class

End Namespace
