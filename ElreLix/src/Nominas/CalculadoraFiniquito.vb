' Computes an employment settlement from a DatosFiniquito: untaken accrued holiday, pro-rata
' shares of extra payments not yet paid, and statutory severance for the termination cause.
' Calcular creates one ResultadoFiniquito and passes it through three private steps. Each step
' fills its own fields and appends an explanation line to Detalle. ResultadoFiniquito derives
' totals from those fields, and Conceptos turns the positive amounts into payroll LineaConcepto
' entries, splitting severance into an exempt line and a taxable line. The shared MesesServicio
' counts the service months that the severance rules use.
Namespace Nominas

''' <summary>Resultado del cálculo del finiquito.</summary>
Public Class ResultadoFiniquito
    Public Property DiasVacacionesDevengadas As Decimal
    Public Property DiasVacacionesPendientes As Decimal
    Public Property SalarioDiarioVacaciones As Decimal
    Public Property ImporteVacaciones As Decimal

    ''' <summary>
    ''' Holds one entry per configured extra payment when payments are not prorated, zero amounts
    ''' included; Conceptos later drops the zero entries.
    ''' </summary>
    Public Property PartesPagas As New List(Of (Descripcion As String, Importe As Decimal))

    Public Property SalarioDiarioIndemnizacion As Decimal
    Public Property MesesServicio As Integer
    Public Property DiasIndemnizacion As Decimal
    Public Property IndemnizacionLegal As Decimal
    Public Property Indemnizacion As Decimal
    Public Property IndemnizacionExenta As Decimal
    Public Property IndemnizacionSujeta As Decimal

    ''' <summary>
    ''' Lines arrive in calculation order: holiday, then each extra payment, then severance, which
    ''' is added only when the final amount is positive.
    ''' </summary>
    Public Property Detalle As New List(Of String)

    Public ReadOnly Property TotalPagas As Decimal
        Get
            Return PartesPagas.Sum(Function(p) p.Importe)
        End Get
    End Property

    ''' <summary>
    ''' Uses the final severance (agreed or legal), so an agreed amount fully replaces the statutory
    ''' one in the total.
    ''' </summary>
    Public ReadOnly Property Total As Decimal
        Get
            Return ImporteVacaciones + TotalPagas + Indemnizacion
        End Get
    End Property

    ''' <summary>Genera las líneas de concepto que se añadirán a la nómina (percepciones).</summary>
    Public Function Conceptos() As List(Of LineaConcepto)
        Dim l As New List(Of LineaConcepto)
        If ImporteVacaciones > 0 Then
            l.Add(New LineaConcepto With {.Codigo = "060", .Descripcion = $"Vacaciones no disfrutadas ({DiasVacacionesPendientes:N2} días)", .Importe = ImporteVacaciones, .ProrrateaPorDias = False})
        End If
        For Each p In PartesPagas
            ' Shares that came out as zero (already paid, or no days in the window) produce no
            ' line.
            If p.Item2 > 0 Then l.Add(New LineaConcepto With {.Codigo = "PPP", .Descripcion = "Parte proporcional " & p.Item1, .Importe = p.Item2, .ProrrateaPorDias = False, .EsPagaExtra = True})
        Next
        ' Both severance lines are kept out of the contribution bases; only the taxable part, code
        ' 051, is marked as subject to IRPF.
        If IndemnizacionExenta > 0 Then l.Add(New LineaConcepto With {.Codigo = "050", .Descripcion = "Indemnización (exenta)", .Importe = IndemnizacionExenta, .CotizaCC = False, .CotizaAT = False, .TributaIRPF = False, .ProrrateaPorDias = False})
        If IndemnizacionSujeta > 0 Then l.Add(New LineaConcepto With {.Codigo = "051", .Descripcion = "Indemnización (sujeta)", .Importe = IndemnizacionSujeta, .CotizaCC = False, .CotizaAT = False, .TributaIRPF = True, .ProrrateaPorDias = False})
        Return l
    End Function
End Class

