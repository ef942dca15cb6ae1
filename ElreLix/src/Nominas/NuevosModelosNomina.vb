' Plain data holders for payroll input: extra payments, ProcesoIT spans and contract terms.
' DatosContrato owns its PagaExtraordinaria items in a list that starts empty.
Namespace Nominas
Public Class PagaExtraordinaria
    Public Property Descripcion As String = ""
    Public Property Importe As Decimal

End Class


Public Class ProcesoIT
    Public Property FechaBaja As Date
    ''' <summary>
    ''' Nullable, so Nothing means no FechaAlta has been recorded yet.
    ''' </summary>
    Public Property FechaAlta As Date?
    Public Property Contingencia As ContingenciaIT = ContingenciaIT.Comun
    Public Property BaseReguladoraDiaria As Decimal
    Public Property PorcentajeComplementoConvenio As Decimal
    Public Property ComplementaPrimerosDias As Boolean

End Class

Public Class DatosContrato
    Public Property GrupoCotizacion As Integer = 7
    Public Property Duracion As DuracionContrato = DuracionContrato.Indefinido
    Public Property TipoSalario As TipoSalario = TipoSalario.Mensual
    Public Property CoeficienteParcialidad As Decimal = 1
    Public Property PagasProrrateadas As Boolean = False
    Public Property PagasExtra As New List(Of PagaExtraordinaria)
    Public Property TipoAtIT As Decimal
    Public Property TipoAtIMS As Decimal
    Public Property FechaAlta As Date
    ''' <summary>
    ''' Nullable, unlike FechaAlta, so a contract may carry no FechaBaja at all.
    ''' </summary>
    Public Property FechaBaja As Date?
End Class
End Namespace
