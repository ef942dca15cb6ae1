Namespace Nominas

    ''' <summary>
    ''' Resultado del cálculo del tipo de retención.
    ''' </summary>
    Public Class ResultadoIrpf
        Public Property RendimientoNeto As Decimal
        Public Property OtrosGastos As Decimal
        Public Property ReduccionTrabajo As Decimal
        Public Property ReduccionesAdicionales As Decimal
        Public Property BaseRetencion As Decimal
        Public Property MinimoPersonalFamiliar As Decimal
        Public Property Cuota1 As Decimal
        Public Property Cuota2 As Decimal
        Public Property Cuota As Decimal
        Public Property LimiteExcluyente As Decimal
        Public Property Exento As Boolean
        Public Property Limite43Aplicado As Boolean
        Public Property MinoracionVivienda As Decimal

        ''' <summary>Tipo final de retención (%). Se redondea a dos decimales.</summary>
        Public Property TipoRetencion As Decimal
        ''' <summary>Importe ANUAL retenido con ese tipo.</summary>
        Public Property ImporteAnual As Decimal
        Public Property Notas As New List(Of String)
    End Class

    ''' <summary>
    ''' Motor de cálculo del tipo de retención IRPF para rendimientos del trabajo.
    ''' Recibe los parámetros del ejercicio y los datos del
    ''' perceptor/contrato, y devuelve el porcentaje de retención.
    '''
    ''' Seguimiento del método: Real Decreto 439/2007 (RIRPF).
    ''' </summary>
    Public Class CalculadoraIrpf

        Private ReadOnly p As ParametrosIrpf

        Public Sub New(parametros As ParametrosIrpf)
            Me.p = parametros
        End Sub

        ''' <summary>Calcula el tipo de retención para el año completo.</summary>
        Public Function Calcular(d As DatosIrpf) As ResultadoIrpf
            Dim r As New ResultadoIrpf()
            Dim retribucion = d.RetribucionAnual

            If retribucion <= 0 Then
                r.Notas.Add("Sin retribuciones: no hay retención.")
                Return r
            End If

            ' ===== PASO 1: Rendimiento neto del trabajo =====
            Dim rnt = retribucion - d.ReduccionIrregulares - d.CotizacionesAnuales
            rnt = Math.Max(0D, rnt)
            r.RendimientoNeto = rnt

            ' ===== PASO 2: Otros gastos deducibles + reducción movilidad =====
            Dim otrosGastos = p.OtrosGastosGeneral
            If d.MovilidadGeografica Then otrosGastos += p.IncrementoMovilidad
            Select Case d.Discapacidad
                Case GradoDiscapacidad.Entre33y65
                    otrosGastos += p.IncrementoDiscapacidad33
                Case GradoDiscapacidad.Igual33y65ConMovilidadReducida,
                     GradoDiscapacidad.Igual65OSuperior
                    otrosGastos += p.IncrementoDiscapacidad65
            End Select
            r.OtrosGastos = otrosGastos

            ' ===== PASO 3: Reducción por obtención de rendimientos del trabajo =====
            r.ReduccionTrabajo = ReduccionTrabajo(rnt)

            ' ===== PASO 4: Base de retención =====
            Dim baseRet = rnt - otrosGastos - r.ReduccionTrabajo
            baseRet = Math.Max(0D, baseRet)

            ' ===== PASO 5: Reducciones adicionales =====
            Dim reducAdic As Decimal = 0
            ' This applies only with three or more descendants.
            If d.Descendientes.Count > 2 Then reducAdic += p.ReduccionMasDosDescendientes
            If d.Pensionista Then reducAdic += p.ReduccionPensionista
            If d.DesempleadoInscrito Then reducAdic += p.ReduccionDesempleado
            r.ReduccionesAdicionales = reducAdic
            ' Pension payments to a spouse come off last, floored at zero.
            baseRet = Math.Max(0D, baseRet - reducAdic - d.PensionCompensatoriaConyuge)
            r.BaseRetencion = baseRet

            ' ===== PASO 6: Mínimo personal y familiar =====
            r.MinimoPersonalFamiliar = MinimoPersonalFamiliar(d)

            ' ===== PASO 7: Determinación del tipo de retención =====
            ' Límite excluyente (columna por nº de descendientes — 2+ se agrupan).
            Dim colDesc = Math.Min(2, d.Descendientes.Count)
            ' Situacion is used as a 1-based row number, so the first situation maps to row 0 of
            ' LimitesExcluyentes.
            Dim fila As Integer = d.Situacion - 1
            Dim limiteExcluyente = p.LimitesExcluyentes(fila, colDesc)
            ' Si la situación no tiene límite para ese número de descendientes
            ' se aplica el límite de la situación 3.
            If limiteExcluyente = 0D Then
                limiteExcluyente = p.LimitesExcluyentes(2, colDesc)
                r.Notas.Add("Situación familiar 1 sin descendientes: se aplica el límite de la situación 3.")
            End If
            r.LimiteExcluyente = limiteExcluyente

            ' Gross pay is compared, not the base, and pay equal to the limit counts as exempt.
            ' Cuota and TipoRetencion stay 0.
            If retribucion <= limiteExcluyente Then
                ' Está por debajo del límite excluyente: no tributa, tipo 0 %.
                r.Exento = True
                r.Notas.Add($"Retribución ({retribucion:N2}) no supera el límite excluyente ({limiteExcluyente:N2}): tipo 0.")
                Return r
            End If

            ' 7.1 Cuota íntegra. Las anualidades por alimentos a hijos se aplican
            '     por separado siempre que no superen la base.
            Dim baseCuota As Decimal = baseRet
            Dim anualidades = d.AnualidadesAlimentosHijos
            ' Annuities apply only when positive and strictly below the base. Both parts start
            ' from the lowest bracket. Example: base 30000 and annuities 6000 give Escala(24000) +
            ' Escala(6000).
            If anualidades > 0D AndAlso anualidades < baseCuota Then
                r.Cuota1 = Escala(baseCuota - anualidades) + Escala(anualidades)
                r.Cuota2 = Escala(r.MinimoPersonalFamiliar + p.IncrementoMinimoAnualidades)
            Else
                r.Cuota1 = Escala(baseCuota)
                r.Cuota2 = Escala(r.MinimoPersonalFamiliar)
            End If
            ' Floored at zero when the tax on the minimum exceeds the tax on the base.
            Dim cuotaRetencion = Math.Max(0D, r.Cuota1 - r.Cuota2)

            ' 7.3 Límite del 43%: la cuota no supera (R - límite excluyente) * 43%.
            If retribucion <= p.UmbralLimite43 Then
                Dim limite43 = ((retribucion - limiteExcluyente) * p.PorcentajeLimite) / 100D
                If cuotaRetencion > limite43 Then cuotaRetencion = limite43 : r.Limite43Aplicado = True
            End If

            ' Factor Ceuta / Melilla.
            If d.CeutaMelilla Then cuotaRetencion *= p.FactorCeutaMelilla

            ' Only the stored value is rounded. The rest of the steps keep using the unrounded
            ' cuotaRetencion.
            r.Cuota = Redondeo.R2(cuotaRetencion)

            ' 7.5 Préstamo para la adquisición de vivienda (si aplicaría).
            Dim cuotaEfectiva = cuotaRetencion
            ' The housing reduction lowers only the effective amount, and r.Cuota keeps the amount
            ' before it. Pay equal to the threshold gets no reduction.
            If d.PrestamoVivienda AndAlso retribucion < p.UmbralPrestamoVivienda Then
                r.MinoracionVivienda = Redondeo.R2(retribucion * p.PorcentajePrestamoVivienda / 100D)
                cuotaEfectiva = Math.Max(0D, cuotaRetencion - r.MinoracionVivienda)
            End If

            ' 7.6 Tipo de retención (se redondea a dos decimales).
            Dim tipo = Redondeo.T2((cuotaEfectiva / retribucion) * 100D)

            ' 7.7 Tipos mínimos: contrato inferior a 1 año o relación especial.
            Select Case d.Relacion
                Case RelacionIrpf.InferiorAnio
                    Dim minInferior = If(d.CeutaMelilla, 0.8D, p.TipoMinimoInferiorAnio)
                    If tipo < minInferior Then
                        tipo = minInferior
                        r.Notas.Add($"Contrato inferior al año: tipo mínimo {minInferior:N2} %.")
                    End If
                Case RelacionIrpf.RelacionEspecial
                    Dim minEsp = If(d.CeutaMelilla, 6D, p.TipoMinimoRelacionEspecial)
                    If tipo < minEsp Then
                        tipo = minEsp
                        r.Notas.Add($"Relación especial: tipo mínimo {minEsp:N2} %.")
                    End If
            End Select

            ' The maximum is applied after the minimums, so it wins if a minimum is higher.
            If tipo > p.TipoMaximo Then tipo = p.TipoMaximo

            r.TipoRetencion = tipo
            ' This uses the final rounded and clamped rate, so it can differ from Cuota.
            r.ImporteAnual = Redondeo.R2(retribucion * tipo / 100D)
            Return r
        End Function

        ''' <summary>
        ''' Tipo de retención regularizado para el resto del ejercicio. Hay que indicar
        ''' cuánto se ha retribuido y retenido HASTA HOY (meses ya cerrados y pagados).
        ''' Devuelve el tipo para el resto del ejercicio, redondeado a dos decimales.
        ''' </summary>
        Public Function TipoRegularizado(d As DatosIrpf, percibidoHastaHoy As Decimal,
                                         retenidoHastaHoy As Decimal) As Decimal
            ' This reruns the full-year calculation, so d must hold the whole year's pay, not only
            ' what remains.
            Dim res = Calcular(d)
            ' Retribución pendiente de percibir a partir de hoy.
            Dim restante = d.RetribucionAnual - percibidoHastaHoy
            ' This also keeps the division below from ever using zero.
            If restante <= 0 OrElse res.Exento Then Return 0D

            ' Cuota (sobre el año completo) menos las retenciones ya hechas.
            Dim cuota = Math.Max(0D, res.Cuota - res.MinoracionVivienda)
            ' If more has already been withheld than is due, the rate drops to 0 before the
            ' minimums apply. Example: cuota 3000, withheld 1800 and 10000 remaining give 12 %.
            Dim pendiente = Math.Max(0D, cuota - retenidoHastaHoy)
            Dim resto = Redondeo.T2((pendiente / restante) * 100D)

            ' Respeta los tipos mínimos.
            Select Case d.Relacion
                Case RelacionIrpf.InferiorAnio
                    resto = Math.Max(resto, If(d.CeutaMelilla, 0.8D, p.TipoMinimoInferiorAnio))
                Case RelacionIrpf.RelacionEspecial
                    resto = Math.Max(resto, If(d.CeutaMelilla, 6D, p.TipoMinimoRelacionEspecial))
            End Select
            Return Math.Min(resto, p.TipoMaximo)
        End Function

        ' ------------------------------------------------------------------
        '  Reducción por obtención de rendimientos del trabajo
        ' ------------------------------------------------------------------
        Public Function ReduccionTrabajo(rnt As Decimal) As Decimal
            ' The reduction is flat up to Umbral1, falls linearly up to Umbral3, and is 0 above
            ' that.
            If rnt <= p.Red20Umbral1 Then
                Return p.Red20Importe1
            ElseIf rnt <= p.Red20Umbral2 Then
                Return Redondeo.R2(p.Red20Importe1 - p.Red20Coef1 * (rnt - p.Red20Umbral1))
            ElseIf rnt <= p.Red20Umbral3 Then
                Return Redondeo.R2(p.Red20Importe2 - p.Red20Coef2 * (rnt - p.Red20Umbral2))
            Else
                Return 0D
            End If
        End Function

        ' ------------------------------------------------------------------
        '  Aplicación de la escala progresiva
        ' ------------------------------------------------------------------
        Public Function Escala(base As Decimal) As Decimal
            ' p.Escala must be sorted by Desde in ascending order. The last bracket below the base
            ' is taken, and a base equal to a Desde stays in the lower bracket. Example: Desde
            ' 10000, CuotaDesde 1900, Tipo 24 and base 15000 give 3100.
            If base <= 0 Then Return 0D
            Dim tramo = p.Escala(0)
            For Each t In p.Escala
                If base > t.Desde Then
                    tramo = t
                End If
            Next
            Return Redondeo.R2(tramo.CuotaDesde + (base - tramo.Desde) * tramo.Tipo / 100D)
        End Function

        ' ------------------------------------------------------------------
        '  Mínimo personal y familiar (Art. 57-61)
        ' ------------------------------------------------------------------
        Public Function MinimoPersonalFamiliar(d As DatosIrpf) As Decimal
            Dim edad = d.Ejercicio - d.AnioNacimiento
            Dim total = p.MinimoContribuyente

            ' Por edad del contribuyente.
            If d.AnioNacimiento > 0 Then
                If edad >= 65 Then total += p.MinimoMayor65
                If edad >= 75 Then total += p.MinimoMayor75
            End If

            ' Por discapacidad del contribuyente.
            total += MinimoDiscapacidad(d.Discapacidad, 1D)

            ' Por descendientes (en orden de antigüedad).
            Dim indice = 0
            ' Oldest children take the first entries. Entries past the end of the array reuse the
            ' last one.
            For Each desc In d.Descendientes.OrderBy(Function(x) x.AnioNacimiento)
                ' A shared child halves both the base amount and the disability amount.
                Dim factor = If(desc.PorEntero, 1D, 0.5D)
                Dim base = p.MinimoDescendientes(Math.Min(indice, p.MinimoDescendientes.Length - 1))
                ' Age comes only from the year difference.
                If (d.Ejercicio - desc.AnioNacimiento) < 3 Then
                    base += p.MinimoDescendienteMenor3
                End If
                total += base * factor
                total += MinimoDiscapacidad(desc.Discapacidad, factor)
                indice += 1
            Next

            ' Por ascendientes.
            For Each asc As Ascendiente In d.Ascendientes
                ' The amount is split among the people living with the parent, and values below 1
                ' count as 1.
                Dim nConv = New Decimal(Math.Max(1, asc.Convivencia))
                Dim edadA = d.Ejercicio - asc.AnioNacimiento
                Dim base As Decimal = 0
                ' A disabled parent qualifies at any age.
                If edadA >= 65 OrElse asc.Discapacidad <> GradoDiscapacidad.Ninguna Then base += p.MinimoAscendiente65
                If edadA >= 75 Then base += p.MinimoAscendiente75
                total += base / nConv
                total += MinimoDiscapacidad(asc.Discapacidad, 1D / nConv)
            Next

            Return Redondeo.R2(total)
        End Function

        Private Function MinimoDiscapacidad(g As GradoDiscapacidad, factor As Decimal) As Decimal
            Select Case g
                Case GradoDiscapacidad.Entre33y65
                    Return p.MinimoDiscapacidad33 * factor
                Case GradoDiscapacidad.Igual33y65ConMovilidadReducida
                    Return (p.MinimoDiscapacidad33 + p.MinimoGastosAsistencia) * factor
                Case GradoDiscapacidad.Igual65OSuperior
                    Return (p.MinimoDiscapacidad65 + p.MinimoGastosAsistencia) * factor
                Case Else
                    Return 0D
            End Select
        End Function

        ' ------------------------------------------------------------------
        '  Estimación de cotizaciones anuales a partir de la base cotizable
        ' ------------------------------------------------------------------
        Public Shared Function EstimarCotizacionesAnuales(retribucionAnualCotizable As Decimal,
                                                          cot As ParametrosCotizacion,
                                                          duracion As DuracionContrato) As Decimal
            ' The yearly base is capped at twelve times the monthly maximum.
            Dim baseCotizable = Math.Min(retribucionAnualCotizable, cot.TopeMaximoMensual * 12D)
            Dim desempleo = If(duracion = DuracionContrato.Temporal,
                               cot.DesempleoTemporal, cot.DesempleoIndefinido)
            ' Only the worker's percentages are added.
            Dim pct = cot.ContingenciasComunes.Trabajador + cot.MEI.Trabajador +
                      desempleo.Trabajador + cot.FormacionProfesional.Trabajador
            Return Redondeo.R2(baseCotizable * pct / 100D)
        End Function

    End Class

End Namespace
