''' <summary>
''' Prepares the non-periodic VAT return for intra-community acquisitions. It reads the quarter's
''' acquisitions flagged for the 349 from the accounting tables, groups their bases by VAT rate into
''' four general-regime rows and, for goods under the equivalence-surcharge situation, into four
''' surcharge rows, and shows both in grids. A return already saved for the same year and quarter is
''' loaded instead of recalculated, and changing either of them reloads. The liquidation table is
''' the state everything shares: calcular and cargar rebuild it, edits to it recompute quotas, and
''' saving, the clipboard summary and the PDF all read box values from it. Each row stands for three
''' consecutive boxes: base, rate and quota.
''' </summary>
Public Class frmMod309

    Private tbOperaciones As New DataTable ' Adquisiciones del periodo (las mismas del 349).
    Private tbLiquidacion As New DataTable ' Una fila por línea del cálculo (casilla de base).
    Private total349 As Decimal ' Base total declarada en el 349 (para cuadrar).
    ''' <summary>
    ''' Read once at construction; the Load handler uses it to lock every control that could change
    ''' or submit the return.
    ''' </summary>
    Private ReadOnly permisoModificar As Boolean = PuedeModificar(5)

    ''' <summary>
    ''' Base boxes in row order; calcular fills them from the highest VAT rate down, and each box's
    ''' rate and quota are the next two numbers, so "25" also covers 26 and 27.
    ''' </summary>
    Private Shared ReadOnly filasRG As String() = {"01", "25", "04", "07"} ' Bases del régimen general (IVA).
    ''' <summary>
    ''' Filled from the highest surcharge rate down; together these four rows cover boxes 10 to 21.
    ''' </summary>
    Private Shared ReadOnly filasRE As String() = {"10", "13", "16", "19"} ' Bases del recargo de equivalencia.

    Public Sub New()
        prepararFormulario(Me, "Modelo 309", 1150, 760, My.Resources.mod309_64, "IVA no periódico · Adquisiciones intracomunitarias en recargo de equivalencia" & If(PuedeModificar(5), "", "  ·  Solo consulta (sin permiso de modificación)"))

        udEjercicio.Value = CInt(frmPrincipal.udEjercicio.Value)
        cbPeriodo.Items.AddRange({"1T", "2T", "3T", "4T"})
        ' Defaults to the quarter of the previous month: in May the previous month is 4, (4 - 1) \
        ' 3 = 1, "2T"; in January it is 12, (12 - 1) \ 3 = 3, "4T".
        cbPeriodo.SelectedIndex = (Date.Today.AddMonths(-1).Month - 1) \ 3
        ' In January the default quarter is 4T of the previous year, so the year goes back one as
        ' well.
        If Date.Today.Month <= 1 Then udEjercicio.Value = Date.Today.Year - 1
        cbSituacion.Items.AddRange({"1 - Régimen especial de la agricultura, ganadería y pesca", "2 - Régimen especial del recargo de equivalencia", "3 - Sujeto pasivo sin derecho a deducción (art. 14.Uno.2º LIVA)", "4 - Persona jurídica no empresario o profesional", "5 - Persona física no empresario o profesional", "6 - Otras situaciones tributarias"})
        ' Index 1 is the surcharge situation, the one case in which calcular produces surcharge
        ' rows.
        cbSituacion.SelectedIndex = 1

        For Each g In {gOperaciones, gLiquidacion}
            g.Dock = DockStyle.Fill
            g.AllowUserToAddRows = False
            g.AllowUserToDeleteRows = False
            g.RowHeadersVisible = False
            g.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Next
        ' Only the liquidation grid can be edited; the acquisitions grid mirrors the accounting
        ' entries.
        gOperaciones.ReadOnly = True
        AddHandler gOperaciones.DataBindingComplete, Sub() formatear(gOperaciones)
        AddHandler gLiquidacion.DataBindingComplete, Sub() formatear(gLiquidacion)
        ' Any finished cell edit recomputes every quota from its base and rate, then the totals.
        AddHandler gLiquidacion.CellEndEdit, Sub() recalcularCuotas()
        AddHandler udDeducir.ValueChanged, Sub() totales()

        Dim split = New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        Dim gbOp = New GroupBox With {.Text = "Adquisiciones intracomunitarias del periodo (las mismas del modelo 349)", .Dock = DockStyle.Fill, .Padding = New Padding(6)}
        gbOp.Controls.Add(gOperaciones)
        Dim gbLiq = New GroupBox With {.Text = "Liquidación (las bases y tipos se pueden corregir antes de presentar)", .Dock = DockStyle.Fill, .Padding = New Padding(6)}
        gbLiq.Controls.Add(gLiquidacion)
        split.Panel1.Controls.Add(gbOp)
        split.Panel2.Controls.Add(gbLiq)

        Dim barraTotales = barraBotones(New Control() {etiqueta("[23] A deducir (solo complementaria):"), udDeducir, lbTotal, lbResultado})
        barraTotales.Dock = DockStyle.Bottom
        ' The fill container is added before the bars so that, in WinForms docking order, it takes
        ' the space the bars leave.
        Controls.Add(split)
        Controls.Add(lbAviso)
        Controls.Add(barraTotales)
        btnGuardar = nuevoBoton("2. Guardar", 100, AddressOf guardar)
        btnPresentar = nuevoBoton("3. Copiar casillas y abrir AEAT", 230, AddressOf presentar)
        Controls.Add(barraBotones(New Control() {nuevoBoton("1. Calcular", 110, AddressOf calcular),
                                                 btnGuardar,
                                                 btnPresentar,
                                                 nuevoBoton("Borrador PDF", 120, AddressOf borradorPdf),
                                                 nuevoBoton("Consultar presentadas", 170, AddressOf consultarAeat)}))
        Controls.Add(barraBotones(New Control() {etiqueta("Ejercicio:"), udEjercicio, etiqueta("Periodo:"), cbPeriodo, etiqueta("Situación tributaria:"), cbSituacion}))

        lbAviso.Text = "Hecho imponible: adquisición intracomunitaria de bienes. El recargo de equivalencia se calcula solo sobre los bienes " &
                       "(5,2 % / 1,4 % / 0,5 % según el tipo de IVA). Las adquisiciones de servicios liquidan solo IVA. " &
                       "Plazo: del 1 al 20 del mes siguiente al trimestre (4T hasta el 30 de enero)."

        ' Attached after the year and quarter defaults are set, so the constructor does not start
        ' a load before crearTabla has run.
        AddHandler udEjercicio.ValueChanged, Sub() cargar()
        AddHandler cbPeriodo.SelectedIndexChanged, Sub() cargar()
        AddHandler Load, Sub()
                             ' Set in Load because the form's final height is known only then; the
                             ' operations pane gets 42 % of it.
                             split.SplitterDistance = CInt(Height * 0.42)
                             ' The table has to exist before cargar queries it.
                             crearTabla()
                             cargar()
                             If Not permisoModificar Then
                                 btnGuardar.Enabled = False
                                 btnPresentar.Enabled = False
                                 gLiquidacion.ReadOnly = True
                                 udDeducir.Enabled = False
                                 cbSituacion.Enabled = False
                             End If
                         End Sub
    End Sub

#Region "Datos"

    Private ReadOnly Property Periodo As String
        Get
            Return cbPeriodo.Text
        End Get
    End Property

    ' Primer y último día del trimestre seleccionado.
    Private Sub fechas(ByRef desde As String, ByRef hasta As String)
        Dim t = cbPeriodo.SelectedIndex + 1
        ' The quarter number gives the start month: 2T gives (2 - 1) * 3 + 1 = 4, so the range
        ' runs from day 1 of month 4 to the day before month 7 starts, the last day of month 6.
        Dim inicio As New Date(CInt(udEjercicio.Value), (t - 1) * 3 + 1, 1)
        desde = inicio.ToString("yyyy-MM-dd")
        hasta = inicio.AddMonths(3).AddDays(-1).ToString("yyyy-MM-dd")
    End Sub

    ' Tipo de recargo de equivalencia por tipo de IVA.
    Friend Shared Function TipoRecargo(ByVal tipoIva As Decimal) As Decimal
        ' Any rate not listed returns 0, which calcular treats as "no surcharge row".
        Select Case tipoIva
            Case 21 : Return 5.2D
            Case 10 : Return 1.4D
            Case 5 : Return 0.62D
            Case 4 : Return 0.5D
            Case 2 : Return 0.26D
            Case Else : Return 0
        End Select
    End Function

    Private Sub crearTabla()
        Try
            Dim desc As New Text.StringBuilder
            ' Boxes 01 to 27 each become a DECIMAL(13,2) column, matching the loops in guardar and
            ' guardarSilencioso.
            For Each c As String In {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27"}
                desc.Append(", casilla" & c & " DECIMAL(13,2) DEFAULT '0'")
            Next
            ' Created on demand; any failure is caught and ignored, so the form still opens.
            execSql("CREATE TABLE IF NOT EXISTS modelo309 (" &
                    "id INT(6) NOT NULL AUTO_INCREMENT, " &
                    "ejercicio INT(4), " &
                    "periodo VARCHAR(2), " &
                    "situacion INT(1) DEFAULT 2, " &
                    "hechoImponible INT(1) DEFAULT 1" & desc.ToString & ", " &
                    "iban VARCHAR(34) DEFAULT '', " &
                    "presentado BOOLEAN DEFAULT False, " &
                    "fechaPresentacion DATE, " &
                    "justificante VARCHAR(20) DEFAULT '', " &
                    "PRIMARY KEY (id))", bdEmpresaServer)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cargar()
        ' Guards against a call while no quarter is selected.
        If cbPeriodo.SelectedIndex < 0 Then Return
        ' Si hay una liquidación guardada del periodo, se carga para no perderla.
        Dim tbGuardada As DataTable = Nothing
        Try
            ' Takes the highest id for the year and quarter; a read failure leaves tbGuardada
            ' Nothing and falls through to calcular.
            tbGuardada = consultar("SELECT * FROM modelo309 WHERE ejercicio=" & udEjercicio.Value & " AND periodo='" & Periodo & "' ORDER BY id DESC LIMIT 1", bdEmpresaServer)
        Catch ex As Exception
        End Try
        ' The acquisitions grid is refreshed from accounting even when a saved return is restored,
        ' so the two can differ after later entries.
        cargarOperaciones()
        If tbGuardada IsNot Nothing AndAlso tbGuardada.Rows.Count > 0 Then
            Dim r = tbGuardada.Rows(0)
            nuevaLiquidacion()
            ' Each row reads its base box and the next two: row "04" reads casilla04, casilla05
            ' and casilla06.
            For Each fila As DataRow In tbLiquidacion.Rows
                Dim c As String = fila("cBase").ToString
                fila("base") = CDec(r("casilla" & c))
                fila("tipo") = CDec(r("casilla" & Siguiente(c, 1)))
                fila("cuota") = CDec(r("casilla" & Siguiente(c, 2)))
            Next
            ' Clamped so an out-of-range stored value does not make the up-down control throw.
            udDeducir.Value = Math.Min(udDeducir.Maximum, CDec(r("casilla23")))
            ' Situation is stored 1-based; the value is shifted to an index and kept within 0..5.
            cbSituacion.SelectedIndex = Math.Max(0, Math.Min(5, CInt(r("situacion")) - 1))
            gLiquidacion.DataSource = tbLiquidacion
            totales()
            lbAviso.Text = "Cargada la liquidación guardada de " & Periodo & " " & udEjercicio.Value.ToString & If(CBool(r("presentado")), " (presentada).", ". Pulse «Calcular» para recalcularla desde la contabilidad.")
        Else
            calcular()
        End If
    End Sub

    Private Shared Function Siguiente(ByVal casilla As String, ByVal n As Integer) As String
        ' Numeric add with two-digit padding: ("07", 2) gives "09" and ("25", 2) gives "27".
        Return (CInt(casilla) + n).ToString("00")
    End Function

#End Region

#Region "Operaciones (las mismas que el 349)"

    ' Toma las adquisiciones intracomunitarias marcadas para el 349 del periodo, agrupadas por proveedor.
    Private Sub cargarOperaciones()
        Dim desde As String = ""
        Dim hasta As String = ""
        fechas(desde, hasta)
        ' One row per supplier NIF, name, operation type and VAT rate, with the bases summed; type
        ' 12 is labelled goods and type 15 services.
        tbOperaciones = consultar("SELECT gast_proveedores.cif AS nif, " &
                   "TRIM(CONCAT(IFNULL(gast_proveedores.nombre,''),' ',IFNULL(gast_proveedores.apellido1,''),' ',IFNULL(gast_proveedores.apellido2,''))) AS proveedor, " &
                   "IF(cont_apuntes.idtipooperacion=12,'Bienes','Servicios') AS tipoOperacion, " &
                   "cont_apuntes.iva AS iva, " &
                   "SUM(cont_apuntes.importe) AS base " &
                   "FROM cont_asientos " &
                   "JOIN cont_apuntes ON cont_asientos.id=cont_apuntes.idasiento " &
                   "JOIN gast_proveedores ON cont_asientos.idsujeto=gast_proveedores.id " &
                   "WHERE cont_asientos.fecha BETWEEN '" & desde & "' AND '" & hasta & "' " &
                   "AND cont_apuntes.modelos LIKE '%349%' " &
                   "AND (cont_apuntes.idtipooperacion=12 OR cont_apuntes.idtipooperacion=15) " &
                   "GROUP BY gast_proveedores.cif, proveedor, tipoOperacion, cont_apuntes.iva ORDER BY proveedor", bdEmpresaServer)
        For Each c As DataColumn In tbOperaciones.Columns
            c.ReadOnly = False
        Next
        total349 = 0
        ' Sum of every grouped base, shown in calcular's message so it can be matched against the
        ' 349.
        For Each fila As DataRow In tbOperaciones.Rows
            total349 += CDec(fila("base"))
        Next
        gOperaciones.DataSource = tbOperaciones
    End Sub

    ' Prepara la tabla de liquidación: una fila por cada línea del cálculo.
    Private Sub nuevaLiquidacion()
        ' Rebuilt from scratch so rows keep a fixed order: indexes 0-3 are general regime, 4-7
        ' surcharge; ponerFila and calcular rely on these positions.
        tbLiquidacion = New DataTable
        With tbLiquidacion.Columns
            .Add("regimen", GetType(String)).Caption = "Régimen"
            .Add("casillas", GetType(String)).Caption = "Casillas"
            ' Hidden key holding the base box; valorCasilla and cargar derive the rate and quota
            ' boxes from it.
            .Add("cBase", GetType(String))
            .Add("base", GetType(Decimal)).Caption = "Base imponible"
            .Add("tipo", GetType(Decimal)).Caption = "Tipo %"
            .Add("cuota", GetType(Decimal)).Caption = "Cuota"
        End With
        For Each c In filasRG
            tbLiquidacion.Rows.Add("Régimen general (IVA)", "[" & c & "] [" & Siguiente(c, 1) & "] [" & Siguiente(c, 2) & "]", c, 0D, 0D, 0D)
        Next
        For Each c In filasRE
            tbLiquidacion.Rows.Add("Recargo de equivalencia", "[" & c & "] [" & Siguiente(c, 1) & "] [" & Siguiente(c, 2) & "]", c, 0D, 0D, 0D)
        Next
    End Sub

    Private Sub calcular()
        cargarOperaciones()
        nuevaLiquidacion()
        Dim anotaciones As New List(Of String)
        ' The reversed comparer sorts rates from highest to lowest, so the highest rate lands in
        ' row 0, box 01.
        Dim porTipo As New SortedDictionary(Of Decimal, Decimal)(Comparer(Of Decimal).Create(Function(a, b) b.CompareTo(a)))
        Dim porTipoBienes As New SortedDictionary(Of Decimal, Decimal)(Comparer(Of Decimal).Create(Function(a, b) b.CompareTo(a)))
        For Each fila As DataRow In tbOperaciones.Rows
            ' A missing or zero rate falls to 21, with a note naming the supplier; it then joins
            ' the 21 bucket.
            Dim tipoIva As Decimal = If(IsDBNull(fila("iva")), 0, CDec(fila("iva")))
            Dim base As Decimal = CDec(fila("base"))
            If tipoIva = 0 Then
                tipoIva = 21
                anotaciones.Add(fila("proveedor").ToString & ": la operación no tiene tipo de IVA en contabilidad; se aplica el 21 %.")
            End If
            ' Bases at the same rate from different suppliers add up: 1000 at 21 plus 500 at 21
            ' gives one 1500 row.
            porTipo(tipoIva) = If(porTipo.ContainsKey(tipoIva), porTipo(tipoIva), 0) + base
            ' El recargo de equivalencia se calcula sobre la base de los bienes.
            If fila("tipoOperacion").ToString = "Bienes" AndAlso cbSituacion.SelectedIndex = 1 Then
                Dim recargo As Decimal = TipoRecargo(tipoIva)
                ' Keyed by surcharge rate, so goods at 21 % with base 1000 go to the 5.2 bucket
                ' and later give a quota of 52.
                If recargo > 0 Then porTipoBienes(recargo) = If(porTipoBienes.ContainsKey(recargo), porTipoBienes(recargo), 0) + base
            End If
        Next
        Dim i As Integer = 0
        For Each kv In porTipo
            ' More than four VAT rates adds a note and drops the rest; surcharge rates beyond four
            ' are dropped with no note.
            If i >= filasRG.Length Then
                anotaciones.Add("Hay más tipos de IVA que filas en el formulario.")
                Exit For
            End If
            ponerFila(i, kv.Value, kv.Key)
            i += 1
        Next
        i = 0
        For Each kv In porTipoBienes
            If i >= filasRE.Length Then Exit For
            ' Surcharge rows start after the general-regime ones, at index 4.
            ponerFila(filasRG.Length + i, kv.Value, kv.Key)
            i += 1
        Next
        gLiquidacion.DataSource = tbLiquidacion
        totales()
        lbAviso.Text = If(tbOperaciones.Rows.Count = 0,
            "No hay adquisiciones intracomunitarias marcadas para el 349 en " & Periodo & " " & udEjercicio.Value.ToString & ": no hay que presentar el 309 de este trimestre.",
            tbOperaciones.Rows.Count.ToString & " operaciones. Base total (igual que el 349): " & total349.ToString("N2") & " €." & If(anotaciones.Count > 0, " " & String.Join(" ", anotaciones.Distinct()), ""))
    End Sub

    Private Sub ponerFila(ByVal indice As Integer, ByVal base As Decimal, ByVal tipo As Decimal)
        Dim fila = tbLiquidacion.Rows(indice)
        ' Base and quota are rounded half away from zero, and the quota uses the unrounded base:
        ' 100.005 at 21 gives base 100.01 and quota 21.00105, stored as 21.00.
        fila("base") = Math.Round(base, 2, MidpointRounding.AwayFromZero)
        fila("tipo") = tipo
        fila("cuota") = Math.Round(base * tipo / 100, 2, MidpointRounding.AwayFromZero)
    End Sub

    Private Sub recalcularCuotas()
        ' Commits the cell being edited so the loop sees the new value.
        gLiquidacion.EndEdit()
        For Each fila As DataRow In tbLiquidacion.Rows
            ' A cleared cell becomes 0 so the multiplication does not fail on DBNull.
            If IsDBNull(fila("base")) Then fila("base") = 0D
            If IsDBNull(fila("tipo")) Then fila("tipo") = 0D
            fila("cuota") = Math.Round(CDec(fila("base")) * CDec(fila("tipo")) / 100, 2, MidpointRounding.AwayFromZero)
        Next
        totales()
    End Sub

    Private Function TotalDevengado() As Decimal
        ' Adds the quotas of all eight rows, VAT and surcharge alike, as box 22.
        Return tbLiquidacion.Rows.Cast(Of DataRow)().Sum(Function(f) CDec(f("cuota")))
    End Function

    ' Casillas: [22] total cuota devengada, [23] a deducir (solo complementaria), [24] resultado.
    Private Sub totales()
        ' A handler such as udDeducir's can fire before any liquidation exists; the initial table
        ' has no columns.
        If tbLiquidacion Is Nothing OrElse tbLiquidacion.Columns.Count = 0 Then Return
        Dim devengado = TotalDevengado()
        lbTotal.Text = "[22] Total cuota devengada: " & devengado.ToString("N2") & " €"
        ' Box 24 is the total minus the deduction and can come out negative when the deduction is
        ' larger.
        lbResultado.Text = "[24] Resultado a ingresar: " & (devengado - udDeducir.Value).ToString("N2") & " €"
    End Sub

    Private Sub formatear(ByVal g As DataGridView)
        Dim t = DirectCast(g.DataSource, DataTable)
        For Each col As DataGridViewColumn In g.Columns
            ' Uses the DataTable column caption as header where there is one.
            If t.Columns.Contains(col.DataPropertyName) Then col.HeaderText = If(t.Columns(col.DataPropertyName).Caption, col.HeaderText)
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            If col.ValueType Is GetType(Decimal) OrElse col.ValueType Is GetType(Double) Then
                col.DefaultCellStyle.Format = "N2"
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next
        ' The operations columns come straight from the query aliases, so their headers are set
        ' here by name.
        If g Is gOperaciones Then
            g.Columns("nif").HeaderText = "NIF-IVA"
            g.Columns("proveedor").HeaderText = "Proveedor"
            g.Columns("tipoOperacion").HeaderText = "Operación"
            g.Columns("iva").HeaderText = "IVA %"
            g.Columns("base").HeaderText = "Base imponible"
            g.Columns("proveedor").FillWeight = 260
        Else
            ' Only base and rate stay editable, highlighted in yellow; the quota is always
            ' recomputed.
            g.Columns("cBase").Visible = False
            g.Columns("regimen").ReadOnly = True
            g.Columns("casillas").ReadOnly = True
            g.Columns("cuota").ReadOnly = True
            g.Columns("base").DefaultCellStyle.BackColor = Drawing.Color.LightYellow
            g.Columns("tipo").DefaultCellStyle.BackColor = Drawing.Color.LightYellow
        End If
    End Sub

#End Region

#Region "Presentación"

    ' Valor de una casilla en la liquidación: una base, un tipo (suyo + 1) o una cuota (suya + 2).
    Private Function valorCasilla(ByVal c As String) As Decimal
        ' Box 26 matches row "25" at +1 and returns its rate; the eight rows cover boxes 01 to 21
        ' and 25 to 27.
        For Each fila As DataRow In tbLiquidacion.Rows
            Dim base As String = fila("cBase").ToString
            If base = c Then
                Return CDec(fila("base"))
            ElseIf Siguiente(base, 1) = c Then
                Return CDec(fila("tipo"))
            ElseIf Siguiente(base, 2) = c Then
                Return CDec(fila("cuota"))
            End If
        Next
        ' Boxes 22 to 24 come from the totals, so the 01..27 loops store a value for every box.
        If c = "22" Then Return TotalDevengado()
        If c = "23" Then Return udDeducir.Value
        If c = "24" Then Return TotalDevengado() - udDeducir.Value
        Return 0
    End Function

    Private Function iban() As String
        Try
            ' Default bank account of the active company, from the common database; no account or
            ' any error gives an empty string.
            Dim tb = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & IDEMPRESAACTIVA & " AND pordefecto=True", bdComunServer)
            If tb.Rows.Count > 0 Then Return tb.Rows(0)("cuentabanco").ToString
        Catch ex As Exception
        End Try
        Return ""
    End Function

    Private Sub guardar()
        gLiquidacion.EndEdit()
        ' Recomputed first so the stored quotas match any edited bases and rates.
        recalcularCuotas()
        Dim sql As New Text.StringBuilder
        sql.Append("ejercicio=" & udEjercicio.Value.ToString & ", periodo='" & Periodo & "', situacion=" & (cbSituacion.SelectedIndex + 1).ToString & ", hechoImponible=1")
        For Each c In {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27"}
            sql.Append(", casilla" & c & "=" & GrillaTabla.SqlValor(valorCasilla(c)))
        Next
        sql.Append(", iban=" & GrillaTabla.SqlValor(iban()))
        ' Upsert keyed by year and quarter: inserts when none exists, otherwise updates the first
        ' id returned.
        Dim tb = consultar("SELECT id FROM modelo309 WHERE ejercicio=" & udEjercicio.Value.ToString & " AND periodo='" & Periodo & "'", bdEmpresaServer)
        If tb.Rows.Count = 0 Then
            execSql("INSERT INTO modelo309 SET " & sql.ToString, bdEmpresaServer)
        Else
            execSql("UPDATE modelo309 SET " & sql.ToString & " WHERE id=" & tb.Rows(0)("id").ToString, bdEmpresaServer)
        End If
        MsgBox("Modelo 309 de " & Periodo & " " & udEjercicio.Value.ToString & " guardado.", MsgBoxStyle.Information, "Modelo 309")
    End Sub

    ' Texto con las casillas a rellenar en la sede electrónica.
    Private Function resumenTexto() As String
        Dim t As New Text.StringBuilder
        t.AppendLine("MODELO 309 · " & NombreEmpresa(DatosEmpresa()) & " · NIF " & RWEMPRESA("cif").ToString)
        t.AppendLine("Ejercicio " & udEjercicio.Value.ToString & " · Periodo " & Periodo & " · Situación tributaria: " & cbSituacion.Text & " · Hecho imponible: 1 - Adquisición intracomunitaria de bienes")
        t.AppendLine()
        For Each fila As DataRow In tbLiquidacion.Rows
            ' Rows with a zero base are left out of the summary.
            If CDec(fila("base")) <> 0 Then
                ' Fixed-width padding keeps the columns lined up when pasted into a plain text
                ' editor.
                t.AppendLine(String.Format("{0,-26} {1,-16} Base {2,12:N2}   Tipo {3,6:N2} %   Cuota {4,12:N2}", fila("regimen"), fila("casillas"), CDec(fila("base")), CDec(fila("tipo")), CDec(fila("cuota"))))
            End If
        Next
        t.AppendLine()
        t.AppendLine("[22] Total cuota devengada: " & TotalDevengado().ToString("N2"))
        t.AppendLine("[23] A deducir: " & udDeducir.Value.ToString("N2"))
        t.AppendLine("[24] Resultado a ingresar: " & (TotalDevengado() - udDeducir.Value).ToString("N2"))
        Dim cuenta = iban()
        If cuenta <> "" Then t.AppendLine("IBAN de domiciliación/cargo: " & cuenta)
        Return t.ToString
    End Function

    Private Sub presentar()
        ' With no quota there is nothing to file, so nothing is saved or opened.
        If TotalDevengado() = 0 Then
            MsgBox("No hay cuota que declarar en este periodo.", MsgBoxStyle.Information, "Modelo 309")
            Return
        End If
        ' Saves before copying so the stored return matches what is being filed.
        guardarSilencioso()
        Try
            ' A clipboard failure is ignored; the message and the browser still follow.
            My.Computer.Clipboard.SetText(resumenTexto())
        Catch ex As Exception
        End Try
        MsgBox("Se han copiado las casillas al portapapeles. Se abre la sede de la AEAT para presentar el modelo 309 con certificado; rellene las casillas con los importes copiados (puede pegarlos en el Bloc de notas para tenerlos a la vista).",
               MsgBoxStyle.Information, "Modelo 309")
        AbrirConShell("https://sede.agenciatributaria.gob.es/Sede/todas-gestiones/impuestos-tasas/iva/modelo-309-iva-declaracion-liquidacion-periodica_.html")
    End Sub

    ''' <summary>
    ''' Same upsert as guardar, but with no recalculation, no message and no IBAN column, so on
    ''' update the stored IBAN is kept; any error is ignored.
    ''' </summary>
    Private Sub guardarSilencioso()
        Try
            Dim sql As New Text.StringBuilder
            sql.Append("ejercicio=" & udEjercicio.Value.ToString & ", periodo='" & Periodo & "', situacion=" & (cbSituacion.SelectedIndex + 1).ToString & ", hechoImponible=1")
            For Each c In {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27"}
                sql.Append(", casilla" & c & "=" & GrillaTabla.SqlValor(valorCasilla(c)))
            Next
            Dim tb = consultar("SELECT id FROM modelo309 WHERE ejercicio=" & udEjercicio.Value.ToString & " AND periodo='" & Periodo & "'", bdEmpresaServer)
            If tb.Rows.Count = 0 Then
                execSql("INSERT INTO modelo309 SET " & sql.ToString, bdEmpresaServer)
            Else
                execSql("UPDATE modelo309 SET " & sql.ToString & " WHERE id=" & tb.Rows(0)("id").ToString, bdEmpresaServer)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub borradorPdf()
        Dim ruta = PedirRuta(RWEMPRESA("cif").ToString & "_" & udEjercicio.Value.ToString & "_" & Periodo & "_309.pdf")
        ' Nothing is returned when the user cancels the path prompt.
        If ruta Is Nothing Then Return
        Try
            Dim tabla As New DataTable
            tabla.Columns.Add("Concepto").Caption = "Concepto"
            tabla.Columns.Add("Casillas").Caption = "Casillas"
            tabla.Columns.Add("Base", GetType(Decimal)).Caption = "Base imponible"
            tabla.Columns.Add("Tipo", GetType(Decimal)).Caption = "Tipo %"
            tabla.Columns.Add("Cuota", GetType(Decimal)).Caption = "Cuota"
            For Each fila As DataRow In tbLiquidacion.Rows
                If CDec(fila("base")) <> 0 Then tabla.Rows.Add(fila("regimen"), fila("casillas"), fila("base"), fila("tipo"), fila("cuota"))
            Next
            tabla.Rows.Add("TOTAL CUOTA DEVENGADA", "[22]", DBNull.Value, DBNull.Value, TotalDevengado())
            ' Shown as a negative quota so the column reads as a subtraction down to box 24.
            If udDeducir.Value <> 0 Then tabla.Rows.Add("A deducir (complementaria)", "[23]", DBNull.Value, DBNull.Value, -udDeducir.Value)
            tabla.Rows.Add("TOTAL RESULTADO A INGRESAR", "[24]", DBNull.Value, DBNull.Value, TotalDevengado() - udDeducir.Value)
            ResumenCotizacionPdf(ruta, "Modelo 309 · " & NombreEmpresa(DatosEmpresa()) & " (" & RWEMPRESA("cif").ToString & ") · " & Periodo & " " & udEjercicio.Value.ToString & " · " & cbSituacion.Text, tabla)
            AbrirPdf(ruta)
        Catch ex As Exception
            MsgBox("No se ha podido generar el PDF: " & ex.Message, MsgBoxStyle.Exclamation, "Modelo 309")
        End Try
    End Sub

    Private Sub consultarAeat()
        ' Opens the tax agency's query of filed returns for the selected year, using the company
        ' NIF with spaces trimmed.
        AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/SCEJ-MANT/CONSUL/index.zul?MODELO=309&EJERCICIO=" & udEjercicio.Value.ToString & "&NIFOBLIGADO=" & RWEMPRESA("cif").ToString.Trim)
    End Sub

#End Region

End Class
