' Money helpers that bring amounts to two decimals, either rounding halves away from zero or
' cutting the extra digits off, and apply a percentage rounded to cents.
Namespace Nominas

    Public Module Redondeo
        ''' <summary>Redondeo estándar a 2 decimales (MidpointRounding.AwayFromZero).</summary>
        Public Function R2(valor As Decimal) As Decimal
            Return Math.Round(valor, 2, MidpointRounding.AwayFromZero)
        End Function
        ''' <summary>Truncamiento sin redondeo a 2 decimales.</summary>
        Public Function T2(valor As Decimal) As Decimal
            ' Truncate goes toward zero, so -1.239 gives -1.23.
            Return Math.Truncate(valor * 100D) / 100D
        End Function
        Public Function Pct(baseImporte As Decimal, tipo As Decimal) As Decimal
            ' Example: Pct(1000.25, 19) gives R2(190.0475), which is 190.05.
            Return R2(baseImporte * tipo / 100D)
        End Function
    End Module

End Namespace
