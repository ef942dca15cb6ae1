Namespace Nominas

    ''' <summary>
    ''' Percentages are stored as whole numbers (43 means 43%), which is the form Pct expects.
    ''' FactorCeutaMelilla is the exception.
    ''' </summary>
    Public Class ParametrosIrpf
        Public Property Ejercicio As Integer
        Public Property OtrosGastosGeneral As Decimal         ' Art.19: otros gastos, envase general
        Public Property IncrementoMovilidad As Decimal        ' Art.19: trabajadores móviles
        Public Property IncrementoDiscapacidad33 As Decimal   ' Art.19: plan. individual 33%-65%
        Public Property IncrementoDiscapacidad65 As Decimal   ' Art.19: plan. individual >=65%
        ''' <summary>
        ''' With the 2026 figures, Red20Importe1 − Red20Coef1 × (Red20Umbral2 − Red20Umbral1) = 7302
        ''' − 1.75 × 2821.52 = 2364.34, which equals Red20Importe2. Keep these four values
        ''' consistent.
        ''' </summary>
        Public Property Red20Umbral1 As Decimal   ' Art.20.1.a): umbral limitc
        Public Property Red20Importe1 As Decimal   ' Art.20.1.a): cantidad fija
        Public Property Red20Umbral2 As Decimal   ' Art.20.1.a): umbral limitc
        Public Property Red20Coef1 As Decimal   ' Art.20.1.a): coeficiente multiplicador
        Public Property Red20Importe2 As Decimal   ' Art.20.1.a): cantidad decreciente
        ''' <summary>
        ''' With the 2026 figures, 2364.34 − 1.14 × (19747.5 − 17673.52) ≈ 0, so the amount reaches
        ''' zero at Red20Umbral3.
        ''' </summary>
        Public Property Red20Umbral3 As Decimal   ' Art.20.1.b): umbral mínimo
        Public Property Red20Coef2 As Decimal   ' Art.20.1.b): coeficiente
        Public Property ReduccionMasDosDescendientes As Decimal   ' Art.20.2: más de dos descendientes (40%)
        Public Property ReduccionPensionista As Decimal           ' Art.20.3: perceptor de pensión
        Public Property ReduccionDesempleado As Decimal  ' Art.20.4: desempleado con prestación contributiva
        Public Property MinimoContribuyente As Decimal         ' Art.57.1: mínimo del contribuyente 
        Public Property MinimoMayor65 As Decimal               ' Art.57.1: incremento por edad mayor de 65 
        Public Property MinimoMayor75 As Decimal               ' Art.57.1: incremento por edad mayor de 75 
        ''' <summary>
        ''' Four ascending entries; the caller picks the index.
        ''' </summary>
        Public Property MinimoDescendientes As Decimal()       ' Art.58.1.a): minimo por descendientes 
        Public Property MinimoDescendienteMenor3 As Decimal   ' Art.58.1.a): por cada descendiente menor de 3 años 
        Public Property MinimoAscendiente65 As Decimal         ' Art.58.1.b): minimo por cada ascendiente mayor de 65 
        Public Property MinimoAscendiente75 As Decimal         ' Art.58.1.b): minimo por cada ascendiente mayor de 75 
        Public Property MinimoDiscapacidad33 As Decimal        ' Art.60.1.a): minimo por discapacidad entre 33% y 65% 
        Public Property MinimoDiscapacidad65 As Decimal        ' Art.60.a): minimo por discapacidad superior al 65% 
        Public Property MinimoGastosAsistencia As Decimal      ' Art.60.b): minimo de gastos por asistencia a terceras personas 
        Public Property IncrementoMinimoAnualidades As Decimal ' Art.32.2: incremento anual minimo por mantenimiento de anualidades (a alimentos o pensiones compensatorias) 
        Public Property Escala As New List(Of TramoEscala)
        Public Property LimitesExcluyentes As Decimal(,)    ' dim 0: ninguna=0, una=1, dos=2 — dim 1: sin_reduc=0, reduc200=1, reduc300=2
        ''' <summary>
        ''' The 2026 value equals the Desde of the 37% band in Escala.
        ''' </summary>
        Public Property UmbralLimite43 As Decimal         ' Art.83.2: umbral del límite
        Public Property PorcentajeLimite As Decimal    ' Art.83.2: porcentaje del exceso
        Public Property UmbralPrestamoVivienda As Decimal  ' Art.68.1.5.º: umbral máximo de base para el cálculo
        Public Property PorcentajePrestamoVivienda As Decimal        ' Art.68.1.5.º: porcentaje de deducción
        Public Property TipoMinimoInferiorAnio As Decimal
        Public Property TipoMinimoRelacionEspecial As Decimal
        ''' <summary>
        ''' The 2026 value equals the Tipo of the top band in Escala.
        ''' </summary>
        Public Property TipoMaximo As Decimal
        ''' <summary>
        ''' This is a fraction (0.4), not a percentage like the other Tipo fields.
        ''' </summary>
        Public Property FactorCeutaMelilla As Decimal

        ''' <summary>
        ''' Each call returns a new instance, so callers can change it without affecting others.
        ''' </summary>
        Public Shared Function Ejercicio2026() As ParametrosIrpf
            Dim p As New ParametrosIrpf With {
                .Ejercicio = 2026,
                .OtrosGastosGeneral = 2000D,
                .IncrementoMovilidad = 2000D,
                .IncrementoDiscapacidad33 = 3500D,
                .IncrementoDiscapacidad65 = 7750D,
                .Red20Umbral1 = 14852D,
                .Red20Importe1 = 7302D,
                .Red20Umbral2 = 17673.52D,
                .Red20Coef1 = 1.75D,
                .Red20Importe2 = 2364.34D,
                .Red20Umbral3 = 19747.5D,
                .Red20Coef2 = 1.14D,
                .ReduccionMasDosDescendientes = 600D,
                .ReduccionPensionista = 600D,
                .ReduccionDesempleado = 1200D,
                .MinimoContribuyente = 5550D,
                .MinimoMayor65 = 1150D,
                .MinimoMayor75 = 1400D,
                .MinimoDescendientes = {2400D, 2700D, 4000D, 4500D},
                .MinimoDescendienteMenor3 = 2800D,
                .MinimoAscendiente65 = 1150D,
                .MinimoAscendiente75 = 1400D,
                .MinimoDiscapacidad33 = 3000D,
                .MinimoDiscapacidad65 = 9000D,
                .MinimoGastosAsistencia = 3000D,
                .IncrementoMinimoAnualidades = 1980D,
                .UmbralLimite43 = 35200D,
                .PorcentajeLimite = 43D,
                .UmbralPrestamoVivienda = 33007.2D,
                .PorcentajePrestamoVivienda = 2D,
                .TipoMinimoInferiorAnio = 2D,
                .TipoMinimoRelacionEspecial = 15D,
                .TipoMaximo = 47D,
                .FactorCeutaMelilla = 0.4D
            }
            ' This is a 3x3 array, so indexes outside 0–2 throw IndexOutOfRangeException.
            p.LimitesExcluyentes = {
                {0D, 17644D, 18694D},
                {17197D, 18130D, 19262D},
                {15876D, 16342D, 16867D}
            }
            ' Keep the bands sorted by Desde. Each CuotaDesde equals the previous CuotaDesde plus
            ' (Desde − previous Desde) × previous Tipo / 100. Examples: 12450 × 19% = 2365.5, and
            ' 2365.5 + 7750 × 24% = 4225.5.
            p.Escala.Add(New TramoEscala() With {.Desde = 0D, .CuotaDesde = 0D, .Tipo = 19D})
            p.Escala.Add(New TramoEscala() With {.Desde = 12450D, .CuotaDesde = 2365.5D, .Tipo = 24D})
            p.Escala.Add(New TramoEscala() With {.Desde = 20200D, .CuotaDesde = 4225.5D, .Tipo = 30D})
            p.Escala.Add(New TramoEscala() With {.Desde = 35200D, .CuotaDesde = 8725.5D, .Tipo = 37D})
            p.Escala.Add(New TramoEscala() With {.Desde = 60000D, .CuotaDesde = 17901.5D, .Tipo = 45D})
            p.Escala.Add(New TramoEscala() With {.Desde = 300000D, .CuotaDesde = 125901.5D, .Tipo = 47D})
            Return p
        End Function
    End Class

End Namespace
