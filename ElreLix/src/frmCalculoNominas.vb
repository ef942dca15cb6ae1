' Loads every contract in force during the chosen year and month into an in-memory table bound to
' the grid, works out withholding rates and payroll results for the ticked rows, and saves them
' with a payment receipt and an accounting entry. cargarTrabajadores fills tabla and empties
' calculos. calcularTiposIrpf writes the rate column, and calcularTodas stores one result per row
' in calculos, keyed by the row index that tabla and the grid share. verDetalle, mostrarTotales
' and guardarTodas read only from calculos, so anything that changes a row's inputs must drop that
' row's entry. Saving writes idnomina back into the row, and imprimirRecibos depends on it.
Imports ElreLix.Nominas

Public Class frmCalculoNominas

    ''' <summary>
    ''' One row per contract in force; the column order added here is the grid's column order, and
    ''' the grid row index is the key used by calculos.
    ''' </summary>
    Private ReadOnly tabla As New DataTable()

    ' Resultados de la última pasada de cálculo, por índice de fila de la rejilla.
    Private ReadOnly calculos As New Dictionary(Of Integer, (Datos As DatosNomina, Resultado As ResultadoNomina))

    ''' <summary>
    ''' Stays Nothing when the year's contribution parameters cannot be loaded; calcularTodas
    ''' refuses to run in that case.
    ''' </summary>
    Private parametros As ParametrosCotizacion

    Public Sub New()

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ' Añada cualquier inicialización después de la llamada a InitializeComponent().
        modAsesoriaUI.estiloAsesoria(Me)

        ' Items are indexed 0 to 11, so the Mes property adds 1 to the selected index.
        For m As Integer = 1 To 12
            cbMes.Items.Add(modAsesoriaUI.nombreMes(m))
        Next
        ' Starts on the year chosen in the main form. No handlers are attached yet, so this and
        ' the month selection below do not trigger a reload; the first load comes from the Load
        ' event.
        udEjercicio.Value = CInt(frmPrincipal.udEjercicio.Value)
        cbMes.SelectedIndex = Date.Today.Month - 1

        ' If the activities cannot be loaded, the combo stays unbound, SelectedValue is Nothing,
        ' and guardarTodas stops at its activity check.
        Try
            Dim actividades As DataTable = modFunciones_comunes.cargarActividades(False)
            cbActividad.DataSource = actividades
            cbActividad.ValueMember = "id"
            cbActividad.DisplayMember = "actividad"
        Catch ex As Exception
        End Try

        ' The sel column drives filasSeleccionadas. The three id columns are hidden in the grid
        ' but are needed for every query and save.
        With tabla.Columns
            .Add("sel", GetType(Boolean))
            .Add("idobrero", GetType(Integer))
            .Add("idcontrato", GetType(Integer))
            .Add("idnomina", GetType(Integer))
            .Add("trabajador", GetType(String))
            .Add("nif", GetType(String))
            .Add("grupo", GetType(Integer))
            .Add("tipoIrpf", GetType(Decimal))
            .Add("devengado", GetType(Decimal))
            .Add("ss", GetType(Decimal))
            .Add("irpf", GetType(Decimal))
            .Add("liquido", GetType(Decimal))
            .Add("empresa", GetType(Decimal))
            .Add("coste", GetType(Decimal))
            .Add("estado", GetType(String))
        End With

        rejilla.DataSource = tabla

        AddHandler rejilla.DataBindingComplete, AddressOf formatearRejilla
        ' Double-clicking a header gives RowIndex -1 and is ignored.
        AddHandler rejilla.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then verDetalle()
        ' Si se edita el tipo de IRPF a mano, lo calculado deja de valer.
        AddHandler rejilla.CellEndEdit, Sub(s, e)
                                            ' Uses e.RowIndex directly as the tabla index, which
                                            ' holds only because sorting is disabled in
                                            ' formatearRejilla.
                                            If rejilla.Columns(e.ColumnIndex).Name = "tipoIrpf" Then
                                                calculos.Remove(e.RowIndex)
                                                tabla.Rows(e.RowIndex)("estado") = "Pendiente de calcular"
                                            End If
                                        End Sub

        AddHandler btnTiposIrpf.Click, AddressOf calcularTiposIrpf
        AddHandler btnCalcular.Click, AddressOf calcularTodas
        AddHandler btnVerDetalle.Click, AddressOf verDetalle
        AddHandler btnGuardar.Click, AddressOf guardarTodas
        AddHandler btnRecibos.Click, AddressOf imprimirRecibos
        AddHandler btnModelo145.Click, AddressOf abrir145
        AddHandler btnContrato.Click, AddressOf abrirContrato
        AddHandler btnCargar.Click, AddressOf cargarTrabajadores
        ' Changing the year or month, pressing the load button, and the first Load all rebuild the
        ' list, which discards every unsaved calculation.
        AddHandler udEjercicio.ValueChanged, AddressOf cargarTrabajadores
        AddHandler cbMes.SelectedIndexChanged, AddressOf cargarTrabajadores
        AddHandler Me.Load, AddressOf cargarTrabajadores
    End Sub

    Private ReadOnly Property Anio As Integer
        Get
            Return CInt(udEjercicio.Value)
        End Get
    End Property

    Private ReadOnly Property Mes As Integer
        Get
            ' Gives 1 to 12 while a month is selected and 0 otherwise; cargarTrabajadores checks
            ' for that case before using it.
            Return cbMes.SelectedIndex + 1
        End Get
    End Property

