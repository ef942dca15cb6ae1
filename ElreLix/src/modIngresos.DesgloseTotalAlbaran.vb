' Fills the tax breakdown of a report for one albaran, writing base, iva rate, iva amount, recargo
' rate, recargo amount, retencion rate and retencion amount into four numbered slots of report
' parameters. The albaran's lines are grouped into distinct iva and retencion combinations. Group
' 0 feeds the parameters ending in 1, group 1 those ending in 2, and so on up to 4. Each parameter
' is set inside its own Try, so a missing group or an unconvertible value falls back for that
' parameter alone and the rest are still written. Because reporte is typed As Object, every
' SetParameterValue call is resolved at run time.
Partial Module modIngresos


    ''' <summary>
    ''' Inserta en reporte el desglose de IVA, retención ..., del albarán que recibe
    ''' </summary>
    Private Sub desgloseTotalAlbaran(ByVal albaran As DataRow, ByVal reporte As Object)
        ' Each result row is one distinct pair of iva and retencion for this albaran, with total,
        ' cuotaiva and cuotaretencion summed over its lines. HAVING keeps only rows for
        ' albaran("id"). Ordering by iva descending puts the highest rate in slot 1. For example,
        ' lines at 21, 10 and 21 give two rows, 21 then 10, and slots 3 and 4 fall back to 0. Two
        ' rows can share an iva if their retencion differs, and rows past the fourth are never
        ' shown.
        Dim dtTotales As DataTable = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idalbaran FROM ing_albaranespartidas  GROUP BY iva, retencion, idalbaran HAVING idalbaran=" & albaran("id") & " ORDER BY iva DESC", bdEmpresaServer)
        ' Holds the current slot's recargo rate; it is reassigned before each use, so no value
        ' carries over between slots.
        Dim valor As Double
        Try
            ' If there is no row at this index, or FormatNumber cannot convert the value, the
            ' Catch sets 0 instead, so every slot parameter ends up assigned.
            reporte.SetParameterValue("prmBase1", FormatNumber(dtTotales(0)("SumaDetotal")))
        Catch ex As Exception
            reporte.SetParameterValue("prmBase1", 0)
        End Try
        Try
            reporte.SetParameterValue("prmTipoIva1", FormatNumber(dtTotales(0)("iva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoIva1", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaIva1", FormatNumber(dtTotales(0)("SumaDecuotaiva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaIva1", 0)
        End Try
        ' The recargo parameters are only calculated when the albaran's recargo field is non-zero;
        ' otherwise both are cleared.
        If albaran("recargo") <> 0 Then
            Try
                ' The rate comes from recargoValor, given this slot's iva and the albaran's fecha
                ' passed through formatoFechaDb; the third argument is 0 in every slot.
                valor = recargoValor(dtTotales(0)("iva"), formatoFechaDb(albaran("fecha")), 0)
                ' The rate is passed unformatted, unlike the other rates, which go through
                ' FormatNumber.
                reporte.SetParameterValue("prmTipoRe1", valor)
                ' The amount is the group's summed base times the rate as a percentage: a base of
                ' 200 and a rate of 5.2 give 200 * 5.2 / 100 = 10.4, then formatted with
                ' FormatNumber's defaults.
                reporte.SetParameterValue("prmCuotaRe1", FormatNumber((dtTotales(0)("SumaDetotal") * valor) / 100))
            Catch ex As Exception
                ' Any failure above, including a missing row at this index, clears both recargo
                ' parameters, which overwrites a rate that may already have been set.
                Try
                    ' An empty string is tried first; if the report rejects it for this parameter,
                    ' the inner Catch sets 0 instead.
                    reporte.SetParameterValue("prmTipoRe1", "")
                Catch ex2 As Exception
                    reporte.SetParameterValue("prmTipoRe1", 0)
                End Try
                Try
                    reporte.SetParameterValue("prmCuotaRe1", "")
                Catch ex2 As Exception
                    reporte.SetParameterValue("prmCuotaRe1", 0)
                End Try
            End Try
        Else
            Try
                reporte.SetParameterValue("prmTipoRe1", "")
            Catch ex As Exception
                reporte.SetParameterValue("prmTipoRe1", 0)
            End Try
            Try
                reporte.SetParameterValue("prmCuotaRe1", "")
            Catch ex As Exception
                reporte.SetParameterValue("prmCuotaRe1", 0)
            End Try
        End If
        Try
            ' Retencion rate and amount come straight from the grouped row and do not depend on
            ' the recargo setting.
            reporte.SetParameterValue("prmTipoRet1", FormatNumber(dtTotales(0)("retencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoRet1", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaRet1", FormatNumber(dtTotales(0)("SumaDecuotaretencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaRet1", 0)
        End Try

        ' Slot 2 repeats slot 1's steps on the second row of dtTotales; a change to one slot's
        ' logic must be copied into all four blocks to keep them consistent.
        Try
            reporte.SetParameterValue("prmBase2", FormatNumber(dtTotales(1)("SumaDetotal")))
        Catch ex As Exception
            reporte.SetParameterValue("prmBase2", 0)
        End Try
        Try
            reporte.SetParameterValue("prmTipoIva2", FormatNumber(dtTotales(1)("iva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoIva2", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaIva2", FormatNumber(dtTotales(1)("SumaDecuotaiva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaIva2", 0)
        End Try
        If albaran("recargo") <> 0 Then
            Try
                valor = recargoValor(dtTotales(1)("iva"), formatoFechaDb(albaran("fecha")), 0)
                reporte.SetParameterValue("prmTipoRe2", valor)
                reporte.SetParameterValue("prmCuotaRe2", FormatNumber((dtTotales(1)("SumaDetotal") * valor) / 100))
            Catch ex As Exception
                Try
                    reporte.SetParameterValue("prmTipoRe2", "")
                Catch ex2 As Exception
                    reporte.SetParameterValue("prmTipoRe2", 0)
                End Try
                Try
                    reporte.SetParameterValue("prmCuotaRe2", "")
                Catch ex2 As Exception
                    reporte.SetParameterValue("prmCuotaRe2", 0)
                End Try
            End Try
        Else
            Try
                reporte.SetParameterValue("prmTipoRe2", "")
            Catch ex As Exception
                reporte.SetParameterValue("prmTipoRe2", 0)
            End Try
            Try
                reporte.SetParameterValue("prmCuotaRe2", "")
            Catch ex As Exception
                reporte.SetParameterValue("prmCuotaRe2", 0)
            End Try
        End If
        Try
            reporte.SetParameterValue("prmTipoRet2", FormatNumber(dtTotales(1)("retencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoRet2", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaRet2", FormatNumber(dtTotales(1)("SumaDecuotaretencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaRet2", 0)
        End Try

        ' Slot 3 reads the third row; with fewer than three combinations every parameter in this
        ' block falls back to 0 or empty.
        Try
            reporte.SetParameterValue("prmBase3", FormatNumber(dtTotales(2)("SumaDetotal")))
        Catch ex As Exception
            reporte.SetParameterValue("prmBase3", 0)
        End Try
        Try
            reporte.SetParameterValue("prmTipoIva3", FormatNumber(dtTotales(2)("iva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoIva3", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaIva3", FormatNumber(dtTotales(2)("SumaDecuotaiva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaIva3", 0)
        End Try
        If albaran("recargo") <> 0 Then
            Try
                valor = recargoValor(dtTotales(2)("iva"), formatoFechaDb(albaran("fecha")), 0)
                reporte.SetParameterValue("prmTipoRe3", valor)
                reporte.SetParameterValue("prmCuotaRe3", FormatNumber((dtTotales(2)("SumaDetotal") * valor) / 100))
            Catch ex As Exception
                Try
                    reporte.SetParameterValue("prmTipoRe3", "")
                Catch ex2 As Exception
                    reporte.SetParameterValue("prmTipoRe3", 0)
                End Try
                Try
                    reporte.SetParameterValue("prmCuotaRe3", "")
                Catch ex2 As Exception
                    reporte.SetParameterValue("prmCuotaRe3", 0)
                End Try
            End Try
        Else
            Try
                reporte.SetParameterValue("prmTipoRe3", "")
            Catch ex As Exception
                reporte.SetParameterValue("prmTipoRe3", 0)
            End Try
            Try
                reporte.SetParameterValue("prmCuotaRe3", "")
            Catch ex As Exception
                reporte.SetParameterValue("prmCuotaRe3", 0)
            End Try
        End If
        Try
            reporte.SetParameterValue("prmTipoRet3", FormatNumber(dtTotales(2)("retencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoRet3", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaRet3", FormatNumber(dtTotales(2)("SumaDecuotaretencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaRet3", 0)
        End Try

        ' Slot 4 is the last slot filled, so any fifth row returned by the query has no parameters
        ' to go to.
        Try
            reporte.SetParameterValue("prmBase4", FormatNumber(dtTotales(3)("SumaDetotal")))
        Catch ex As Exception
            reporte.SetParameterValue("prmBase4", 0)
        End Try
        Try
            reporte.SetParameterValue("prmTipoIva4", FormatNumber(dtTotales(3)("iva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoIva4", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaIva4", FormatNumber(dtTotales(3)("SumaDecuotaiva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaIva4", 0)
        End Try
        If albaran("recargo") <> 0 Then
            Try
                valor = recargoValor(dtTotales(3)("iva"), formatoFechaDb(albaran("fecha")), 0)
                reporte.SetParameterValue("prmTipoRe4", valor)
                reporte.SetParameterValue("prmCuotaRe4", FormatNumber((dtTotales(3)("SumaDetotal") * valor) / 100))
            Catch ex As Exception
                Try
                    reporte.SetParameterValue("prmTipoRe4", "")
                Catch ex2 As Exception
                    reporte.SetParameterValue("prmTipoRe4", 0)
                End Try
                Try
                    reporte.SetParameterValue("prmCuotaRe4", "")
                Catch ex2 As Exception
                    reporte.SetParameterValue("prmCuotaRe4", 0)
                End Try
            End Try
        Else
            Try
                reporte.SetParameterValue("prmTipoRe4", "")
            Catch ex As Exception
                reporte.SetParameterValue("prmTipoRe4", 0)
            End Try
            Try
                reporte.SetParameterValue("prmCuotaRe4", "")
            Catch ex As Exception
                reporte.SetParameterValue("prmCuotaRe4", 0)
            End Try
        End If
        Try
            reporte.SetParameterValue("prmTipoRet4", FormatNumber(dtTotales(3)("retencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoRet4", 0)
        End Try
        ' As in every slot, a missing fourth row leaves this amount at 0 rather than an empty
        ' string.
        Try
            reporte.SetParameterValue("prmCuotaRet4", FormatNumber(dtTotales(3)("SumaDecuotaretencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaRet4", 0)
        End Try
    End Sub
End Module
