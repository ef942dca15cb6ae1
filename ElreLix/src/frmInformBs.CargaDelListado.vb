' Builds a balance sheet between two dates of the chosen year into two list views: assets on one
' side, equity and liabilities on the other. CargarSaldos loads the balances once into the shared
' _saldos table, and each section function returns one amount that is added into its bold group
' row. Unclassified balances from AñadirSinClasificar are then added to the current groups.
' Finally the "total" column of _saldos is summed, and a mismatch of at least 0.01 triggers
' AvisarDescuadre.
Imports MySql.Data.MySqlClient
Partial Public Class frmInformBs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The year labels always follow the selector, but the listing reloads only while the control
    ''' has focus, so a value set from code updates the labels without running any query.
    ''' </summary>
    Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused = True Then
            cargarListado()
        End If

    End Sub


    ''' <summary>
    ''' Must run on the UI thread because it fills list views and the progress form directly; a
    ''' failure after the balances load leaves the Finally block to restore the views and then
    ''' reaches the caller.
    ''' </summary>
    Public Sub cargarListado()
        ' An exception while showing the progress form is swallowed so the listing still loads
        ' without it.
        Try
            frmProgreso.Show()
        Catch ex As Exception
        End Try

        ' There are 32 progress steps: 7 for non-current assets, 8 for current assets, 4 for
        ' equity, 6 for non-current liabilities and 7 for current liabilities, so the last step
        ' fills the bar exactly.
        frmProgreso.pbProceso.Maximum = (8 * 4)
        Dim indiceProgreso As Integer = 0

        ' The day-month text is joined with the label "/" & year, so a year value N appends "/N"
        ' before formatoFechaDb converts it for the database.
        Dim desdeFecha As String = formatoFechaDb(txtDesdeFecha.Text & lbDesdeEjercicio.Text)
        Dim hastaFecha As String = formatoFechaDb(txtHastaFecha.Text & lbHastaEjercicio.Text)
        lvListadoActivo.Items.Clear()
        lvListadoPasivo.Items.Clear()
        ' Shared field reset on every run so an earlier activity filter does not remain; a
        ' selected value of 0 means no activity filter.
        filtradoActividad = ""
        If txtActividad.SelectedValue <> 0 Then
            filtradoActividad = " AND cont_asientos.idactividad=" & CLng(txtActividad.SelectedValue) & ""
        End If

        ' The prefix set is cleared and seeded with "6" and "7" before the balances load, so
        ' entries from a previous run do not carry over.
        _prefijosUsados.Clear()
        _prefijosUsados.Add("6")
        _prefijosUsados.Add("7")

        ' If loading fails, the method closes the progress form and returns before BeginUpdate, so
        ' the list views are left cleared but never locked.
        Try
            CargarSaldos(desdeFecha, hastaFecha)
        Catch ex As Exception
            frmProgreso.Close()
            MsgBox("No se han podido leer los saldos:" & vbCrLf &
                    ex.Message, MsgBoxStyle.Exclamation, "Balance de situación")
            Exit Sub
        End Try

        ' BeginUpdate stops the list views from repainting during the many row additions, and the
        ' Finally block always undoes it.
        lvListadoActivo.BeginUpdate()
        lvListadoPasivo.BeginUpdate()
        Dim sumaActivoNoCorrientes As Double
        Dim sumaActivoCorrintes As Double
        Dim indiceFilaActivoCorriente As Integer
        Dim indiceFilaPasivoCorriente As Integer
        Try

            With lvListadoActivo
                ' Each group row is added with a placeholder amount of 0 in sub-item 2, which is
                ' overwritten once its sections have been summed.
                Dim indice As Integer = .Items.Count
                .Items.Add(indice + 1)
                .Items(indice).BackColor = Color.Lavender
                .Items(indice).Font = _negrita
                .Items(indice).SubItems.Add("A) ACTIVO NO CORRIENTE")
                .Items(indice).SubItems.Add(FormatNumber(0, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)

                Dim saldoInmovilidazoIntangible As Double = _
                inmovilidazoIntangible(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoInmovilidadoMaterial As Double = _
                inmovilidadoMaterial(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoInversionesInmobiliarias As Double = _
                inversionesInmobiliarias(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoInversionesEmpresasGrupo As Double = _
                inversionesEmpresasGrupo(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoInversionesFinanciarasLp As Double = _
                inversionesFinanciarasLp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoActivosImpuestoDiferido As Double = _
                activosImpuestoDiferido(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                sumaActivoNoCorrientes = saldoInmovilidazoIntangible + saldoInmovilidadoMaterial + saldoInversionesInmobiliarias + _
                                saldoInversionesEmpresasGrupo + saldoInversionesFinanciarasLp + saldoActivosImpuestoDiferido
                ' This write must happen before indice is reused for the current-assets row, or
                ' the wrong row would get this total.
                lvListadoActivo.Items(indice).SubItems.Item(2).Text = FormatNumber(sumaActivoNoCorrientes, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)


                ' Captured before the row is added, so it is the index of the "B) ACTIVO
                ' CORRIENTE" row, kept for the later unclassified adjustment.
                indiceFilaActivoCorriente = lvListadoActivo.Items.Count

                indice = .Items.Count
                .Items.Add(indice + 1)
                .Items(indice).BackColor = Color.Lavender
                .Items(indice).Font = _negrita
                .Items(indice).SubItems.Add("B) ACTIVO CORRIENTE")
                .Items(indice).SubItems.Add(FormatNumber(0, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoActNoCorrientesMantVenta As Double = _
                 actNoCorrientesMantVenta(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoExistencias As Double = _
                 existencias(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoDeudoresYOtras As Double = _
                 deudoresYOtras(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoInversionesGrupo As Double = _
                 inversionesGrupo(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoInversionesFinancierasCp As Double = _
                 inversionesFinancierasCp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoPeriodificacionesCp As Double = _
                 periodificacionesCp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoEfectivoYOtros As Double = _
                efectivoYOtros(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)

                sumaActivoCorrintes = saldoActNoCorrientesMantVenta + saldoExistencias + saldoDeudoresYOtras + saldoInversionesGrupo + _
                 saldoInversionesFinancierasCp + saldoPeriodificacionesCp + saldoEfectivoYOtros
                lvListadoActivo.Items(indiceFilaActivoCorriente).SubItems.Item(2).Text = FormatNumber(sumaActivoCorrintes, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                ' Provisional total; it is recomputed below if unclassified asset balances are
                ' found.
                lbTotalActivo.Text = FormatNumber(sumaActivoNoCorrientes + sumaActivoCorrintes, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            End With

            Dim sumaPatrimonioNeto As Double
            Dim sumaPasivoNCorr As Double
            Dim sumaPasivoCorr As Double

            'parte pasivo
            With lvListadoPasivo
                Dim indice As Integer = .Items.Count
                .Items.Add(indice + 1)
                .Items(indice).BackColor = Color.Lavender
                .Items(indice).Font = _negrita
                .Items(indice).SubItems.Add("A) PATRIMONIO NETO")
                .Items(indice).SubItems.Add(FormatNumber(0, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoFondosPropios As Double = _
                 fondosPropios(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoCambiosValor As Double = _
                 cambiosValor(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoSubvenciones As Double = _
                 subvenciones(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                sumaPatrimonioNeto = saldoFondosPropios + saldoCambiosValor + saldoSubvenciones
                lvListadoPasivo.Items(indice).SubItems.Item(2).Text = FormatNumber(sumaPatrimonioNeto, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

                indice = .Items.Count
                .Items.Add(indice + 1)
                .Items(indice).BackColor = Color.Lavender
                .Items(indice).Font = _negrita
                .Items(indice).SubItems.Add("B) PASIVO NO CORRIENTE")
                .Items(indice).SubItems.Add(FormatNumber(0, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoProvisionesLp As Double = _
                 provisionesLp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoDeudasLp As Double = _
                 deudasLp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoDeudasEmpresasGrupoLp As Double = _
                 deudasEmpresasGrupoLp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoImpuestoDiferido As Double = _
                 impuestoDiferido(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoPeriodificacionesLp As Double = _
                 periodificacionesLp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)

                sumaPasivoNCorr = saldoProvisionesLp + saldoDeudasLp + saldoDeudasEmpresasGrupoLp + saldoImpuestoDiferido + saldoPeriodificacionesLp
                lvListadoPasivo.Items(indice).SubItems.Item(2).Text = FormatNumber(sumaPasivoNCorr, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

                ' The index of the current-liabilities row is kept in its own variable because the
                ' unclassified liability amount is added to it later.
                indiceFilaPasivoCorriente = .Items.Count
                .Items.Add(indiceFilaPasivoCorriente + 1)
                .Items(indiceFilaPasivoCorriente).BackColor = Color.Lavender
                .Items(indiceFilaPasivoCorriente).Font = _negrita
                .Items(indiceFilaPasivoCorriente).SubItems.Add("C) PASIVO CORRIENTE")
                .Items(indiceFilaPasivoCorriente).SubItems.Add(FormatNumber(0, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoPasivosVinculados As Double = _
                 pasivosVinculados(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoProvisionesCp As Double = _
                 provisionesCp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoDeudasCp As Double = _
                 deudasCp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoDeudasEmpresasGrupoCp As Double = _
                 deudasEmpresasGrupoCp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoAcreedoresComerciales As Double = _
                acreedoresComerciales(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)
                Dim saldoPeriodificacionesPasivoCp As Double = _
                 periodificacionesPasivoCp(desdeFecha, hastaFecha)
                indiceProgreso += 1
                frmProgreso.progreso(indiceProgreso)

                sumaPasivoCorr = saldoPasivosVinculados + saldoProvisionesCp + saldoDeudasCp + saldoDeudasEmpresasGrupoCp + saldoAcreedoresComerciales + _
                    saldoPeriodificacionesPasivoCp
                lvListadoPasivo.Items(indiceFilaPasivoCorriente).SubItems.Item(2).Text = FormatNumber(sumaPasivoCorr, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

            End With


            ' Both start at 0, and a total changes only if AñadirSinClasificar leaves a nonzero
            ' value in the variable.
            Dim sinClasActivo As Double = 0
            Dim sinClasPasivo As Double = 0
            AñadirSinClasificar(sinClasActivo, sinClasPasivo)
            ' Unclassified asset balances go into current assets. For example, a current total of
            ' 500 and an unclassified 20 rewrite the row as 520 and the asset total as non-current
            ' plus 520.
            If sinClasActivo <> 0 Then
                sumaActivoCorrintes = sumaActivoCorrintes + sinClasActivo
                lvListadoActivo.Items(indiceFilaActivoCorriente).SubItems.Item(2).Text = FormatNumber(sumaActivoCorrintes, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                lbTotalActivo.Text = FormatNumber(sumaActivoNoCorrientes + sumaActivoCorrintes, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            End If
            If sinClasPasivo <> 0 Then
                sumaPasivoCorr = sumaPasivoCorr + sinClasPasivo
                lvListadoPasivo.Items(indiceFilaPasivoCorriente).SubItems.Item(2).Text = FormatNumber(sumaPasivoCorr, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            End If
            ' The liabilities total is written only here, after any unclassified amount has been
            ' added to current liabilities.
            lbTotalPasivo.Text = FormatNumber(sumaPatrimonioNeto + sumaPasivoNCorr + sumaPasivoCorr, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

            ' Adds every non-null "total" in _saldos as Decimal, so rows with a null total are
            ' skipped, not treated as zero.
            Dim descuadre As Decimal = 0
            For Each item As DataRow In _saldos.Rows
                If Not IsDBNull(item("total")) Then
                    descuadre += CDec(item("total"))
                End If
            Next
            ' A sum of 0.005 is ignored and one of -0.01 triggers the warning, so rounding crumbs
            ' never raise an alert.
            If Math.Abs(descuadre) >= 0.01D Then
                ' The progress form is closed before the warning dialog, so it is not left over
                ' the message; the Finally block closes it again.
                frmProgreso.Close()
                AvisarDescuadre(desdeFecha, hastaFecha, descuadre)
            End If

        Finally
            lvListadoActivo.EndUpdate()
            lvListadoPasivo.EndUpdate()
            frmProgreso.Close()
        End Try

    End Sub

End Class
