Namespace Nominas

    ''' <summary>Paga extraordinaria a liquidar en el finiquito.</summary>
    Public Class PagaFiniquito
        Public Property Descripcion As String = ""
        ''' <summary>
        ''' This is the total amount of the payment, accrued over MesesDevengo months starting at
        ''' MesInicioDevengo.
        ''' </summary>
        Public Property Importe As Decimal
        ''' <summary>Mes (del 1 al 12) en que comienza el devengo de la paga.</summary>
        Public Property MesInicioDevengo As Integer = 1
        ''' <summary>Número de meses que dura el devengo de la paga.</summary>
        Public Property MesesDevengo As Integer = 12
        ''' <summary>Mes de pago de la paga extraordinaria.</summary>
        Public Property MesPago As Integer = 12
    End Class
    ''' <summary>
    ''' This class only holds the input data for a termination settlement; no calculation is done
    ''' here.
    ''' </summary>
    Public Class DatosFiniquito
        Public Property FechaAntiguedad As Date
        Public Property FechaBaja As Date
        Public Property Causa As CausaExtincion = CausaExtincion.FinContratoTemporal
        Public Property SalarioMensual As Decimal
        Public Property PagasProrrateadas As Boolean
        ''' <summary>Pagas extraordinarias a liquidar.</summary>
        Public Property Pagas As New List(Of PagaFiniquito)
        ''' <summary>
        ''' Vacation days are Decimal so that fractional days are allowed. The annual entitlement
        ''' defaults to 30 days.
        ''' </summary>
        Public Property DiasVacacionesAnuales As Decimal = 30D
        Public Property DiasVacacionesDisfrutadas As Decimal
        ''' <summary>Salario diario para el cálculo de la indemnización.</summary>
        Public Property SalarioDiarioIndemnizacion As Decimal
        ''' <summary>Indemnización pactada en el contrato.</summary>
        Public Property IndemnizacionPactada As Decimal
    End Class

End Namespace
