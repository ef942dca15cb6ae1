' Holds one payroll concept line: an amount plus flags. By default it counts for CotizaCC and
' CotizaAT, is taxed under IRPF, is prorated by days and is not paid in kind.
Namespace Nominas
Public Class LineaConcepto

    Public Property Codigo As String = ""
    Public Property Descripcion As String = ""
    Public Property Importe As Decimal

    Public Property CotizaCC As Boolean = True
    Public Property CotizaAT As Boolean = True

    Public Property TributaIRPF As Boolean = True

    Public Property EsEspecie As Boolean = False
    Public Property ProrrateaPorDias As Boolean = True

    ' Horas extra
    Public Property EsPagaExtra As Boolean = False
    Public Property HoraExtra As ClaseHoraExtra = ClaseHoraExtra.Ninguna
End Class

End Namespace