#Region "Rejilla"

    ''' <summary>
    ''' Runs on every DataBindingComplete, so headers, widths and formats are reapplied each time
    ''' the binding refreshes.
    ''' </summary>
    Private Sub formatearRejilla()

        Dim poner As Action(Of String, String, Integer, Boolean) =
            Sub(col As String, titulo As String, ancho As Integer, soloLectura As Boolean)
                With rejilla.Columns(col)
                    .HeaderText = titulo
                    .Width = ancho
                    .ReadOnly = soloLectura
                    ' Only the Decimal money and rate columns get two decimals and right
                    ' alignment.
                    If tabla.Columns(col).DataType Is GetType(Decimal) Then
                        .DefaultCellStyle.Format = "N2"
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                End With
            End Sub

        For Each col As String In {"idobrero", "idcontrato", "idnomina"}
            rejilla.Columns(col).Visible = False
        Next

        ' sel and tipoIrpf are the only columns left editable; everything else is filled by code.
        poner.Invoke("sel", "", 30, False)
        poner.Invoke("trabajador", "Trabajador", 240, True)
        poner.Invoke("nif", "NIF", 90, True)
        poner.Invoke("grupo", "Grupo", 50, True)
        poner.Invoke("tipoIrpf", "% IRPF", 70, False)
        poner.Invoke("devengado", "Devengado", 95, True)
        poner.Invoke("ss", "SS trabajador", 95, True)
        poner.Invoke("irpf", "IRPF", 85, True)
        poner.Invoke("liquido", "Líquido", 95, True)
        poner.Invoke("empresa", "SS empresa", 95, True)
        poner.Invoke("coste", "Coste empresa", 100, True)
        poner.Invoke("estado", "Estado", 330, True)

        ' Highlights the only value the user is expected to type.
        rejilla.Columns("tipoIrpf").DefaultCellStyle.BackColor = Color.LightYellow

        ' Keeps grid order equal to tabla order; sorting would make grid row indexes point at
        ' different tabla rows and different calculos entries.
        For Each col As DataGridViewColumn In rejilla.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    ''' <summary>
    ''' Carga los contratos vigentes en el periodo, con el tipo de IRPF del último
    ''' cálculo guardado si ya existe nómina.
    ''' </summary>
    Private Sub cargarTrabajadores()

        ' There is no month yet while the combo is being filled.
        If cbMes.SelectedIndex < 0 Then Return

        tabla.Rows.Clear()
        ' Clearing both together keeps calculos keys matching the new row indexes.
        calculos.Clear()

        ' Without parameters the grid stays empty and the reason is shown in the totals label
        ' instead of a dialog.
        Try
            parametros = RepositorioNominas.CargarParametrosCotizacion(Anio)
        Catch ex As Exception
            parametros = Nothing
            lbTotales.Text = ex.Message & " Cárguelos en Parámetros laborales."
            Return
        End Try

        Dim inicio As String = $"{Anio:0000}-{Mes:00}-01"
        ' The first day plus one month minus one day gives the month's last day; for example,
        ' month 2 of a leap year ends on the 29th.
        Dim fin As String = New DateTime(Anio, Mes, 1).AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd")

        ' A contract counts when it started on or before the month's last day and either has no
        ' end or ends on or after the first day. Rows come ordered by surnames, then name.
        Dim contratos As DataTable = modConexionServer.consultar(
            "SELECT k.id AS idcontrato, k.grupoCotizacion, o.id AS idobrero, o.cif, " &
            "CONCAT(IFNULL(o.nombre,''),' ',IFNULL(o.apellido1,''),' ',IFNULL(o.apellido2,'')) AS trabajador " &
            "FROM rrhh_contratos k INNER JOIN rrhh_obreros o ON o.id=k.idobrero " &
            "WHERE k.papelera=0 AND k.fechaAlta<='" & fin & "' AND (k.fechaBaja IS NULL OR k.fechaBaja>='" & inicio & "') " &
            "ORDER BY o.apellido1, o.apellido2, o.nombre", modConexionServer.bdEmpresaServer)

        For Each drC As DataRow In contratos.Rows
            Dim fila As DataRow = tabla.NewRow()
            ' Every row starts ticked, so the batch actions apply to all workers unless the user
            ' unticks some.
            fila("sel") = True
            fila("idobrero") = drC("idobrero")
            fila("idcontrato") = drC("idcontrato")
            fila("trabajador") = drC("trabajador").ToString().Trim()
            fila("nif") = drC("cif")
            fila("grupo") = drC("grupoCotizacion")
            ' 0 means not saved for this period. imprimirRecibos skips such rows, and
            ' GuardarNomina receives it to tell a new payroll from a replacement.
            fila("idnomina") = 0
            fila("tipoIrpf") = 0D
            fila("estado") = "Pendiente de calcular"

            ' ¿Hay ya un cálculo guardado para este periodo?
            Dim dr As DataTable = modConexionServer.consultar(
                "SELECT id, tipoirpf FROM rrhh_nominas WHERE idcontrato=" & drC("idcontrato").ToString() &
                " AND periodoAnio=" & Anio & " AND periodoMes=" & Mes & " ORDER BY id DESC LIMIT 1",
                modConexionServer.bdEmpresaServer)

            ' A payroll already saved for this contract and period (the highest id wins) supplies
            ' both its id and its rate, so saving again replaces it.
            If dr.Rows.Count > 0 Then
                fila("idnomina") = dr.Rows(0)("id")
                fila("tipoIrpf") = dr.Rows(0)("tipoirpf")
                fila("estado") = "Ya guardada (se sustituirá al guardar)"
            Else
                ' Si no, el último tipo conocido de ese trabajador.
                Dim prev As DataTable = modConexionServer.consultar(
                    "SELECT tipoirpf FROM rrhh_nominas WHERE idobrero=" & drC("idobrero").ToString() &
                    " ORDER BY fecha DESC, id DESC LIMIT 1", modConexionServer.bdEmpresaServer)
                ' Otherwise the worker's most recent rate from any contract or period is used, by
                ' date then id; with no history the rate stays 0.
                If prev.Rows.Count > 0 Then fila("tipoIrpf") = prev.Rows(0)("tipoirpf")
            End If

            tabla.Rows.Add(fila)
        Next

        lbTotales.Text = tabla.Rows.Count & " trabajadores con contrato vigente en " &
            modAsesoriaUI.nombreMes(Mes) & " de " & Anio & "."
        ' An empty list is most likely to mean no contracts are registered, so the label points to
        ' the contracts screen.
        If tabla.Rows.Count = 0 Then lbTotales.Text &= " Dé de alta los contratos en el botón Contratos."

    End Sub

