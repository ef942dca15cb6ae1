Namespace CapitalMobiliario
''' <summary>
''' Magnitudes de una liquidación: íntegra, reducciones, base, porcentaje,
''' retención y líquido.
''' </summary>
Public Class ImportesLiquidacion
    Public Integro As Decimal
    Public Reducciones As Decimal
    Public Base As Decimal
    Public Porcentaje As Decimal
    Public Retencion As Decimal
    Public Liquido As Decimal
End Class

''' <summary>
''' Cálculo de retenciones a partir del importe íntegro o del importe líquido
''' deseado:
'''   retención  = (íntegro − reducciones) × porcentaje / 100
'''   líquido    = íntegro − retención
''' Para deducir el íntegro a partir del líquido se busca el íntegro más
''' próximo (de céntimo en céntimo) que da ese líquido con el porcentaje
''' indicado.
''' </summary>
Public Module CalculoLiquidacion
    ''' <summary>
    ''' Halves round away from zero, e.g. 0.125 gives 0.13, where banker's rounding would give 0.12.
    ''' </summary>
    Private Function R2(ByVal v As Decimal) As Decimal
        Return Math.Round(v, 2, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>Calcula todas las magnitudes desde el íntegro.</summary>
    Public Function DesdeIntegro(ByVal integro As Decimal,
                                 ByVal porcentaje As Decimal,
                                 Optional ByVal reducciones As Decimal = 0D) As ImportesLiquidacion
        Dim r As New ImportesLiquidacion With {
            .Integro = R2(integro),
            .Reducciones = R2(reducciones),
            .Porcentaje = porcentaje
        }
        ' The base is not clamped, so reductions larger than the gross amount give a negative base
        ' and a negative withholding.
        r.Base = r.Integro - r.Reducciones
        ' Example: gross 1000.00 at 19% gives withholding 190.00 and net 810.00.
        r.Retencion = R2(r.Base * porcentaje / 100D)
        r.Liquido = r.Integro - r.Retencion
        Return r
    End Function

    ''' <summary>
    ''' Calcula las magnitudes desde el importe líquido deseado; el íntegro
    ''' resultante es el más próximo que genera ese líquido.
    ''' </summary>
    Public Function DesdeLiquido(ByVal liquido As Decimal,
                                 ByVal porcentaje As Decimal) As ImportesLiquidacion
        ' At 100% or more the divisor 1 - rate/100 is zero or negative.
        If porcentaje >= 100D Then Throw New ArgumentOutOfRangeException(NameOf(porcentaje))

        ' Example: net 810 at 19% gives 810 / 0.81 = 1000.00.
        Dim aprox As Decimal = R2(liquido / (1D - porcentaje / 100D))
        Dim mejor As ImportesLiquidacion = DesdeIntegro(aprox, porcentaje)

        ' Afinar a céntimos buscando el líquido exacto.
        For paso As Integer = -3 To 3
            Dim candidato As ImportesLiquidacion = DesdeIntegro(aprox + paso * 0.01D, porcentaje)
            ' The target is compared rounded, so a net with more than two decimals can still
            ' match.
            If candidato.Liquido = R2(liquido) Then Return candidato
            If Math.Abs(candidato.Liquido - liquido) < Math.Abs(mejor.Liquido - liquido) Then
                mejor = candidato
            End If
        Next

        Return mejor
    End Function
End Module
End Namespace