''' <summary>Calculadora del finiquito: vacaciones pendientes, partes proporcionales de pagas
''' extra e indemnización legal por fin de contrato.</summary>
Public Class CalculadoraFiniquito

    ''' <summary>Fecha desde la que la indemnización por despido improcedente es de 33 días por año (Ley 3/2012).</summary>
    Public Shared ReadOnly FechaReformaLaboral As New Date(2012, 2, 12)

    Public Const LimiteExencionIndemnizacion As Decimal = 180000D

    ''' <summary>
    ''' Each step writes only its own fields of r, so the call order only decides the order of the
    ''' Detalle lines.
    ''' </summary>
    Public Function Calcular(d As DatosFiniquito) As ResultadoFiniquito
        Dim r As New ResultadoFiniquito
        calcularVacaciones(d, r)
        calcularPagas(d, r)
        calcularIndemnizacion(d, r)
        Return r
    End Function

    Private Sub calcularVacaciones(d As DatosFiniquito, r As ResultadoFiniquito)
        Dim inicioAnio As New Date(d.FechaBaja.Year, 1, 1)
        ' Holiday accrues from the later of 1 January of the leaving year and the seniority date,
        ' counting both ends. Example: 30 days a year, leaving on day 181 of a 365-day year gives
        ' 30 × 181 / 365 ≈ 14.88 days before R2.
        Dim desde = If(d.FechaAntiguedad > inicioAnio, d.FechaAntiguedad, inicioAnio)
        Dim diasAnio = If(Date.IsLeapYear(d.FechaBaja.Year), 366, 365)
        Dim diasAlta = CInt((d.FechaBaja - desde).TotalDays) + 1
        Dim devengados As Decimal = Redondeo.R2(d.DiasVacacionesAnuales * CDec(diasAlta) / CDec(diasAnio))
        r.DiasVacacionesDevengadas = devengados
        ' Taking more days than were accrued gives zero pending days, never a negative amount.
        r.DiasVacacionesPendientes = Math.Max(0D, devengados - d.DiasVacacionesDisfrutadas)
        ' The daily rate is the monthly salary over 30, whatever the month's length.
        r.SalarioDiarioVacaciones = Redondeo.R2(d.SalarioMensual / 30D)
        r.ImporteVacaciones = Redondeo.R2(r.DiasVacacionesPendientes * r.SalarioDiarioVacaciones)
        r.Detalle.Add($"Vacaciones: {d.DiasVacacionesAnuales:N0} días/año × {diasAlta} días de alta en {d.FechaBaja.Year} / {diasAnio} = {devengados:N2} devengados; " &
                      $"disfrutados {d.DiasVacacionesDisfrutadas:N2}; pendientes {r.DiasVacacionesPendientes:N2} × {r.SalarioDiarioVacaciones:N2} = {r.ImporteVacaciones:N2}")
    End Sub

    Private Sub calcularPagas(d As DatosFiniquito, r As ResultadoFiniquito)
        If d.PagasProrrateadas Then
            r.Detalle.Add("Pagas extra prorrateadas: no hay partes proporcionales pendientes.")
            Return
        End If
        For Each p In d.Pagas
            ' The accrual window starts on the first of MesInicioDevengo (clamped to 1..12) in the
            ' leaving year. It moves back a year if that start is after the leaving date, and it
            ' lasts MesesDevengo months, at least one. Example: a July window with a March leaving
            ' date runs July to December of the previous year.
            Dim inicio As New Date(d.FechaBaja.Year, Math.Max(1, Math.Min(12, p.MesInicioDevengo)), 1)
            If inicio > d.FechaBaja Then inicio = inicio.AddYears(-1)
            Dim finDevengo = inicio.AddMonths(Math.Max(1, p.MesesDevengo)).AddDays(-1)
            Dim importe As Decimal
            If d.FechaBaja >= finDevengo Then
                ' Periodo de devengo completo: ¿pendiente de pago?
                Dim pago As New Date(finDevengo.Year, Math.Max(1, Math.Min(12, p.MesPago)), 1)
                ' Places the payment month so it never precedes the window's last month. The
                ' payment counts as made only if its month is before the leaving month: a December
                ' window paid in January is already paid for a March leaving date (amount 0) but
                ' still owed for a January one.
                If pago < New Date(finDevengo.Year, finDevengo.Month, 1) Then pago = pago.AddYears(1)
                Dim pagada = pago < New Date(d.FechaBaja.Year, d.FechaBaja.Month, 1)
                Dim desdeDevengo = If(d.FechaAntiguedad > inicio, d.FechaAntiguedad, inicio)
                ' Seniority that starts after the window ends gives zero days and so a zero share.
                Dim diasTrabDevengo = Math.Max(0, CInt((finDevengo - desdeDevengo).TotalDays) + 1)
                Dim diasPeriodoDevengo = CInt((finDevengo - inicio).TotalDays) + 1
                ' A fully worked window pays the whole amount with no proration.
                importe = If(pagada, 0D, If(diasTrabDevengo >= diasPeriodoDevengo, p.Importe, Redondeo.R2(p.Importe * diasTrabDevengo / diasPeriodoDevengo)))
                r.Detalle.Add($"{p.Descripcion}: periodo de devengo completo, {If(pagada, "ya pagada", "pendiente de pago")} → {importe:N2}")
            Else
                ' For an open window, the days worked run from the later of window start and
                ' seniority up to the leaving date, over the window's full length. Example: a
                ' January–June window with leaving on 31 March in a non-leap year gives 90/181 of
                ' the amount.
                Dim desde = If(d.FechaAntiguedad > inicio, d.FechaAntiguedad, inicio)
                Dim diasTrab = CInt((d.FechaBaja - desde).TotalDays) + 1
                Dim diasPeriodo = CInt((finDevengo - inicio).TotalDays) + 1
                importe = Redondeo.R2(p.Importe * diasTrab / diasPeriodo)
                r.Detalle.Add($"{p.Descripcion}: {p.Importe:N2} × {diasTrab} / {diasPeriodo} días = {importe:N2}")
            End If
            r.PartesPagas.Add((p.Descripcion, importe))
        Next
    End Sub

    Private Sub calcularIndemnizacion(d As DatosFiniquito, r As ResultadoFiniquito)
        Dim anual As Decimal = d.SalarioMensual * 12D
        ' The full extra payment amounts are added only when they are not prorated. Example: 2000
        ' a month plus two 2000 extras gives 28000 / 365 ≈ 76.71 a day.
        Dim retribAnual = anual + If(d.PagasProrrateadas, 0D, d.Pagas.Sum(Function(p) p.Importe))
        ' A positive daily rate supplied in the input overrides the derived one.
        r.SalarioDiarioIndemnizacion = If(d.SalarioDiarioIndemnizacion > 0, d.SalarioDiarioIndemnizacion, Redondeo.R2(retribAnual / 365D))
        Dim sd As Decimal = r.SalarioDiarioIndemnizacion
        ' Thirty daily salaries serve as the monthly amount for the caps below.
        Dim mensualSobre30 As Decimal = sd * 30D
        r.MesesServicio = MesesServicio(d.FechaAntiguedad, d.FechaBaja)

        Dim indemnizacion As Decimal = 0D
        Select Case d.Causa
            Case CausaExtincion.FinContratoTemporal
                ' Twelve days per year of service, by months: 18 months gives 18 days.
                r.DiasIndemnizacion = Redondeo.R2(12D * r.MesesServicio / 12D)
                indemnizacion = sd * r.DiasIndemnizacion
            Case CausaExtincion.DespidoObjetivo, CausaExtincion.DespidoColectivo
                r.DiasIndemnizacion = Redondeo.R2(20D * r.MesesServicio / 12D)
                ' Twenty days per year, capped at twelve monthly amounts, which is 360 daily
                ' salaries.
                indemnizacion = Math.Min(sd * r.DiasIndemnizacion, mensualSobre30 * 12D)
            Case CausaExtincion.DespidoImprocedente
                indemnizacion = Improcedente(d, r, sd)
            Case Else
                ' Any other cause gives no statutory severance.
                r.DiasIndemnizacion = 0D
        End Select
        r.IndemnizacionLegal = Redondeo.R2(indemnizacion)
        ' A positive agreed amount replaces the legal one.
        r.Indemnizacion = If(d.IndemnizacionPactada > 0D, Redondeo.R2(d.IndemnizacionPactada), r.IndemnizacionLegal)

        ' Exención y sujeción
        Dim exenta As Decimal = Math.Min(r.Indemnizacion, Math.Min(r.IndemnizacionLegal, LimiteExencionIndemnizacion))
        r.IndemnizacionExenta = Redondeo.R2(exenta)
        r.IndemnizacionSujeta = Redondeo.R2(r.Indemnizacion - exenta)

        If r.Indemnizacion > 0 Then
            r.Detalle.Add($"Indemnización: {r.MesesServicio} meses de servicio, salario diario {sd:N2}, {r.DiasIndemnizacion:N2} días → legal {r.IndemnizacionLegal:N2}; " &
                          $"exenta {r.IndemnizacionExenta:N2}, sujeta {r.IndemnizacionSujeta:N2}")
        End If
    End Sub

    Private Function Improcedente(d As DatosFiniquito, r As ResultadoFiniquito, sd As Decimal) As Decimal
        ' Seniority from the reform date onward gets 33 days per year, capped at 24 monthly
        ' amounts (720 days).
        If d.FechaAntiguedad >= FechaReformaLaboral Then
            r.DiasIndemnizacion = Redondeo.R2(33D * r.MesesServicio / 12D)
            Return Math.Min(sd * r.DiasIndemnizacion, sd * 30D * 24D)
        Else
            ' Tramo anterior a la reforma: 45 días por año (máx. 42 mensualidades);
            ' tramo posterior a la reforma: 33 días por año (máx. 24 mensualidades).
            ' En conjunto no pueden superarse 720 días.
            Dim mesesAntes = MesesServicio(d.FechaAntiguedad, FechaReformaLaboral.AddDays(-1))
            ' Post-reform months count only when leaving on or after the reform date.
            Dim mesesDespues = If(d.FechaBaja >= FechaReformaLaboral,
                                  MesesServicio(FechaReformaLaboral, d.FechaBaja), 0)
            Dim diasAntes = Redondeo.R2(45D * mesesAntes / 12D)
            Dim diasDespues = Redondeo.R2(33D * mesesDespues / 12D)
            ' If pre-reform days alone exceed 720, they are kept up to 1260 and post-reform months
            ' add nothing. Otherwise both tranches together are capped at 720. Example: 20 years
            ' before the reform give 900 days, and the final figure stays 900.
            If diasAntes > 720D Then
                Dim dias = Math.Min(diasAntes, 1260D)
                r.DiasIndemnizacion = dias
            Else
                Dim dias = Math.Min(720D, diasAntes + diasDespues)
                r.DiasIndemnizacion = dias
            End If
            r.Detalle.Add($"Improcedente: {mesesAntes} meses antes del 12/02/2012 ({diasAntes:N2} días a 45) y {mesesDespues} meses después ({diasDespues:N2} días a 33).")
            Return sd * r.DiasIndemnizacion
        End If
    End Function

    ''' <summary>Meses de servicio entre dos fechas (división por mes civil).</summary>
    Public Shared Function MesesServicio(desde As Date, hasta As Date) As Integer
        ' Reversed dates give zero months.
        If hasta < desde Then Return 0
        ' A partial month counts as whole: 15 Jan to 14 Mar gives 2, and 15 Jan to 20 Mar gives 3.
        Dim m = (hasta.Year - desde.Year) * 12 + (hasta.Month - desde.Month)
        Dim fin = desde.AddMonths(m)
        ' Steps back one month when adding m months overshoots because the end's day of month is
        ' earlier than the start's.
        If fin > hasta.AddDays(1) Then
            m -= 1
            fin = desde.AddMonths(m)
        End If
        If fin <= hasta Then m += 1
        Return Math.Max(0, m)
    End Function

End Class

End Namespace