#End Region

#Region "Calculos"

    Private Sub calcularTiposIrpf()

        ' ToList takes the ticked indexes once, after the pending edit is committed, before any
        ' cell in the loop is written.
        For Each i As Integer In filasSeleccionadas().ToList()
            Dim dr As DataRow = tabla.Rows(i)
            Try
                Dim r As ResultadoIrpf = RepositorioNominas.CalcularTipoIrpf(
                    CInt(dr("idobrero")), CInt(dr("idcontrato")), Anio)
                Dim tipo As Decimal = r.TipoRetencion

                ' El % voluntario pactado nunca rebaja la retención calculada.
                Dim dt As DataTable = modConexionServer.consultar(
                    "SELECT tipoVoluntario FROM rrhh_obreros_irpf WHERE idobrero=" & dr("idobrero").ToString() &
                    " AND ejercicio<=" & Anio & " ORDER BY ejercicio DESC LIMIT 1",
                    modConexionServer.bdEmpresaServer)
                ' Uses the voluntary rate of the latest year up to Anio. For example, a computed
                ' 12.00 with a voluntary 15.00 gives 15.00 and a status naming both; a voluntary
                ' 10.00 leaves 12.00.
                If dt.Rows.Count > 0 AndAlso CDec(dt.Rows(0)("tipoVoluntario")) > tipo Then tipo = CDec(dt.Rows(0)("tipoVoluntario"))

                dr("tipoIrpf") = tipo
                dr("estado") = $"IRPF calculado: {tipo:N2} %" _
                    & If(tipo > r.TipoRetencion, $" (voluntario; el cálculo da {r.TipoRetencion:N2} %)", "")
                ' An exempt result replaces the status text set just above.
                If r.Exento Then dr("estado") = "IRPF 0 %: no supera el límite excluyente"
                ' The stored result used the old rate, so it is discarded until the next
                ' calculation.
                calculos.Remove(i)
            Catch ex As Exception
                ' A failure marks only this row, and the loop goes on with the next one.
                dr("estado") = "Error IRPF: " & ex.Message
            End Try
        Next

    End Sub

    Private Sub calcularTodas()

        If parametros Is Nothing Then
            MsgBox("No hay parámetros de cotización para " & CStr(Anio) & ".", vbExclamation, "Aviso") : Return
        End If

        ' One calculator built from the year's parameters serves every row in the batch.
        Dim calculadora As New CalculadoraNomina(parametros)

        For Each i As Integer In filasSeleccionadas().ToList()
            Dim dr As DataRow = tabla.Rows(i)
            Try
                Dim datos As DatosNomina = RepositorioNominas.PrepararNomina(
                    CInt(dr("idcontrato")), Anio, Mes, CDec(dr("tipoIrpf")))

                ' Without fixed concepts there is nothing to compute, and no result is stored for
                ' the row.
                If datos.Conceptos.Count = 0 Then
                    dr("estado") = "El contrato no tiene conceptos fijos"
                    Continue For
                End If

                Dim rn As ResultadoNomina = calculadora.Calcular(datos)
                ' Overwrites any earlier result for this row; only entries in calculos are shown
                ' in detail, totalled or saved.
                calculos(i) = (datos, rn)

                dr("devengado") = rn.TotalDevengado
                dr("ss") = rn.TotalDeduccionesSS
                dr("irpf") = rn.RetencionIRPF
                dr("liquido") = rn.LiquidoPercibir
                dr("empresa") = rn.TotalAportacionEmpresa
                dr("coste") = rn.CosteEmpresa
                dr("estado") = If(rn.Avisos.Count = 0, "Calculada", "Calculada · " & String.Join(" · ", rn.Avisos))
            Catch ex As Exception
                dr("estado") = "Error: " & ex.Message
            End Try
        Next

        ' Totals cover every entry in calculos, including rows calculated earlier that are no
        ' longer ticked.
        mostrarTotales()

    End Sub

    Private Sub mostrarTotales()

        Dim devengado As Decimal = 0D, liquido As Decimal = 0D, coste As Decimal = 0D, empresa As Decimal = 0D

        ' The variable named empresa sums TotalLiquidacionSS, which is what the label shows as the
        ' SS settlement.
        For Each kv As KeyValuePair(Of Integer, (Datos As DatosNomina, Resultado As ResultadoNomina)) In calculos
            devengado += kv.Value.Resultado.TotalDevengado
            liquido += kv.Value.Resultado.LiquidoPercibir
            coste += kv.Value.Resultado.CosteEmpresa
            empresa += kv.Value.Resultado.TotalLiquidacionSS
        Next

        lbTotales.Text = $"{calculos.Count} nóminas calculadas · Devengado {devengado:N2} · " &
            $"Líquido {liquido:N2} · Liquidación SS {empresa:N2} · Coste empresa {coste:N2}"

    End Sub

    Private Function filaActual() As Integer
        ' -1 means no current row; every caller returns on a negative value.
        If rejilla.CurrentRow Is Nothing Then Return -1
        Return rejilla.CurrentRow.Index
    End Function

    ''' <summary>Detalle de la fila actual: las partidas del cálculo.</summary>
    Private Sub verDetalle()

        Dim i As Integer = filaActual()
        If i < 0 Then Return

        ' The detail is built only from a stored result, never from the row's visible figures.
        If Not calculos.ContainsKey(i) Then
            MsgBox("Calcule primero la nómina.", vbInformation, "Aviso") : Return
        End If

        Dim r As ResultadoNomina = calculos(i).Resultado

        ' The form is created for a single modal display and disposed when it closes.
        Using f As New Form()
            modAsesoriaUI.prepararFormulario(f, "Detalle de la nómina - " & tabla.Rows(i)("trabajador").ToString(), 900, 620)

            Dim rejillaDetalle As New DataGridView() With {
                .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                .RowHeadersVisible = False, .BackgroundColor = SystemColors.Window,
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
            rejillaDetalle.Columns.Add("bloque", "Bloque")
            rejillaDetalle.Columns.Add("concepto", "Concepto")
            rejillaDetalle.Columns.Add("base", "Base")
            rejillaDetalle.Columns.Add("tipo", "%")
            rejillaDetalle.Columns.Add("importe", "Importe")
            For Each c As String In {"base", "tipo", "importe"}
                rejillaDetalle.Columns(c).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            rejillaDetalle.Columns("concepto").FillWeight = 260

            ' Every Origen value in the result lines must appear here, because the indexer below
            ' throws on a missing key.
            Dim bloque As New Dictionary(Of OrigenLinea, String) From {
                {OrigenLinea.Devengo, "Devengos"}, {OrigenLinea.PrestacionIT, "Prestación IT"},
                {OrigenLinea.ComplementoIT, "Complemento IT"}, {OrigenLinea.DeduccionSS, "Deducción SS"},
                {OrigenLinea.DeduccionIRPF, "IRPF"}, {OrigenLinea.DeduccionOtra, "Otras deducciones"},
                {OrigenLinea.AportacionEmpresa, "Aportación empresa"}}

            For Each l As LineaResultado In r.Lineas
                ' A zero base or rate is shown blank, so lines that are plain amounts show only
                ' the amount.
                rejillaDetalle.Rows.Add(bloque(l.Origen), l.Descripcion,
                    If(l.Base <> 0, l.Base.ToString("N2"), ""),
                    If(l.Tipo <> 0, l.Tipo.ToString("N2"), ""),
                    l.Importe.ToString("N2"))
            Next

            Dim resumen As New Label()
            resumen.Dock = DockStyle.Bottom
            resumen.Height = 110
            resumen.Padding = New Padding(8)
            ' The monospaced font keeps the padded fields, each right-aligned to 10 or 12
            ' characters, in columns.
            resumen.Font = New Font("Consolas", 9)
            resumen.Text =
                $"Días: {r.DiasTrabajados} trabajados + {r.DiasIT} IT     Prorrata pagas: {r.ProrrataPagasExtra,10:N2}" & vbCrLf &
                $"Base CC: {r.BaseCC,12:N2}   Base AT/desempleo: {r.BaseCP,12:N2}   Base IRPF: {r.BaseIRPF,12:N2}" & vbCrLf &
                $"Devengado: {r.TotalDevengado,10:N2}   Deducciones SS: {r.TotalDeduccionesSS,10:N2}" &
                $"   IRPF: {r.RetencionIRPF,10:N2}   LÍQUIDO: {r.LiquidoPercibir,10:N2}" & vbCrLf &
                $"Aportación empresa: {r.TotalAportacionEmpresa,10:N2}   Pago delegado IT: {r.PagoDelegadoIT,10:N2}   Liquidación SS: {r.TotalLiquidacionSS,10:N2}" & vbCrLf &
                $"COSTE EMPRESA: {r.CosteEmpresa,10:N2}" & If(r.Avisos.Count > 0, vbCrLf & "Avisos: " & String.Join(" · ", r.Avisos), "")

            ' Adding the grid before the label lets the label take the bottom strip while the grid
            ' fills the rest.
            f.Controls.Add(rejillaDetalle)
            f.Controls.Add(resumen)
            f.ShowDialog(Me)
        End Using

    End Sub

#End Region

#Region "Guardado y salida a papel"

    Private Sub guardarTodas()

        ' Only entries in calculos can be saved, so nothing has been calculated yet in this case.
        If calculos.Count = 0 Then
            MsgBox("No hay nóminas calculadas.", vbInformation, "Aviso") : Return
        End If

        If cbActividad.SelectedValue Is Nothing Then
            MsgBox("Seleccione la actividad.", vbInformation, "Aviso") : Return
        End If

        If MsgBox($"Se guardarán {calculos.Count} nóminas de {modAsesoriaUI.nombreMes(Mes)} de {Anio}, " &
                  "con sus recibos y asientos. Las ya existentes del periodo se sustituirán. ¿Continuar?",
                  MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Aviso") <> MsgBoxResult.Yes Then Return

        ' Every receipt in the batch gets this same activity.
        Dim idActividad As Integer = CInt(cbActividad.SelectedValue)
        Dim guardadas As Integer = 0

        ' Walks a copy of calculos, so every calculated row is saved, whether or not it is still
        ' ticked.
        For Each kv As KeyValuePair(Of Integer, (Datos As DatosNomina, Resultado As ResultadoNomina)) In calculos.ToList()
            Dim dr As DataRow = tabla.Rows(kv.Key)
            Try
                ' Rows(0) throws when the worker is not found; the outer Catch reports that on the
                ' row.
                Dim obr As DataRow = modConexionServer.consultar(
                    "SELECT formapago, iban FROM rrhh_obreros WHERE id=" & dr("idobrero").ToString(),
                    modConexionServer.bdEmpresaServer).Rows(0)
                ' An empty or null payment method defaults to TRANSFERENCIA; a null IBAN becomes
                ' an empty string.
                Dim formaPago As String = If(IsDBNull(obr("formapago")) OrElse obr("formapago").ToString() = "",
                    "TRANSFERENCIA", obr("formapago").ToString())
                Dim iban As String = If(IsDBNull(obr("iban")), "", obr("iban").ToString())

                ' A nonzero idnomina marks an existing payroll for this period. The returned id is
                ' written back so a later save replaces it and printing can find it.
                Dim idNomina As Integer = RepositorioNominas.GuardarNomina(
                    CInt(dr("idnomina")), CInt(dr("idobrero")), CInt(dr("idcontrato")),
                    kv.Value.Datos, kv.Value.Resultado, formaPago, iban, idActividad)
                dr("idnomina") = idNomina

                ' The receipt is rebuilt before the accounting entry, so it exists even when the
                ' entry fails.
                generarRecibo(idNomina, kv.Value.Resultado.LiquidoPercibir, formaPago, iban, idActividad)

                ' El asiento es accesorio: si falla, la nómina queda guardada igualmente.
                dr("estado") = "Guardada"
                ' The inner Try lets the payroll count as saved when only the accounting entry
                ' fails.
                Try
                    modContabilidad.nomina(idNomina)
                Catch ex As Exception
                    dr("estado") = "Guardada (sin asiento: " & ex.Message & ")"
                End Try

                If Not dr("estado").ToString().StartsWith("Guardada (sin") Then dr("estado") = "Guardada"
                ' Counts payrolls saved with or without an accounting entry; rows that reached the
                ' outer Catch are not counted.
                guardadas += 1
            Catch ex As Exception
                dr("estado") = "Error al guardar: " & ex.Message
            End Try
        Next

        MsgBox($"{guardadas} nóminas guardadas.", vbInformation, "Nóminas")

    End Sub

    ''' <summary>Sustituye los recibos generados para la nómina por el total líquido.</summary>
    Private Sub generarRecibo(idNomina As Integer, liquido As Decimal, formaPago As String, iban As String, idActividad As Integer)

        ' Deleting first means a repeated save leaves one receipt per payroll, not duplicates.
        modConexionServer.execSql("DELETE FROM rrhh_recibos WHERE idnomina=" & idNomina, modConexionServer.bdEmpresaServer)

        ' A zero or negative net pay leaves the payroll with no receipt.
        If liquido <= 0 Then Return

        ' Due on the last day of the period's month; the concept text formats the month name with
        ' the current culture.
        Dim vencimiento As Date = New DateTime(Anio, Mes, 1).AddMonths(1).AddDays(-1)
        Dim concepto As String = "Pago correspondiente a la nomina de mes de " & vencimiento.ToString("MMMM 'de' yyyy")

        ' Payment method and IBAN have quotes and backslashes doubled before being placed in the
        ' SQL text; the amount goes through GrillaTabla.SqlValor, and each receipt starts as
        ' pending payment.
        modConexionServer.execSql("INSERT INTO rrhh_recibos (idnomina, dias, vencimiento, concepto, importe, formapago, iban, situacion, idactividad) VALUES (" _
            & idNomina & ", '', '" & vencimiento.ToString("yyyy-MM-dd") & "', '" & concepto & "', " _
            & GrillaTabla.SqlValor(liquido) & ", '" & formaPago.Replace("\", "\\").Replace("'", "''") & "', '" & iban.Replace("\", "\\").Replace("'", "''") & "', 'Pte de pago', " _
            & idActividad & ")", modConexionServer.bdEmpresaServer)

    End Sub

    ''' <summary>Genera en un único PDF los recibos de las nóminas ya guardadas y seleccionadas.</summary>
    Private Sub imprimirRecibos()

        ' Keeps only ticked rows that have been saved, that is, rows whose idnomina is greater
        ' than 0.
        Dim ids As List(Of Integer) = filasSeleccionadas().
            Select(Function(i) CInt(tabla.Rows(i)("idnomina"))).
            Where(Function(id) id > 0).ToList()

        If ids.Count = 0 Then
            MsgBox("No hay nóminas guardadas entre las seleccionadas.", vbInformation, "Aviso") : Return
        End If

        Dim ruta As String = modDocumentosLaborales.PedirRuta(
            $"Recibos_salarios_{Anio}_{Mes:00}.pdf")
        ' Nothing means the user cancelled the file dialog.
        If ruta Is Nothing Then Return

        Try
            modDocumentosLaborales.ReciboSalariosPdf(ids, ruta)
            modDocumentosLaborales.AbrirPdf(ruta)
        Catch ex As Exception
            MsgBox("No se han podido generar los recibos: " & ex.Message, vbExclamation, "Aviso")
        End Try

    End Sub

    Private Sub abrir145()
        Dim i As Integer = filaActual()
        If i < 0 Then Return
        ' Opens the form for the current row's worker and year; nothing in the grid is reset
        ' afterwards.
        Using f As New frmModelo145(CInt(tabla.Rows(i)("idobrero")), Anio)
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub abrirContrato()
        Dim i As Integer = filaActual()
        If i < 0 Then Return
        ' Only the current row is marked for recalculation; the contract list itself is rebuilt
        ' only by cargarTrabajadores.
        Using f As New frmContratosLaborales(CInt(tabla.Rows(i)("idobrero")))
            f.ShowDialog(Me)
        End Using
        ' El trabajador puede haberse dado de alta o de baja: hay que recalcular.
        calculos.Remove(i)
        tabla.Rows(i)("estado") = "Pendiente de calcular"
    End Sub

#End Region

    ''' <summary>Filas marcadas con la casilla de selección.</summary>
    Private Iterator Function filasSeleccionadas() As IEnumerable(Of Integer)
        ' Commits a pending checkbox edit so its new value is read. Because this is an iterator,
        ' it runs when enumeration starts, not when the function is called.
        rejilla.EndEdit()
        For i As Integer = 0 To tabla.Rows.Count - 1
            ' Every row is created with sel set, so the conversion always has a Boolean to read.
            If CBool(tabla.Rows(i)("sel")) Then
                Yield i
            End If
        Next
    End Function

End Class
