' Fills the tax-breakdown parameters of a report for one albaran row by reading its line items
' grouped by VAT and withholding rate. A single grouped query yields one row per distinct iva and
' retencion pair, sorted by iva from highest to lowest, and the first four of those rows feed
' parameter slots 1 to 4 in that order. Each parameter is written inside its own Try, so a missing
' row or an unreadable value puts 0 or an empty string in that one slot without stopping the rest.
' The recargo parameters are computed only when the albaran's recargo field is non-zero.
Partial Module modIngresos
    ''' <summary>
    ''' reporte is typed as Object, so each SetParameterValue call is bound late and resolved at
    ''' runtime against whatever report object the caller passes; albaran must carry the id, recargo
    ''' and fecha columns read below.
    ''' </summary>
    Private Sub desgloseTotalAlbaranExt(ByVal albaran As DataRow, ByVal reporte As Object)


        ' Grouping also by idalbaran and filtering it in HAVING keeps only this albaran's lines;
        ' two lines with the same iva but a different retencion stay as separate rows and take two
        ' slots. For example, lines at 21/15, 21/15 and 10/0 give two rows, the 21/15 one first
        ' with its two lines' totals summed.
        Dim consulta As DataTable = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idalbaran FROM ing_albaranespartidas  GROUP BY iva, retencion, idalbaran HAVING idalbaran=" & albaran!id & " ORDER BY iva DESC", bdEmpresaServer)

        ' When the query returns fewer rows than a slot needs, consulta(n) throws and the Catch
        ' writes 0, so slots past the last row show zeros instead of failing the report.
        Try
            reporte.SetParameterValue("prmBase1", FormatNumber(consulta(0).Item("SumaDetotal")))
        Catch ex As Exception
            reporte.SetParameterValue("prmBase1", 0)
        End Try

        Try
            reporte.SetParameterValue("prmTipoIva1", FormatNumber(consulta(0).Item("iva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoIva1", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaIva1", FormatNumber(consulta(0).Item("SumaDecuotaiva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaIva1", 0)
        End Try
        ' The surcharge rate comes from recargoValor for the slot's iva and the albaran date, then
        ' is applied to the slot's summed base: a base of 200 at a rate of 5.2 gives 200 * 5.2 /
        ' 100 = 10.4.
        Dim TipoRecargo1 As Double
        If albaran!recargo <> 0 Then
            Try
                TipoRecargo1 = recargoValor(consulta(0).Item("iva"), formatoFechaDb(albaran!fecha), 0)
                ' The rate goes to the report as the raw Double, while the cuota on the next line
                ' is passed through FormatNumber.
                reporte.SetParameterValue("prmTipoRe1", TipoRecargo1)
                reporte.SetParameterValue("prmCuotaRe1", FormatNumber((consulta(0).Item("SumaDetotal") * TipoRecargo1) / 100))

            Catch ex As Exception
                ' Any failure in the lookup or the arithmetic, including a missing row, blanks
                ' both surcharge parameters, overwriting a rate already set just above; if setting
                ' the empty string throws, 0 is written instead.
                Try
                    reporte.SetParameterValue("prmTipoRe1", "")
                Catch ex1 As Exception
                    reporte.SetParameterValue("prmTipoRe1", 0)
                End Try
                Try
                    reporte.SetParameterValue("prmCuotaRe1", "")
                Catch ex1 As Exception
                    reporte.SetParameterValue("prmCuotaRe1", 0)
                End Try
            End Try
        Else
            ' Without a recargo on the albaran the surcharge parameters are blanked rather than
            ' zeroed, with the same fallback to 0 if the empty string is refused.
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
        ' Withholding rate and summed withholding amount are read from the same grouped row as the
        ' VAT figures above, so every value in a slot describes one rate pair.
        Try
            reporte.SetParameterValue("prmTipoRet1", FormatNumber(consulta(0).Item("retencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoRet1", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaRet1", FormatNumber(consulta(0).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaRet1", 0)
        End Try


        '2
        Try
            ' Slots 2 to 4 repeat slot 1 against rows 1, 2 and 3 of the result; rows after the
            ' fourth are not written to any parameter.
            reporte.SetParameterValue("prmBase2", FormatNumber(consulta(1).Item("SumaDetotal")))
        Catch ex As Exception
            reporte.SetParameterValue("prmBase2", 0)
        End Try

        Try
            reporte.SetParameterValue("prmTipoIva2", FormatNumber(consulta(1).Item("iva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoIva2", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaIva2", FormatNumber(consulta(1).Item("SumaDecuotaiva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaIva2", 0)
        End Try
        Dim TipoRecargo2 As Double
        If albaran!recargo <> 0 Then
            Try
                ' Each slot looks up its surcharge rate from its own iva, so different VAT groups
                ' on one albaran can carry different surcharge rates.
                TipoRecargo2 = recargoValor(consulta(1).Item("iva"), formatoFechaDb(albaran!fecha), 0)
                reporte.SetParameterValue("prmTipoRe2", TipoRecargo2)
                reporte.SetParameterValue("prmCuotaRe2", FormatNumber((consulta(1).Item("SumaDetotal") * TipoRecargo2) / 100))

            Catch ex As Exception
                Try
                    reporte.SetParameterValue("prmTipoRe2", "")
                Catch ex1 As Exception
                    reporte.SetParameterValue("prmTipoRe2", 0)
                End Try
                Try
                    reporte.SetParameterValue("prmCuotaRe2", "")
                Catch ex1 As Exception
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
            reporte.SetParameterValue("prmTipoRet2", FormatNumber(consulta(1).Item("retencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoRet2", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaRet2", FormatNumber(consulta(1).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaRet2", 0)
        End Try

        '3
        Try
            ' Third row of the result, present only when the albaran has at least three distinct
            ' iva and retencion pairs; otherwise every slot-3 value falls back to 0 or blank.
            reporte.SetParameterValue("prmBase3", FormatNumber(consulta(2).Item("SumaDetotal")))
        Catch ex As Exception
            reporte.SetParameterValue("prmBase3", 0)
        End Try

        Try
            reporte.SetParameterValue("prmTipoIva3", FormatNumber(consulta(2).Item("iva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoIva3", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaIva3", FormatNumber(consulta(2).Item("SumaDecuotaiva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaIva3", 0)
        End Try
        Dim TipoRecargo3 As Double
        If albaran!recargo <> 0 Then
            Try
                ' If recargoValor throws, TipoRecargo3 keeps its default 0, but the Catch below
                ' never reads it and blanks the parameters instead.
                TipoRecargo3 = recargoValor(consulta(2).Item("iva"), formatoFechaDb(albaran!fecha), 0)
                reporte.SetParameterValue("prmTipoRe3", TipoRecargo3)
                reporte.SetParameterValue("prmCuotaRe3", FormatNumber((consulta(2).Item("SumaDetotal") * TipoRecargo3) / 100))

            Catch ex As Exception
                Try
                    reporte.SetParameterValue("prmTipoRe3", "")
                Catch ex1 As Exception
                    reporte.SetParameterValue("prmTipoRe3", 0)
                End Try
                Try
                    reporte.SetParameterValue("prmCuotaRe3", "")
                Catch ex1 As Exception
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
            reporte.SetParameterValue("prmTipoRet3", FormatNumber(consulta(2).Item("retencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoRet3", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaRet3", FormatNumber(consulta(2).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaRet3", 0)
        End Try

        '4
        Try
            ' Fourth and last slot, filled from row index 3, which is the fourth-highest iva group
            ' after the descending sort.
            reporte.SetParameterValue("prmBase4", FormatNumber(consulta(3).Item("SumaDetotal")))
        Catch ex As Exception
            reporte.SetParameterValue("prmBase4", 0)
        End Try

        Try
            reporte.SetParameterValue("prmTipoIva4", FormatNumber(consulta(3).Item("iva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoIva4", 0)
        End Try
        Try
            reporte.SetParameterValue("prmCuotaIva4", FormatNumber(consulta(3).Item("SumaDecuotaiva")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaIva4", 0)
        End Try
        Dim TipoRecargo4 As Double
        If albaran!recargo <> 0 Then
            Try
                TipoRecargo4 = recargoValor(consulta(3).Item("iva"), formatoFechaDb(albaran!fecha), 0)
                reporte.SetParameterValue("prmTipoRe4", TipoRecargo4)
                reporte.SetParameterValue("prmCuotaRe4", FormatNumber((consulta(3).Item("SumaDetotal") * TipoRecargo4) / 100))

            Catch ex As Exception
                Try
                    reporte.SetParameterValue("prmTipoRe4", "")
                Catch ex1 As Exception
                    reporte.SetParameterValue("prmTipoRe4", 0)
                End Try
                Try
                    reporte.SetParameterValue("prmCuotaRe4", "")
                Catch ex1 As Exception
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
            reporte.SetParameterValue("prmTipoRet4", FormatNumber(consulta(3).Item("retencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmTipoRet4", 0)
        End Try
        ' This is the last parameter written; the method returns nothing and its only effect is on
        ' the report object's parameter values.
        Try
            reporte.SetParameterValue("prmCuotaRet4", FormatNumber(consulta(3).Item("SumaDecuotaretencion")))
        Catch ex As Exception
            reporte.SetParameterValue("prmCuotaRet4", 0)
        End Try

    End Sub

End Module
