Namespace Nominas

    ''' <summary>
    ''' Motor de cálculo de la nómina. Función pura: recibe los datos y devuelve un
    ''' <see cref="ResultadoNomina"/> con los devengos, las prestaciones de incapacidad temporal,
    ''' las bases de cotización, las cotizaciones, la retención de IRPF y el líquido a percibir.
    '''
    ''' Se calculan dos bases: la de contingencias comunes (CC), que sustenta CC, MEI y la
    ''' cotización de solidaridad, y la de contingencias profesionales (CP), que además incluye
    ''' las horas extraordinarias y sustenta desempleo, FOGASA, formación profesional y AT y EP.
    ''' </summary>
    Public Class CalculadoraNomina
        Private ReadOnly cot As ParametrosCotizacion

        ''' <summary>
        ''' Recibe los parámetros de cotización del periodo de cálculo.
        ''' </summary>
        Public Sub New(parametros As ParametrosCotizacion)
            cot = parametros
        End Sub

        Public Function Calcular(d As DatosNomina) As ResultadoNomina
            Dim r As New ResultadoNomina()
            Dim c As DatosContrato = d.Contrato
            Dim g As LimitesGrupo = cot.Grupo(c.GrupoCotizacion)

            Dim inicio As New Date(d.Anio, d.Mes, 1)
            ' The last day of the month gives the number of calendar days, for example 29 in a
            ' leap-year February.
            Dim fin As Date = inicio.AddMonths(1).AddDays(-1D)
            Dim diasMes As Integer = fin.Day
            ' Criterio de 30 días para nóminas mensuales; días naturales del mes en las diarias.
            r.DiasPeriodo = If(c.TipoSalario = TipoSalario.Mensual, 30, diasMes)

            Dim desde As Date = If(c.FechaAlta > inicio, c.FechaAlta, inicio)
            Dim hasta As Date = fin
            If c.FechaBaja.HasValue AndAlso c.FechaBaja.Value < fin Then hasta = c.FechaBaja.Value
            ' If the worker is not registered in the month, the result is returned empty with just
            ' a warning.
            If hasta < desde Then
                r.Avisos.Add("El trabajador no está de alta en el periodo.")
                Return r
            End If

            ' Mes completo de alta: se liquidan los días del periodo; si no, los días naturales
            ' de alta.
            Dim mesCompleto As Boolean = (desde = inicio AndAlso hasta = fin)
            Dim diasTrabajados As Integer
            If mesCompleto Then
                diasTrabajados = r.DiasPeriodo
            Else
                ' The count includes both ends, so a partial month uses calendar days even for
                ' monthly salaries. For example, joining on the 10th of a 31-day month gives 22
                ' days.
                diasTrabajados = CInt((hasta - desde).TotalDays) + 1
            End If

            ' ---- Procesos de incapacidad temporal solapados -------------------------------
            ' Los días de IT del periodo se calculan por solape de cada proceso con el alta.
            Dim itPorProceso As New List(Of (Proceso As ProcesoIT, Dias As List(Of Integer)))()
            Dim diasIT As Integer = 0
            For Each it In d.ProcesosIT
                Dim perDesde As Date = If(it.FechaBaja > desde, it.FechaBaja, desde)
                Dim perHasta As Date = hasta
                ' FechaAlta is the first day back at work, so the leave ends the day before.
                If it.FechaAlta.HasValue AndAlso it.FechaAlta.Value.AddDays(-1D) < perHasta Then
                    perHasta = it.FechaAlta.Value.AddDays(-1D)
                End If
                Dim lista As New List(Of Integer)()
                Dim f As Date = perDesde
                While f <= perHasta
                    ' The day number counts from the start of the leave process, not from the
                    ' start of the month, so a process carried over keeps its numbering. For
                    ' example, leave starting on 25 January makes 1 February day 8.
                    Dim dia As Integer = CInt((f - it.FechaBaja).TotalDays) + 1
                    ' La IT por contingencias profesionales cubre desde el día siguiente al de baja.
                    If it.Contingencia <> ContingenciaIT.Profesional OrElse dia <> 1 Then lista.Add(dia)
                    f = f.AddDays(1D)
                End While
                itPorProceso.Add((it, lista))
                ' Days from overlapping processes are added up; only monthly salaries are capped
                ' below.
                diasIT += lista.Count
            Next
            ' En las nóminas mensuales los días de IT no superan los días de alta.
            If c.TipoSalario = TipoSalario.Mensual AndAlso diasIT > diasTrabajados Then diasIT = diasTrabajados
            ' Mes completo de baja: se computan todos los días del periodo.
            If c.TipoSalario = TipoSalario.Mensual AndAlso mesCompleto AndAlso diasIT = diasMes Then
                diasIT = r.DiasPeriodo
            End If
            r.DiasIT = diasIT

            ' The maximum keeps the days worked at zero or above.
            r.DiasTrabajados = Math.Max(0, diasTrabajados - diasIT)

            ' ---- Devengos -----------------------------------------------------------------
            ' Las horas extraordinarias (normales y de fuerza mayor) tienen su propia base y tipo
            ' de cotización y se suman solo a la base de contingencias profesionales.
            Dim baseCC As Decimal = 0D
            Dim baseCP As Decimal = 0D
            Dim heNormales As Decimal = 0D
            Dim heFM As Decimal = 0D
            Dim irpfBase As Decimal = 0D
            For Each l In d.Conceptos
                Dim importe = l.Importe
                ' Prorrateo por días de los conceptos que lo indican. Pagas y horas
                ' extraordinarias no se prorratean.
                If l.ProrrateaPorDias AndAlso l.HoraExtra = ClaseHoraExtra.Ninguna AndAlso Not l.EsPagaExtra Then
                    If c.TipoSalario = TipoSalario.Diario Then
                        ' En el salario diario el importe se devenga por cada día trabajado.
                        importe = Redondeo.R2(l.Importe * r.DiasTrabajados)
                    ElseIf r.DiasTrabajados <> r.DiasPeriodo Then
                        ' For example, 1500 × 20 / 30 = 1000.
                        importe = Redondeo.R2(l.Importe * r.DiasTrabajados / r.DiasPeriodo)
                    End If
                End If
                If importe <> 0D Then
                    r.Lineas.Add(New LineaResultado(OrigenLinea.Devengo, l.Codigo, l.Descripcion, l.Importe, 0D, importe))
                    r.TotalDevengado += importe
                    If l.EsEspecie Then r.TotalEspecie += importe
                    If l.TributaIRPF Then irpfBase += importe
                    Select Case l.HoraExtra
                        Case ClaseHoraExtra.Normal : heNormales += importe
                        Case ClaseHoraExtra.FuerzaMayor : heFM += importe
                        Case Else
                            ' Extra payments enter the bases only when they are prorated in the
                            ' payslip. Otherwise their share enters through ProrrataPagasExtra
                            ' below, so it is not counted twice.
                            If Not l.EsPagaExtra OrElse c.PagasProrrateadas Then
                                If l.CotizaCC Then baseCC += importe
                                If l.CotizaAT Then baseCP += importe
                            End If
                    End Select
                End If
            Next
            ' Si las pagas extraordinarias no se prorratean en nómina, su prorrata cotiza cada mes.
            If Not c.PagasProrrateadas AndAlso c.PagasExtra.Count > 0 Then
                Dim pagasY As Decimal = c.PagasExtra.Sum(Function(x) x.Importe)
                If c.TipoSalario = TipoSalario.Mensual Then
                    ' Doceava parte de las pagas, proporcional a los días trabajados.
                    r.ProrrataPagasExtra = Redondeo.R2(pagasY / 12D * r.DiasTrabajados / r.DiasPeriodo)
                Else
                    ' For example, with a daily salary, 3000 / 365 × 20 days = 164.38.
                    r.ProrrataPagasExtra = Redondeo.R2(pagasY / 365D * r.DiasTrabajados)
                End If
            End If
            ' This is taken before the extra-payment share and IT amounts are added.
            r.RemuneracionMensual = baseCC

            ' ---- Prestaciones / subsidios por incapacidad temporal -------------------------
            Dim itBase As Decimal = 0D
            For Each par In itPorProceso
                Dim it = par.Proceso
                Dim baseReg As Decimal = it.BaseReguladoraDiaria
                If baseReg = 0D Then
                    ' If no regulatory base is given, it is derived from the previous month's CC
                    ' base. Monthly salaries divide by 30, for example 1800 / 30 = 60. Daily
                    ' salaries divide by the previous month's days, with a minimum of 1 to avoid
                    ' dividing by zero.
                    Dim div As Integer = If(c.TipoSalario = TipoSalario.Mensual, 30, Math.Max(1, d.DiasMesAnterior))
                    baseReg = Redondeo.R2(d.BaseCCMesAnterior / div)
                End If
                ' The warning is raised only if the process actually has days in the period.
                If baseReg = 0D AndAlso par.Dias.Count > 0 Then
                    r.Avisos.Add("IT sin base reguladora: indique la base del mes anterior.")
                End If
                Dim empresa As Decimal = 0D, delegado As Decimal = 0D, compConvenio As Decimal = 0D
                Dim nEmpresa As Integer = 0, nDelegado As Integer = 0, nComplemento As Integer = 0
                For Each diaBaja In par.Dias
                    Dim parcial As Decimal = 0D
                    Dim cubretSS As Boolean = False
                    If it.Contingencia = ContingenciaIT.Comun Then
                        ' Common contingency tiers: days 1 to 3 pay nothing, days 4 to 15 are paid
                        ' by the company, and days 16 to 20 and from day 21 on are delegated
                        ' payment. Each tier has its own day counter.
                        If diaBaja <= 3 Then
                            parcial = 0D                                  ' días 1 a 3: sin prestación
                        ElseIf diaBaja <= 15 Then
                            parcial = cot.ITComunPorcentajeDias4a20       ' a cargo de la empresa
                            nEmpresa += 1
                        ElseIf diaBaja <= 20 Then
                            parcial = cot.ITComunPorcentajeDias4a20       ' pago delegado
                            cubretSS = True
                            nDelegado += 1
                        Else
                            parcial = cot.ITComunPorcentajeDesdeDia21
                            cubretSS = True
                            nComplemento += 1
                        End If
                    Else
                        ' IT por contingencias profesionales: pago delegado desde el día
                        ' siguiente a la baja.
                        parcial = cot.ITProfesionalPorcentaje
                        cubretSS = True
                        nComplemento += 1
                    End If
                    ' The daily amounts are accumulated unrounded and rounded once per process
                    ' further down. For example, a base of 60 at 60 % gives 36 per day.
                    Dim imp As Decimal = baseReg * parcial / 100D
                    If cubretSS Then
                        delegado += imp
                    Else
                        empresa += imp
                    End If
                    If it.PorcentajeComplementoConvenio > 0D AndAlso
                       (it.Contingencia <> ContingenciaIT.Comun OrElse diaBaja > 3 OrElse it.ComplementaPrimerosDias) Then
                        ' The agreed top-up covers only the difference up to the agreed percentage
                        ' and never goes negative. For example, 60 at 100 % minus 36 gives 24.
                        ' Days 1 to 3 of common contingencies are topped up only when
                        ' ComplementaPrimerosDias is set.
                        compConvenio += Math.Max(0D, baseReg * it.PorcentajeComplementoConvenio / 100D - imp)
                    End If
                Next
                ' The contribution base includes the regulatory base for every listed leave day,
                ' including days 1 to 3 of common contingencies that pay no benefit. It does not
                ' use the benefit actually paid.
                itBase += baseReg * par.Dias.Count
                empresa = Redondeo.R2(empresa)
                delegado = Redondeo.R2(delegado)
                compConvenio = Redondeo.R2(compConvenio)
                If empresa > 0D Then
                    r.Lineas.Add(New LineaResultado(OrigenLinea.PrestacionIT, "IT-EMP",
                        $"Prestación IT a cargo de la empresa ({nEmpresa} días al {cot.ITComunPorcentajeDias4a20:N0} %)", baseReg, cot.ITComunPorcentajeDias4a20, empresa))
                End If
                If delegado > 0D Then
                    r.Lineas.Add(New LineaResultado(OrigenLinea.PrestacionIT, "IT-PD",
                        $"Prestación IT pago delegado ({nDelegado + nComplemento} días)", baseReg, 0D, delegado))
                    r.PagoDelegadoIT += delegado
                End If
                If compConvenio > 0D Then
                    r.Lineas.Add(New LineaResultado(OrigenLinea.ComplementoIT, "IT-COMP",
                        $"Complemento IT convenio hasta el {it.PorcentajeComplementoConvenio:N0} %", baseReg, it.PorcentajeComplementoConvenio, compConvenio))
                End If
                Dim totalProceso As Decimal = empresa + delegado + compConvenio
                ' IT amounts count as earnings and as income subject to IRPF. They reach the
                ' contribution bases only through itBase, never through baseCC or baseCP.
                r.TotalDevengado += totalProceso
                irpfBase += totalProceso
            Next
            itBase = Redondeo.R2(itBase)

            ' ---- Parcialidad y bases ---------------------------------------------------------
            Dim coefParc As Decimal = If(c.CoeficienteParcialidad <= 0D OrElse c.CoeficienteParcialidad > 1D, 1D, c.CoeficienteParcialidad)
            Dim topeMin As Decimal
            Dim topeMax As Decimal
            If g.EsDiaria Then
                ' Minimum and maximum bases are scaled by the calendar days registered,
                ' diasTrabajados, not by r.DiasTrabajados. IT days therefore do not lower the
                ' limits.
                topeMin = g.BaseMinima * diasTrabajados
                topeMax = g.BaseMaxima * diasTrabajados
            Else
                ' Bases mensuales: se dividen entre 30 y se aplican a los días de alta.
                topeMin = g.BaseMinima / 30D * diasTrabajados
                topeMax = cot.TopeMaximoMensual / 30D * diasTrabajados
            End If
            If c.TipoSalario = TipoSalario.Mensual Then
                If mesCompleto Then
                    ' Mes completo: bases mínima y máxima mensuales completas.
                    topeMin = If(g.EsDiaria, g.BaseMinima * 30D, g.BaseMinima)
                    topeMax = cot.TopeMaximoMensual
                End If
            End If
            ' Only the minimum is scaled by the part-time coefficient; the maximum is not.
            topeMin = Redondeo.R2(topeMin * coefParc)
            topeMax = Redondeo.R2(topeMax)
            ' En tiempo parcial la base mínima es proporcional al coeficiente de parcialidad.
            If coefParc < 1D Then
                r.Avisos.Add("Tiempo parcial: base mínima proporcional al coeficiente (revisar con las bases por hora de la Orden).")
            End If

            ' Base de CC (contingencias comunes): remuneraciones mensuales, prorrata de pagas
            ' extraordinarias e importes de IT; se acota entre la mínima y la máxima.
            Dim baseCCTotal As Decimal = baseCC + r.ProrrataPagasExtra + itBase
            ' Base de CP (contingencias profesionales): igual más las horas extraordinarias.
            Dim baseCPTotal As Decimal = baseCP + r.ProrrataPagasExtra + itBase + heNormales + heFM
            r.BaseCC = Acotar(Redondeo.R2(baseCCTotal), topeMin, topeMax)
            r.BaseCP = Acotar(Redondeo.R2(baseCPTotal), topeMin, topeMax)
            r.BaseHorasExtraNormales = Redondeo.R2(heNormales)
            r.BaseHorasExtraFuerzaMayor = Redondeo.R2(heFM)
            ' The check compares the unrounded total against the minimum.
            If baseCCTotal < topeMin Then
                r.Avisos.Add($"Base CC elevada a la mínima del grupo {c.GrupoCotizacion} ({topeMin:N2}).")
            End If

            ' Tipo de desempleo según la duración del contrato: temporal o indefinido.
            Dim desT As TipoReparto = If(c.Duracion = DuracionContrato.Temporal, cot.DesempleoTemporal, cot.DesempleoIndefinido)

            ' ---- Cotizaciones del trabajador (deducciones SS) -------------------------------
            AddSS(r, "CC", "Contingencias comunes", r.BaseCC, cot.ContingenciasComunes.Trabajador)
            AddSS(r, "MEI", "Mecanismo de equidad intergeneracional", r.BaseCC, cot.MEI.Trabajador)
            AddSS(r, "DES", "Desempleo", r.BaseCP, desT.Trabajador)
            AddSS(r, "FP", "Formación profesional", r.BaseCP, cot.FormacionProfesional.Trabajador)
            AddSS(r, "HEN", "Horas extraordinarias", r.BaseHorasExtraNormales, cot.HorasExtraNormales.Trabajador)
            AddSS(r, "HEFM", "Horas extraordinarias fuerza mayor", r.BaseHorasExtraFuerzaMayor, cot.HorasExtraFuerzaMayor.Trabajador)
            ' ---- Cotizaciones / aportaciones de la empresa (y AT y EP) ----------------------
            AddEmp(r, "CC", "Contingencias comunes", r.BaseCC, cot.ContingenciasComunes.Empresa)
            AddEmp(r, "MEI", "Mecanismo de equidad intergeneracional", r.BaseCC, cot.MEI.Empresa)
            AddEmp(r, "ATIT", "AT y EP - IT", r.BaseCP, c.TipoAtIT)
            AddEmp(r, "ATIMS", "AT y EP - IMS", r.BaseCP, c.TipoAtIMS)
            AddEmp(r, "DES", "Desempleo", r.BaseCP, desT.Empresa)
            AddEmp(r, "FOG", "FOGASA", r.BaseCP, cot.Fogasa.Empresa)
            AddEmp(r, "FP", "Formación profesional", r.BaseCP, cot.FormacionProfesional.Empresa)
            AddEmp(r, "HEN", "Horas extraordinarias", r.BaseHorasExtraNormales, cot.HorasExtraNormales.Empresa)
            AddEmp(r, "HEFM", "Horas extraordinarias fuerza mayor", r.BaseHorasExtraFuerzaMayor, cot.HorasExtraFuerzaMayor.Empresa)

            ' ---- Cotización adicional de solidaridad: exceso sobre la base máxima, por tramos ----
            r.ExcesoSolidaridad = Math.Max(0D, Redondeo.R2(baseCCTotal) - topeMax)
            If r.ExcesoSolidaridad > 0D Then
                Dim tramoDesde As Decimal = topeMax
                For Each tramo In cot.Solidaridad
                    ' Brackets are applied in list order, each starting where the previous one
                    ' ended. HastaFactorTope multiplies the cap, and Nothing marks the open-ended
                    ' last bracket. For example, with a cap of 4000, a factor of 1.1 and a base of
                    ' 5000, the first bracket takes 400 and the next takes 600.
                    Dim tramoHasta As Decimal = If(tramo.HastaFactorTope Is Nothing, Decimal.MaxValue, topeMax * tramo.HastaFactorTope.Value)
                    Dim porc As Decimal = Math.Max(0D, Math.Min(Redondeo.R2(baseCCTotal), tramoHasta) - tramoDesde)
                    If porc > 0D Then
                        AddSS(r, "SOL", "Cotización de solidaridad", Redondeo.R2(porc), tramo.Tipo.Trabajador)
                        AddEmp(r, "SOL", "Cotización de solidaridad", Redondeo.R2(porc), tramo.Tipo.Empresa)
                    End If
                    ' Nothing follows the open-ended bracket.
                    If tramoHasta = Decimal.MaxValue Then Exit For
                    tramoDesde = tramoHasta
                Next
            End If

            ' Totals are summed from the lines already added, so the solidarity lines are
            ' included.
            r.TotalDeduccionesSS = r.LineasDe(OrigenLinea.DeduccionSS).Sum(Function(l) l.Importe)
            r.TotalAportacionEmpresa = r.LineasDe(OrigenLinea.AportacionEmpresa).Sum(Function(l) l.Importe)

            ' ---- IRPF sobre la base sujeta --------------------------------------------------
            r.BaseIRPF = Redondeo.R2(irpfBase)
            r.RetencionIRPF = Redondeo.Pct(r.BaseIRPF, d.TipoIRPF)
            If r.RetencionIRPF > 0D Then
                r.Lineas.Add(New LineaResultado(OrigenLinea.DeduccionIRPF, "IRPF", "Retención IRPF", r.BaseIRPF, d.TipoIRPF, r.RetencionIRPF))
            End If

            ' ---- Otras deducciones (neto) ---------------------------------------------------
            For Each l In d.OtrasDeducciones
                ' Zero amounts produce no line.
                If l.Importe = 0D Then Continue For
                r.Lineas.Add(New LineaResultado(OrigenLinea.DeduccionOtra, l.Codigo, l.Descripcion, 0D, 0D, Redondeo.R2(l.Importe)))
                r.TotalOtrasDeducciones += Redondeo.R2(l.Importe)
            Next
            ' La retribución en especie forma parte del devengo y de la base de IRPF, pero no se
            ' percibe en dinero: se deduce del neto como una deducción más.
            If r.TotalEspecie > 0D Then
                r.Lineas.Add(New LineaResultado(OrigenLinea.DeduccionOtra, "ESP", "Valor de la retribución en especie", 0D, 0D, r.TotalEspecie))
            End If

            ' Payment in kind is included in earnings but not paid in cash, so it is subtracted
            ' here as well.
            r.LiquidoPercibir = r.TotalDevengado - r.TotalDeduccionesSS - r.RetencionIRPF - r.TotalOtrasDeducciones - r.TotalEspecie
            ' Liquidación a la Seguridad Social: cuotas del trabajador y de la empresa menos el
            ' pago delegado de IT.
            r.TotalLiquidacionSS = r.TotalDeduccionesSS + r.TotalAportacionEmpresa - r.PagoDelegadoIT
            r.CosteEmpresa = r.TotalDevengado + r.TotalAportacionEmpresa - r.PagoDelegadoIT
            If r.LiquidoPercibir < 0D Then r.Avisos.Add("El líquido a percibir es negativo.")
            Return r
        End Function

        Private Shared Function Acotar(valor As Decimal, minimo As Decimal, maximo As Decimal) As Decimal
            If valor < minimo Then Return minimo
            If valor > maximo Then Return maximo
            Return valor
        End Function

        Private Shared Sub AddSS(r As ResultadoNomina, codigo As String, descripcion As String, baseCot As Decimal, tipo As Decimal)
            ' A zero base or zero rate adds no line and leaves the totals unchanged.
            If baseCot > 0D AndAlso tipo > 0D Then
                r.Lineas.Add(New LineaResultado(OrigenLinea.DeduccionSS, codigo, descripcion, baseCot, tipo, Redondeo.Pct(baseCot, tipo)))
            End If
        End Sub

        Private Shared Sub AddEmp(r As ResultadoNomina, codigo As String, descripcion As String, baseCot As Decimal, tipo As Decimal)
            If baseCot > 0D AndAlso tipo > 0D Then
                r.Lineas.Add(New LineaResultado(OrigenLinea.AportacionEmpresa, codigo, descripcion, baseCot, tipo, Redondeo.Pct(baseCot, tipo)))
            End If
        End Sub
    End Class

End Namespace
