' Computes an employee's severance settlement (finiquito) for a chosen contract, adds its concepts
' to the payroll of the leaving month, and can save both and produce PDFs. Loading the form fills
' the contract list, and choosing a contract loads its dates, salary, extra pays and IRPF rate
' into the controls and fields. calcular builds the settlement input from those controls, runs the
' settlement calculator, then recalculates the leaving month's payroll with the settlement
' concepts and prints a text report. guardar needs all three results of a prior calcular; changing
' the leaving date or cause drops the payroll data, so a recalculation is required before saving.
Imports System.IO
Imports ElreLix.Nominas

Public Class frmFiniquitos
    ''' <summary>
    ''' Row of rrhh_contratos for the loaded contract; calcular does nothing while it is Nothing.
    ''' </summary>
    Private contrato As DataRow
    ''' <summary>
    ''' Extra-pay definitions of the loaded contract; the same list object is handed to the
    ''' settlement input in calcular.
    ''' </summary>
    Private pagas As New List(Of PagaFiniquito)
    Private pagasProrrateadas As Boolean
    ''' <summary>
    ''' Settlement result from calcular; guardar and imprimirFiniquito refuse to run while it is
    ''' Nothing.
    ''' </summary>
    Private resultado As ResultadoFiniquito
    ''' <summary>
    ''' Payroll input prepared in calcular; cleared on any contract, date or cause change, or when
    ''' the payroll calculation fails.
    ''' </summary>
    Private datosNomina As DatosNomina
    Private resultadoNomina As ResultadoNomina

    Public Sub New()
        InitializeComponent()
        modAsesoriaUI.estiloAsesoria(Me)

        ' Combo item order matches the causas list, so the Causa property can map the selected
        ' index straight back to the enum. Field initializers run before this constructor body, so
        ' causas is already filled here.
        For Each c In causas
            cbCausa.Items.Add(c.Item2)
        Next

        ' Index 0 is the temporary-contract end.
        cbCausa.SelectedIndex = 0
        dtBaja.Value = Date.Today

        AddHandler btnCalcular.Click, Sub() calcular()
        AddHandler btnGuardar.Click, Sub() guardar()
        AddHandler btnReciboPdf.Click, Sub() imprimirFiniquito()
        AddHandler cbContrato.SelectedIndexChanged, Sub() cargarContrato()
        ' Clearing datosNomina makes guardar demand a new calcular after the date or cause
        ' changes.
        AddHandler dtBaja.ValueChanged, Sub() datosNomina = Nothing
        AddHandler cbCausa.SelectedIndexChanged, Sub() datosNomina = Nothing
        ' The contract list is loaded on Load rather than in the constructor.
        AddHandler MyBase.Load, Sub() cargarContratos()
    End Sub

    ' Causas de extinción disponibles en el formulario.
    Private ReadOnly causas As New List(Of ValueTuple(Of CausaExtincion, String)) From {
        (CausaExtincion.FinContratoTemporal, "Fin de contrato temporal (12 días/año)"),
        (CausaExtincion.DespidoObjetivo, "Despido objetivo (20 días/año, máx. 12 mensualidades)"),
        (CausaExtincion.DespidoImprocedente, "Despido improcedente (33 días/año, máx. 24; 45 antes del 12/02/2012)"),
        (CausaExtincion.DespidoColectivo, "Despido colectivo (20 días/año, máx. 12 mensualidades)"),
        (CausaExtincion.DimisionVoluntaria, "Baja voluntaria / dimisión"),
        (CausaExtincion.DespidoDisciplinarioProcedente, "Despido disciplinario procedente"),
        (CausaExtincion.NoSuperarPeriodoPrueba, "No superación del periodo de prueba"),
        (CausaExtincion.Otras, "Otras causas (sin indemnización)")}

    ' ----------------------------------------------------------------------------------------- '
    ' ------------------------------------ Carga de datos ------------------------------------- '
    ' ----------------------------------------------------------------------------------------- '
    Private Sub cargarContratos()
        ' Each text is the worker's full name, the start date and, when present, the leaving date.
        ' (fechaBaja IS NULL) is 1 for active contracts, so DESC lists them first, then by surname
        ' and name; contracts in the bin are excluded.
        Dim dt As DataTable = modConexionServer.consultar(
            "SELECT k.id, CONCAT(IFNULL(o.nombre,''),' ',IFNULL(o.apellido1,''),' ',IFNULL(o.apellido2,''),' - alta ',DATE_FORMAT(k.fechaAlta,'%d/%m/%Y'), " &
            "IF(k.fechaBaja IS NULL,'',CONCAT(' - baja ',DATE_FORMAT(k.fechaBaja,'%d/%m/%Y')))) AS texto " &
            "FROM rrhh_contratos k INNER JOIN rrhh_obreros o ON o.id=k.idobrero WHERE k.papelera=0 " &
            "ORDER BY (k.fechaBaja IS NULL) DESC, o.apellido1, o.nombre", bdEmpresaServer)
        ' Binding can raise SelectedIndexChanged before ValueMember is set, while SelectedValue is
        ' still a DataRowView; IdContrato turns that case into 0.
        cbContrato.DataSource = dt
        cbContrato.DisplayMember = "texto"
        cbContrato.ValueMember = "id"
    End Sub

    Private ReadOnly Property IdContrato As Integer
        Get
            ' Gives 0 when nothing is selected or the binding is incomplete, for example a
            ' DataRowView instead of an id, otherwise the contract id.
            Return If(cbContrato.SelectedValue Is Nothing OrElse TypeOf cbContrato.SelectedValue Is DataRowView, 0,
                      CInt(cbContrato.SelectedValue))
        End Get
    End Property

    ' Carga los datos del contrato seleccionado: vacaciones, salario, pagas extra e IRPF.
    Private Sub cargarContrato()
        ' Earlier results are dropped first, so a half-loaded or empty selection can never be
        ' saved with old figures.
        resultado = Nothing
        datosNomina = Nothing
        txtResultado.Clear()

        ' 0 means no usable selection; the controls keep their previous values.
        If IdContrato = 0 Then Return

        ' Rows(0) assumes the selected id still exists in rrhh_contratos.
        contrato = modConexionServer.consultar("SELECT * FROM rrhh_contratos WHERE id=" & IdContrato, bdEmpresaServer).Rows(0)

        dtAntiguedad.Value = CDate(contrato("fechaAlta"))

        If Not IsDBNull(contrato("fechaBaja")) Then
            ' Without a stored leaving date the picker keeps its current value, today or the
            ' previous contract's date.
            dtBaja.Value = CDate(contrato("fechaBaja"))
        End If

        ' A NULL holiday entitlement defaults to 30 days a year.
        udDiasAnuales.Value = If(IsDBNull(contrato("diasVacaciones")), 30, CDec(contrato("diasVacaciones")))
        pagasProrrateadas = CBool(contrato("pagasProrrateadas"))

        ' Contrato de duración 2: fin de contrato temporal; en otro caso, baja voluntaria.
        cbCausa.SelectedIndex = If(CInt(contrato("duracion")) = 2, 0, 4)

        ' Salario mensual fijo: suma de los conceptos mensuales que integran la cuota SS y prorratean en vacaciones
        ' (salario base y complementos fijos, sin pagas extra ni conceptos variables como el plus de transporte).
        Dim mensualizar As Boolean = CInt(contrato("tipoSalario")) = 2

        ' Sums only concepts that count for the contribution base and prorate by days, skipping
        ' extra pays and code '005'. SUM over no rows gives NULL, handled below.
        Dim valor As Object = modConexionServer.consultar(
            "SELECT SUM(cc.importe) FROM rrhh_contrato_conceptos cc INNER JOIN rrhh_conceptos c ON c.id=cc.idconcepto " &
            "WHERE cc.idcontrato=" & IdContrato & " AND c.cotizaCC=1 AND c.prorrateaDias=1 AND c.pagaExtra=0 AND c.codigo<>'005'",
            bdEmpresaServer).Rows(0)(0)
        Dim suma As Decimal = If(IsDBNull(valor), 0D, CDec(valor))
        ' With tipoSalario 2 the amounts are daily, so 50 a day becomes a monthly 1500.
        If mensualizar Then suma *= 30
        ' Clamped to the control's maximum, because setting a NumericUpDown above it throws.
        udSalarioMensual.Value = Math.Min(udSalarioMensual.Maximum, suma)

        ' Pagas extra del contrato
        pagas.Clear()
        ' One PagaFiniquito per stored extra pay, keeping its payment month and accrual window.
        For Each dr As DataRow In modConexionServer.consultar("SELECT * FROM rrhh_contrato_pagas WHERE idcontrato=" & IdContrato, bdEmpresaServer).Rows
            pagas.Add(New PagaFiniquito() With {
                .Descripcion = dr("descripcion").ToString(), .Importe = CDec(dr("importe")),
                .MesPago = CInt(dr("mesPago")), .MesInicioDevengo = CInt(dr("mesInicioDevengo")), .MesesDevengo = CInt(dr("mesesDevengo"))})
        Next

        ' Porcentaje de IRPF de la última nómina
        Dim t As DataTable = modConexionServer.consultar(
            "SELECT tipoirpf FROM rrhh_nominas WHERE idcontrato=" & IdContrato & " ORDER BY fecha DESC, id DESC LIMIT 1", bdEmpresaServer)
        ' Uses the most recent payroll by date, then by id; a contract with no payrolls gets 0%.
        udIrpf.Value = If(t.Rows.Count > 0, CDec(t.Rows(0)(0)), 0D)
    End Sub

    Private ReadOnly Property Causa As CausaExtincion
        Get
            ' Relies on the combo and causas sharing the same order.
            Return causas(cbCausa.SelectedIndex).Item1
        End Get
    End Property

    ' ----------------------------------------------------------------------------------------- '
    ' -------------------------------------- Cálculo ------------------------------------------ '
    ' ----------------------------------------------------------------------------------------- '
    Private Sub calcular()
        If contrato Is Nothing Then Exit Sub

        ' Values come from the controls, so manual edits after loading the contract are used.
        Dim fin As DatosFiniquito = New DatosFiniquito() With {
            .FechaAntiguedad = dtAntiguedad.Value.Date,
            .FechaBaja = dtBaja.Value.Date,
            .Causa = Causa,
            .SalarioMensual = udSalarioMensual.Value,
            .PagasProrrateadas = pagasProrrateadas,
            .Pagas = pagas,
            .DiasVacacionesAnuales = udDiasAnuales.Value,
            .DiasVacacionesDisfrutadas = udDisfrutadas.Value,
            .SalarioDiarioIndemnizacion = udSalarioDiario.Value,
            .IndemnizacionPactada = udPactada.Value}

        resultado = New CalculadoraFiniquito().Calcular(fin)

        ' Los conceptos del finiquito se añaden a la última nómina del trabajador, calculada con el motor de nóminas.
        Dim desde As Date = dtBaja.Value.Date

        Try
            ' Contribution parameters are for the leaving year and the payroll for the leaving
            ' month.
            Dim param As ParametrosCotizacion = RepositorioNominas.CargarParametrosCotizacion(desde.Year)
            datosNomina = RepositorioNominas.PrepararNomina(IdContrato, desde.Year, desde.Month, udIrpf.Value)
            ' The prepared contract gets the leaving date before the payroll engine runs.
            datosNomina.Contrato.FechaBaja = desde

            ' Se quitan los conceptos PEX y se añaden los del finiquito.
            datosNomina.Conceptos.RemoveAll(Function(x) x.Codigo = "PEX")
            ' PEX concepts are removed first, so extra-pay amounts in this payroll come only from
            ' the settlement.
            datosNomina.Conceptos.AddRange(resultado.Conceptos())

            resultadoNomina = New CalculadoraNomina(param).Calcular(datosNomina)
        Catch ex As Exception
            ' On failure the settlement report is still shown, but with datosNomina and
            ' resultadoNomina Nothing, guardar will refuse to save.
            datosNomina = Nothing
            resultadoNomina = Nothing
            MsgBox("No se ha podido calcular la última nómina: " & ex.Message, 48, "Aviso")
        End Try

        Dim sb As New System.Text.StringBuilder()

        sb.AppendLine("FINIQUITO")
        ' Labels are padded to 60 characters and amounts to 12, so columns line up in a
        ' fixed-width font.
        sb.AppendLine($"  Vacaciones no disfrutadas ({resultado.DiasVacacionesPendientes:N2} días)".PadRight(60) & $"{resultado.ImporteVacaciones:N2}".PadLeft(12))

        For Each p In resultado.PartesPagas
            sb.AppendLine($"  Parte proporcional {p.Item1}".PadRight(60) & $"{p.Item2:N2}".PadLeft(12))
        Next

        sb.AppendLine($"  Indemnización ({resultado.DiasIndemnizacion:N2} días)".PadRight(60) & $"{resultado.Indemnizacion:N2}".PadLeft(12))
        sb.AppendLine($"     exenta de IRPF {resultado.IndemnizacionExenta:N2} · sujeta {resultado.IndemnizacionSujeta:N2}")
        sb.AppendLine("  TOTAL FINIQUITO".PadRight(60) & $"{resultado.Total:N2}".PadLeft(12))

        sb.AppendLine()

        ' The payroll block appears only when the payroll engine succeeded.
        If resultadoNomina IsNot Nothing Then
            With resultadoNomina
                sb.AppendLine($"ÚLTIMA NÓMINA ({modAsesoriaUI.nombreMes(desde.Month)} {desde.Year}, {.DiasTrabajados} días trabajados + {.DiasIT} IT)")
                For Each l In .Lineas
                    sb.AppendLine($"  [{l.Origen}] {l.Descripcion}".PadRight(60) & $"{l.Importe:N2}".PadLeft(12))
                Next
                sb.AppendLine($"  Devengado {.TotalDevengado:N2} · SS trabajador {.TotalDeduccionesSS:N2} · IRPF {.RetencionIRPF:N2}")
                sb.AppendLine($"  LÍQUIDO A PERCIBIR {.LiquidoPercibir:N2} · Coste empresa {.CosteEmpresa:N2}")
                For Each aviso In .Avisos
                    sb.AppendLine("  Aviso: " & aviso)
                Next
            End With
        End If

        sb.AppendLine()
        sb.AppendLine("DETALLE DEL CÁLCULO")
        For Each l In resultado.Detalle
            sb.AppendLine("  " & l)
        Next

        sb.AppendLine()
        sb.AppendLine("Notas: las vacaciones no disfrutadas cotizan en esta nómina; la TGSS exige además comunicar el periodo de")
        sb.AppendLine("vacaciones como situación de alta posterior a la baja. Revise si procede regularizar el IRPF por la indemnización sujeta.")

        txtResultado.Text = sb.ToString()
    End Sub

    ' ----------------------------------------------------------------------------------------- '
    ' -------------------------------------- Guardado ----------------------------------------- '
    ' ----------------------------------------------------------------------------------------- '
    ' El finiquito se integra en la nómina de la última mensualidad y se da de baja el contrato.
    Private Sub guardar()
        ' All three results must come from the same calcular run; otherwise the user is asked to
        ' calculate.
        If resultado Is Nothing OrElse datosNomina Is Nothing OrElse resultadoNomina Is Nothing Then
            MsgBox("Calcule primero el finiquito.", vbInformation, "Aviso") : Exit Sub
        End If

        Dim desde As Date = dtBaja.Value.Date

        If MsgBox($"Se guardará la nómina de {modAsesoriaUI.nombreMes(desde.Month)} {desde.Year} con el finiquito y se dará de baja el contrato el {desde:dd/MM/yyyy}. ¿Continuar?",
               vbYesNo + vbQuestion, "Aviso") <> vbYes Then Exit Sub

        Dim obr As DataRow = modConexionServer.consultar("SELECT formapago, iban FROM rrhh_obreros WHERE id=" & contrato("idobrero"), bdEmpresaServer).Rows(0)
        ' An empty or NULL payment method defaults to TRANSFERENCIA; a NULL IBAN becomes empty.
        Dim formaPago As String = If(IsDBNull(obr("formapago")) OrElse obr("formapago").ToString() = "", "TRANSFERENCIA", obr("formapago").ToString())
        Dim iban As String = If(IsDBNull(obr("iban")), "", obr("iban").ToString())

        Dim idActividad As Integer = 0
        Try
            ' Takes the first activity; any error leaves idActividad at 0.
            Dim dtAct As DataTable = modFunciones_comunes.cargarActividades(False)
            If dtAct.Rows.Count > 0 Then idActividad = CInt(dtAct.Rows(0)("id"))
        Catch ex As Exception
        End Try

        ' Si ya hay una nómina del mes, se sustituye (por si se retoca el finiquito)
        Dim dt As DataTable = modConexionServer.consultar("SELECT id FROM rrhh_nominas WHERE idcontrato=" & IdContrato &
            " AND periodoAnio=" & desde.Year & " AND periodoMes=" & desde.Month & " ORDER BY id DESC LIMIT 1", bdEmpresaServer)
        ' 0 asks GuardarNomina to create a new payroll; an existing id for the same year and month
        ' is reused, so saving twice replaces it. The returned id is used from here on.
        Dim idNomina As Integer = If(dt.Rows.Count > 0, CInt(dt.Rows(0)(0)), 0)

        idNomina = RepositorioNominas.GuardarNomina(idNomina, CInt(contrato("idobrero")), IdContrato, datosNomina, resultadoNomina, formaPago, iban, idActividad)

        ' Old receipts for this payroll are removed, so a re-save leaves at most one.
        modConexionServer.execSql("DELETE FROM rrhh_recibos WHERE idnomina=" & idNomina, bdEmpresaServer)

        ' A receipt is created only for a positive net pay.
        If resultadoNomina.LiquidoPercibir > 0 Then
            modConexionServer.execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, formapago, iban, situacion, idactividad) VALUES (" &
                idNomina & ", '', '" & desde.ToString("yyyy-MM-dd") & "', 'Liquidación, saldo y finiquito', " & GrillaTabla.SqlValor(resultadoNomina.LiquidoPercibir) & ", '" &
                formaPago.Replace("'", "''") & "', '" & iban.Replace("'", "''") & "', 'Pte de pago', " & idActividad & ")", bdEmpresaServer)
        End If

        Try
            ' Accounting errors are swallowed, so the contract and settlement are still updated.
            modContabilidad.nomina(idNomina)
        Catch ex As Exception
        End Try

        ' Marks the contract as ended on the leaving date with the numeric cause.
        modConexionServer.execSql("UPDATE rrhh_contratos SET fechaBaja='" & desde.ToString("yyyy-MM-dd") & "', causaBaja='" & CInt(Causa) & "' WHERE id=" & IdContrato, bdEmpresaServer)

        ' Delete then insert keeps one settlement row per contract; imprimirFiniquito reads its
        ' idnomina.
        modConexionServer.execSql("DELETE FROM rrhh_finiquitos WHERE idcontrato=" & IdContrato, bdEmpresaServer)
        modConexionServer.execSql("INSERT INTO rrhh_finiquitos (idcontrato, idnomina, fechaBaja, causa, diasVacacionesPendientes, importeVacaciones, importePagas, indemnizacion, indemnizacionExenta, fechaCalculo) VALUES (" &
            IdContrato & ", " & idNomina & ", '" & desde.ToString("yyyy-MM-dd") & "', " & CInt(Causa) & ", " &
            GrillaTabla.SqlValor(resultado.DiasVacacionesPendientes) & ", " & GrillaTabla.SqlValor(resultado.ImporteVacaciones) & ", " & GrillaTabla.SqlValor(resultado.TotalPagas) & ", " &
            GrillaTabla.SqlValor(resultado.Indemnizacion) & ", " & GrillaTabla.SqlValor(resultado.IndemnizacionExenta) & ", '" & Date.Today.ToString("yyyy-MM-dd") & "')", bdEmpresaServer)

        If MsgBox("Finiquito guardado. ¿Generar el recibo de finiquito y el recibo de salarios en PDF?", vbYesNo + vbQuestion, "Finiquito") = vbYes Then
            ' Prints with the payroll id just saved, so the salary receipt is included.
            imprimir(idNomina)
        End If

        MsgBox("Recuerde comunicar la baja a la Seguridad Social (3 días naturales) y emitir el certificado de empresa (Certific@2).", vbInformation, "Pendiente")
        ' Reloads the list so the contract shows its leaving date; rebinding may reload the
        ' selected contract and clear the results.
        cargarContratos()
    End Sub

    Private Sub imprimirFiniquito()
        If resultado Is Nothing Then
            MsgBox("Calcule primero el finiquito.", vbInformation, "Aviso") : Exit Sub
        End If

        ' A contract whose settlement was never saved yields 0, so only the settlement PDF is
        ' produced. The figures printed are the current calculation, not the stored ones.
        Dim dt As DataTable = modConexionServer.consultar("SELECT idnomina FROM rrhh_finiquitos WHERE idcontrato=" & IdContrato, bdEmpresaServer)
        imprimir(If(dt.Rows.Count > 0, CInt(dt.Rows(0)(0)), 0))
    End Sub

    Private Sub imprimir(idNomina As Integer)
        ' The name is the contract text before its first '-', with spaces as underscores; "Ana
        ' López Ruiz - alta 01/03/2020" with leaving date 15/03/2024 gives
        ' Finiquito_Ana_López_Ruiz_20240315.pdf.
        Dim ruta As String = modDocumentosLaborales.PedirRuta(
            $"Finiquito_{cbContrato.Text.Split("-"c)(0).Trim().Replace(" ", "_")}_{dtBaja.Value:yyyyMMdd}.pdf")
        ' Nothing ends without producing output.
        If ruta Is Nothing Then Exit Sub

        Try
            modDocumentosLaborales.FiniquitoPdf(ruta, CInt(contrato("idobrero")), dtAntiguedad.Value.Date,
                dtBaja.Value.Date, cbCausa.Text, resultado, idNomina)
            modDocumentosLaborales.AbrirPdf(ruta)

            If idNomina > 0 Then
                ' The salary receipt goes beside the settlement file, with _recibo_salarios added
                ' to its name.
                Dim rutaSalarios As String = Path.Combine(Path.GetDirectoryName(ruta), Path.GetFileNameWithoutExtension(ruta) & "_recibo_salarios.pdf")
                modDocumentosLaborales.ReciboSalariosPdf({idNomina}, rutaSalarios)
                modDocumentosLaborales.AbrirPdf(rutaSalarios)
            End If
        Catch ex As Exception
            MsgBox("No se ha podido generar el PDF: " & ex.Message, 48, "Aviso")
        End Try
    End Sub
End Class
