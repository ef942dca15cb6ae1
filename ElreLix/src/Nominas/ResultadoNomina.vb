' Holds the output of one payroll settlement: a flat list of lines, each tagged with its origin,
' plus summary bases, totals and warning texts. Nothing here computes the figures, so whoever
' fills the result must set the lines and totals. LineasDe then filters the lines by origin. Lines
' can be built with the full constructor, or with the empty constructor and property setters.
Option Strict On
Option Explicit On
Option Infer Off

Namespace Nominas

    ''' <summary>Una línea de la nómina con su base, tipo e importe.</summary>
    Public Class LineaResultado
        Public Property Origen As OrigenLinea
        Public Property Codigo As String = ""
        Public Property Descripcion As String = ""
        Public Property Base As Decimal
        Public Property Tipo As Decimal
        Public Property Importe As Decimal

        Public Sub New()
        End Sub

        Public Sub New(origen As OrigenLinea, codigo As String, descripcion As String, base As Decimal, tipo As Decimal, importe As Decimal)
            Me.Origen = origen : Me.Codigo = codigo : Me.Descripcion = descripcion
            Me.Base = base : Me.Tipo = tipo : Me.Importe = importe
        End Sub

        Public Overrides Function ToString() As String
            ' Left-aligns origin, code and description in columns 18, 8 and 40 wide, and
            ' right-aligns the three amounts in fixed widths with two decimals in the current
            ' culture, so the lines print as a table; longer texts push the later columns right.
            Return String.Format("{0,-18} {1,-8} {2,-40} base {3,12:N2}  tipo {4,6:N2}  importe {5,12:N2}",
                                 Origen, Codigo, Descripcion, Base, Tipo, Importe)
        End Function
    End Class

    ''' <summary>Resultado de la liquidación.</summary>
    Public Class ResultadoNomina

        Public Property DiasPeriodo As Integer
        Public Property DiasTrabajados As Integer
        Public Property DiasIT As Integer
        Public Property Lineas As New List(Of LineaResultado)()

        'Bases y datos del resumen
        Public Property RemuneracionMensual As Decimal
        Public Property ProrrataPagasExtra As Decimal
        Public Property BaseCC As Decimal
        Public Property BaseCP As Decimal
        Public Property BaseHorasExtraNormales As Decimal
        Public Property BaseHorasExtraFuerzaMayor As Decimal
        Public Property BaseIRPF As Decimal
        Public Property ExcesoSolidaridad As Decimal

        'Totales
        Public Property TotalDevengado As Decimal
        Public Property TotalEspecie As Decimal
        Public Property TotalDeduccionesSS As Decimal
        Public Property RetencionIRPF As Decimal
        Public Property TotalOtrasDeducciones As Decimal
        Public Property LiquidoPercibir As Decimal
        Public Property TotalAportacionEmpresa As Decimal
        Public Property PagoDelegadoIT As Decimal
        Public Property TotalLiquidacionSS As Decimal
        Public Property CosteEmpresa As Decimal

        Public Property Avisos As New List(Of String)()

        ''' <summary>
        ''' Returns a deferred query that reads Lineas only when enumerated, so lines added after
        ''' the call still appear.
        ''' </summary>
        Public Function LineasDe(origen As OrigenLinea) As IEnumerable(Of LineaResultado)
            Return Lineas.Where(Function(l) l.Origen = origen)
        End Function
    End Class

End Namespace
