' Carries the input of one payroll settlement as a plain mutable object with no logic; the
' contract and the three lists start as new empty instances.
Option Strict On
Option Explicit On
Option Infer Off

Namespace Nominas

    ''' <summary>Datos de entrada de la liquidación de una nómina.</summary>
    Public Class DatosNomina
        Public Property Anio As Integer
        Public Property Mes As Integer
        Public Property Contrato As New DatosContrato
        Public Property Conceptos As New List(Of LineaConcepto)()
        Public Property ProcesosIT As New List(Of ProcesoIT)()
        Public Property BaseCCMesAnterior As Decimal
        ''' <summary>
        ''' Is 30 when the caller never sets it.
        ''' </summary>
        Public Property DiasMesAnterior As Integer = 30
        Public Property TipoIRPF As Decimal
        Public Property OtrasDeducciones As New List(Of LineaConcepto)()
    End Class

End Namespace
