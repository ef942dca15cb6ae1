' Fills the model 390 form for the year chosen on frmMod303_390. cargarDatos clears the form and
' looks for a saved modelo390 row for that year. If one exists it loads it; otherwise it rebuilds
' every section by calculation. It calls cargarModelo in both cases. modeloCalcular fetches the
' active company, its general-regime activities and its representatives, then runs the section
' steps in a fixed sequence, with each total step placed after the steps listed before it, while
' advancing frmProgreso one unit per step.
Partial Public Class frmModelo390
    Inherits System.Windows.Forms.Form

    Friend Sub cargarDatos()

        ' Clears first so values from a previously loaded year do not remain when the new year is
        ' shown.
        limpiar()
        Dim ejercicio As Integer
        ejercicio = frmMod303_390.udEjercicio.Value

        txtEjercicio.Text = ejercicio

        ' Any saved row for the year counts as a presented model, and the stored values are loaded
        ' instead of a fresh calculation.
        Dim tbModelo390 As DataTable = consultar("SELECT * FROM modelo390 WHERE ejercicio=" & ejercicio & "", bdEmpresaServer)

        If tbModelo390.Rows.Count > 0 Then
            frmMod303_390.chModeloPresentado.Checked = True
            cargarModeloPresentado(tbModelo390)
        Else
            frmMod303_390.chModeloPresentado.Checked = False
            modeloCalcular(ejercicio)
        End If

        ' Runs after either branch, so it works on the loaded or the calculated values alike.
        cargarModelo()

    End Sub


    Private Sub modeloCalcular(ByVal año As Integer)

        frmProgreso.Show()
        ' 34 matches the number of progress increments below, so the bar ends full just before the
        ' progress form closes.
        frmProgreso.pbProceso.Maximum = 34
        Dim contador As Integer = 0

        frmMod303_390.chModeloPresentado.Checked = False


        ' Only the first matching row is read, so the active company must exist in the common
        ' database.
        Dim tbEmpresa As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA & "", bdComunServer).Rows(0)

        ' For año 2023 the filter keeps general-regime activities registered up to '2023-12-31'.
        ' Ordering by principal descending puts rows with the higher principal value first. Both
        ' tables are assigned outside this method, so they outlive the call.
        tbActividades = consultar("SELECT * FROM empresa_actividades WHERE idempresa=" & IDEMPRESAACTIVA & "  AND alta<='" & año & "-12-31' AND regimen='GENERAL' ORDER BY principal DESC", bdComunServer)
        tbRepresentantes = consultar("SELECT * FROM empresa_representantes WHERE idempresa=" & IDEMPRESAACTIVA & " AND cargo LIKE '%Representante%'", bdComunServer)

        contador += 1
        frmProgreso.progreso(contador)

        cargarDatosEmpresa(tbEmpresa)

        contador += 1
        frmProgreso.progreso(contador)

        cargarActividades()

        contador += 1
        frmProgreso.progreso(contador)

        cargarRepresentantes()
        ' regimenGeneral has no progress increment of its own and shares the step that follows
        ' cargarRepresentantes.
        regimenGeneral(año)

        contador += 1
        frmProgreso.progreso(contador)

        adquisicionesintracomunitariasBienesIvaDevengado(año)

        contador += 1
        frmProgreso.progreso(contador)

        adquisicionesintracomunitariasServiciosIvaDevengado(año)

        contador += 1
        frmProgreso.progreso(contador)

        otrasOperacionIverSujetoPasivo(año)

        contador += 1
        frmProgreso.progreso(contador)

        modificacionesBases(año)

        contador += 1
        frmProgreso.progreso(contador)

        totalbasesycuotasiva()

        contador += 1
        frmProgreso.progreso(contador)

        recargoEquivalencia(año)

        contador += 1
        frmProgreso.progreso(contador)

        modificacionesBasesRe(año)

        contador += 1
        frmProgreso.progreso(contador)

        totalcuotasIVAyrecargodeequivalencia()

        contador += 1
        frmProgreso.progreso(contador)

        soportadoOperacionesCorrientes(año)

        contador += 1
        frmProgreso.progreso(contador)

        totalbasesimponiblesycuotasdeduciblesenoperacionesinterioresdebienesyservicioscorrientes()

        contador += 1
        frmProgreso.progreso(contador)

        soportadoOperacionesCorrientesBienesInversion(año)

        contador += 1
        frmProgreso.progreso(contador)

        totalbasesimponiblesycuotasdeduciblesenoperacionesinterioresdebienesdeinversión()

        contador += 1
        frmProgreso.progreso(contador)

        adquisicionesintracomunitariasBienesIvaDeducible(año)

        contador += 1
        frmProgreso.progreso(contador)

        totalbasesimponiblesycuotasdeduciblesenadquisicionesintracomunitariasdebienescorrientes()

        contador += 1
        frmProgreso.progreso(contador)

        totalbasesimponiblesycuotasdeduciblesenadquisicionesintracomunitariasdeservicios()

        contador += 1
        frmProgreso.progreso(contador)

        sumadededucciones()

        contador += 1
        frmProgreso.progreso(contador)

        resultadoregimengeneral()

        contador += 1
        frmProgreso.progreso(contador)

        sumaderesultados()

        contador += 1
        frmProgreso.progreso(contador)

        ' Receives the previous year, for example 2022 when año is 2023, because this step
        ' compensates quotas from the prior exercise.
        compensacióndecuotasdelejercicioanterior(año - 1)

        contador += 1
        frmProgreso.progreso(contador)

        resultadodelaliquidacion()

        contador += 1
        frmProgreso.progreso(contador)

        totalresultadosaingresarenlasautoliquidacionesdeIVAdelejercicio(año)

        contador += 1
        frmProgreso.progreso(contador)

        resultadodelaautoliquidacióndelultimoperiodonegativo(año)

        contador += 1
        frmProgreso.progreso(contador)

        cuotaspendientesdecompensacionalterminodelejercicio()

        contador += 1
        frmProgreso.progreso(contador)

        operacionesenregimengeneral(año)

        contador += 1
        frmProgreso.progreso(contador)

        entregasintracomunitariasexentas(año)

        contador += 1
        frmProgreso.progreso(contador)

        exportacionesyotrasoperacionesexentasconderechoadeducción(año)

        contador += 1
        frmProgreso.progreso(contador)

        operacionesexentassinderechoadeduccion(año)

        contador += 1
        frmProgreso.progreso(contador)

        operacionesnosujetasporreglasdelocalizacionoconinversiondelsujetopasivo(año)

        contador += 1
        frmProgreso.progreso(contador)

        totalvolumendeoperaciones()

        contador += 1
        frmProgreso.progreso(contador)

        adquisicionesinterioresexentas(año)

        contador += 1
        frmProgreso.progreso(contador)

        ' Closes only after the last step, when contador has reached 34.
        frmProgreso.Close()

    End Sub


End Class
