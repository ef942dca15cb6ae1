' Lists one fiscal year's capital-income settlements in a grid and edits the selected or new one
' in a side panel, with a second tab for payees. Selecting a row fills the panel through
' mostrarSeleccionada. Choosing a payee, key or nature cascades defaults for nature, percentage,
' accounts and concept. Typing the gross amount or the percentage recomputes withholding and net
' through CalculoLiquidacion.DesdeIntegro. The shared flag cargando silences these cascades while
' code fills controls, so each fill sets it, clears it, then calls recalcular and avisos itself;
' saving, deleting and regenerating call the Rcm routines and then reload the list, reselecting
' the affected row.
Imports ElreLix.CapitalMobiliario

Public Class frmRendimientosCapital

    ''' <summary>Ejercicio mostrado en la lista y al dar de alta.</summary>
    Friend Ejercicio As Integer = Date.Today.Year
    ''' <summary>Liquidación que seleccionar al cargar. 0 para ninguna.</summary>
    Friend IdInicial As Integer = 0
    ''' <summary>Actividad que preseleccionar al dar de alta. 0 para no tocar el desplegable.</summary>
    Friend IdActividadInicial As Integer = 0

    ''' <summary>
    ''' Fixed Spanish culture for every amount shown and for the first parse attempt, so amounts
    ''' display as "1.234,56" whatever the machine's regional settings.
    ''' </summary>
    Private ReadOnly es As Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo("es-ES")

    ''' <summary>
    ''' Zero means the panel holds a settlement not yet saved; it is sent as Id on save, and
    ''' eliminar does nothing while it is zero.
    ''' </summary>
    Private idActual As Integer = 0
    ''' <summary>
    ''' Date the loaded settlement had before editing, Nothing for a new one; guardar uses it to
    ''' also warn about the quarter the payment is moved out of.
    ''' </summary>
    Private fechaOriginal As Date? = Nothing
    ''' <summary>
    ''' True while code itself fills controls; the grid selection handler, recalcular, avisos,
    ''' cambioClave and cambioNaturaleza return at once while it is set, so loaded values are not
    ''' overwritten by defaults.
    ''' </summary>
    Private cargando As Boolean = False
    ''' <summary>Vista en memoria de la lista, base para totales y recontabilización.</summary>
    Private tbLiquidaciones As DataTable

    Public Sub New()
        Text = "Rendimientos del capital mobiliario"
        Font = New Drawing.Font("Segoe UI", 9)
        BackColor = ColorFondo

        Dim botones As FlowLayoutPanel = barraBotones(
            nuevoBoton("Nueva", 90, Sub() nueva()),
            nuevoBoton("1. Guardar y contabilizar", 190, Sub() guardar()),
            nuevoBoton("Eliminar", 90, Sub() eliminar()),
            nuevoBoton("Calcular desde el líquido...", 190, Sub() desdeLiquido()),
            nuevoBoton("Rehacer asientos del año", 180, Sub() recontabilizar()),
            nuevoBoton("Nuevo perceptor", 140, Sub() nuevoPerceptor()))

        With rejilla
            .Dock = DockStyle.Fill
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .RowHeadersWidth = 24
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoGenerateColumns = False
            ' Each DataPropertyName must match a column of tbLiquidaciones; trimestre and asiento
            ' do not come from RcmLiquidaciones but are added and filled in cargarLista.
            columna("fecha", "Fecha", 80, "d")
            columna("trimestre", "Trim.", 45, "")
            columna("perceptor", "Perceptor", 210, "")
            columna("clave", "Clave", 45, "")
            columna("naturaleza", "Nat.", 40, "00")
            columna("importe", "Íntegro", 90, "N2")
            columna("porcentaje", "%", 50, "N2")
            columna("retencion", "Retención", 85, "N2")
            columna("liquido", "Líquido", 90, "N2")
            columna("asiento", "Asiento", 60, "")
        End With
        ' Binding and ClearSelection in cargarLista raise this event too, which is why it is
        ' ignored while cargando is set.
        AddHandler rejilla.SelectionChanged, Sub()
                                                 If Not cargando Then mostrarSeleccionada()
                                             End Sub

        Dim formulario As New TableLayoutPanel With {.Dock = DockStyle.Fill,
            .ColumnCount = 2, .AutoScroll = True, .Padding = New Padding(10), .BackColor = Drawing.Color.White}
        formulario.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 130))
        formulario.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))

        ' The table has two columns, so each call adds a label then its control and the pair fills
        ' one row.
        Dim añadirControl As Action(Of String, Control) = Sub(etiqueta, c)
            formulario.Controls.Add(New Label With {.Text = etiqueta, .AutoSize = True,
                .Margin = New Padding(3, 8, 3, 3)})
            c.Margin = New Padding(3, 4, 3, 3)
            formulario.Controls.Add(c)
        End Sub
        Dim cabecera As New Label With {.Text = "Liquidación", .AutoSize = True,
            .Font = New Drawing.Font("Segoe UI Semibold", 11), .ForeColor = ColorCabecera,
            .Margin = New Padding(3, 3, 3, 8)}
        formulario.Controls.Add(cabecera)
        formulario.SetColumnSpan(cabecera, 2)
        añadirControl("Perceptor", cbPerceptor)
        añadirControl("Fecha de pago", dtFecha)
        añadirControl("Clave (193)", cbClave)
        añadirControl("Naturaleza", cbNaturaleza)
        añadirControl("Concepto", txtConcepto)
        añadirControl("Importe íntegro", txtIntegro)
        añadirControl("% retención", txtPorcentaje)
        añadirControl("Retención", txtRetencion)
        añadirControl("Líquido", txtLiquido)
        añadirControl("Cuenta de cargo", txtCuentaCargo)
        añadirControl("Cuenta del líquido", txtCuentaLiquido)
        añadirControl("Actividad", cbActividad)
        formulario.Controls.Add(lbAviso)
        formulario.SetColumnSpan(lbAviso, 2)

        Dim ayuda As New ToolTip
        ayuda.SetToolTip(txtCuentaCargo, "Debe. 662 intereses de deudas (6623 vinculadas, 6624 otras), 526 dividendo activo a pagar..." & vbNewLine &
            "Se puede escribir una subcuenta completa.")
        ayuda.SetToolTip(txtCuentaLiquido, "Haber. 528 intereses pendientes de pago (una subcuenta por perceptor), 551 cuenta con socios, 572 banco..." & vbNewLine &
            "Se puede escribir una subcuenta completa.")

        division.Panel1.Controls.Add(rejilla)
        division.Panel1.Controls.Add(lbTotales)
        division.Panel2.Controls.Add(formulario)
        tpLiquidaciones.Controls.Add(division)
        tpLiquidaciones.Controls.Add(botones)
        tpPerceptores.BackColor = Drawing.Color.White
        tpPerceptores.Controls.Add(listadoPerceptores)
        ' When payees change in the other tab the combo here is reloaded, keeping its selection if
        ' still present.
        AddHandler listadoPerceptores.Cambiado, Sub() cargarPerceptores()
        pestañas.TabPages.Add(tpLiquidaciones)
        pestañas.TabPages.Add(tpPerceptores)
        Controls.Add(pestañas)

        cbClave.DisplayMember = "Value"
        cbClave.ValueMember = "Key"
        ' The key, nature and amount handlers are attached only after this binding, so the initial
        ' binding does not run cambioClave.
        cbClave.DataSource = ClavesCapitalMobiliario.Claves.ToList()
        cbNaturaleza.DisplayMember = "Value"
        cbNaturaleza.ValueMember = "Key"
        ' SelectionChangeCommitted fires only on user choice, so code that sets the payee or
        ' nature does not trigger the cascade; the key combo uses SelectedIndexChanged, which also
        ' fires on code changes, hence the cargando check in cambioClave.
        AddHandler cbPerceptor.SelectionChangeCommitted, Sub() aplicarPerceptor()
        AddHandler cbClave.SelectedIndexChanged, Sub() cambioClave()
        AddHandler cbNaturaleza.SelectionChangeCommitted, Sub() cambioNaturaleza()
        AddHandler txtIntegro.TextChanged, Sub() recalcular()
        AddHandler txtPorcentaje.TextChanged, Sub() recalcular()
        AddHandler dtFecha.ValueChanged, Sub() avisos()
    End Sub

    ''' <summary>
    ''' Adds one bound text column; N2 columns are also right aligned, and an empty format keeps the
    ''' grid default.
    ''' </summary>
    Private Sub columna(campo As String, titulo As String, ancho As Integer, formato As String)
        Dim c As New DataGridViewTextBoxColumn With {.DataPropertyName = campo, .Name = campo,
            .HeaderText = titulo, .Width = ancho}
        If formato <> "" Then c.DefaultCellStyle.Format = formato
        If formato = "N2" Then c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        rejilla.Columns.Add(c)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        aplicarEstilo(Me)
        Try
            ' Gives the edit panel about 500 px when the window is wide enough; an out-of-range
            ' splitter distance is swallowed.
            If division.Width > 820 Then division.SplitterDistance = division.Width - 500
        Catch ex As Exception
        End Try
        Try
            ' If activities cannot be loaded the combo stays empty and guardar sends IdActividad
            ' 0.
            Dim actividades As DataTable = cargarActividades(False)
            cbActividad.DataSource = actividades
            cbActividad.ValueMember = "id"
            cbActividad.DisplayMember = "actividad"
        Catch ex As Exception
        End Try
        listadoPerceptores.Show()
        ' Payees load before the list, because mostrarSeleccionada picks the payee by value from
        ' this combo.
        cargarPerceptores()
        cargarLista(IdInicial)
        If IdInicial = 0 Then
            nueva()
            If IdActividadInicial <> 0 Then cbActividad.SelectedValue = IdActividadInicial
        End If
        If cbPerceptor.Items.Count = 0 Then
            MsgBox("Dé de alta primero a la persona que cobra los intereses o dividendos.",
                vbInformation, "Rendimientos del capital mobiliario")
            ' BeginInvoke defers the payee dialog until OnLoad returns, so the form appears before
            ' the dialog.
            BeginInvoke(New Action(AddressOf nuevoPerceptor))
        End If
    End Sub

    ''' <summary>Recarga el desplegable de perceptores.</summary>
    Private Sub cargarPerceptores()
        ' Keeps the previously chosen payee across the reload, when there was one.
        Dim anterior As Object = cbPerceptor.SelectedValue
        cbPerceptor.DataSource = RcmPerceptores()
        cbPerceptor.DisplayMember = "texto"
        cbPerceptor.ValueMember = "id"
        If anterior IsNot Nothing Then cbPerceptor.SelectedValue = anterior
    End Sub

#Region "Lista"

    ''' <summary>Carga las liquidaciones del ejercicio y selecciona la indicada.</summary>
    Private Sub cargarLista(seleccionar As Integer)
        cargando = True
        Try
            ' The table is replaced on every load, and the two display columns are added as
            ' strings before filling them row by row.
            tbLiquidaciones = RcmLiquidaciones(Ejercicio)
            tbLiquidaciones.Columns.Add("trimestre", GetType(String))
            tbLiquidaciones.Columns.Add("asiento", GetType(String))
            Dim integro As Decimal = 0, retencion As Decimal = 0, liquido As Decimal = 0
            For Each fila As DataRow In tbLiquidaciones.Rows
                fila("trimestre") = RcmTrimestre(CDate(fila("fecha")))
                ' Any nonzero tieneAsiento shows as "Sí", zero as "No".
                fila("asiento") = If(RcmNumero(fila, "tieneAsiento") <> 0, "Sí", "No")
                integro += RcmNumero(fila, "importe")
                retencion += RcmNumero(fila, "retencion")
                liquido += RcmNumero(fila, "liquido")
            Next

            rejilla.DataSource = tbLiquidaciones
            lbTotales.Text = $"Ejercicio {Ejercicio}:  {tbLiquidaciones.Rows.Count} liquidaciones" &
                $"   ·   íntegro {integro.ToString("N2", es)} €   ·   retenciones {retencion.ToString("N2", es)} €" &
                $"   ·   líquido {liquido.ToString("N2", es)} €"

            ' Binding selects the first row, so the selection is cleared and only the requested id
            ' is reselected; an id not in this year leaves nothing selected.
            rejilla.ClearSelection()
            If seleccionar <> 0 Then
                For Each row As DataGridViewRow In rejilla.Rows
                    If CInt(CType(row.DataBoundItem, DataRowView)("id")) = seleccionar Then
                        row.Selected = True
                        ' Setting CurrentCell makes the row current and scrolls it into view, not
                        ' just highlighted.
                        rejilla.CurrentCell = row.Cells("perceptor")
                        Exit For
                    End If
                Next
            End If
        Finally
            cargando = False
        End Try
        ' Runs after cargando is cleared, since mostrarSeleccionada sets the flag itself and ends
        ' with recalcular and avisos, which would return early under it.
        If seleccionar <> 0 Then mostrarSeleccionada()
    End Sub

    Private Function filaSeleccionada() As DataRow
        If rejilla.SelectedRows.Count = 0 Then Return Nothing
        ' A row not bound to a DataRowView yields Nothing, as with no selection.
        Dim vista As DataRowView = TryCast(rejilla.SelectedRows(0).DataBoundItem, DataRowView)
        Return If(vista Is Nothing, Nothing, vista.Row)
    End Function

    Private Sub mostrarSeleccionada()
        Dim fila As DataRow = filaSeleccionada()
        If fila Is Nothing Then Exit Sub
        cargando = True
        Try
            idActual = CInt(fila("id"))
            fechaOriginal = CDate(fila("fecha"))
            cbPerceptor.SelectedValue = CInt(fila("idperceptor"))
            ' A payee id missing from the combo leaves its old selection, so it is cleared
            ' instead; guardar then refuses until a payee is chosen.
            If cbPerceptor.SelectedValue Is Nothing OrElse CInt(cbPerceptor.SelectedValue) <> CInt(fila("idperceptor")) Then
                cbPerceptor.SelectedIndex = -1
            End If
            dtFecha.Value = CDate(fila("fecha"))
            cbClave.SelectedValue = RcmTexto(fila, "clave")
            ' Natures depend on the key, so the list is rebuilt before the stored nature is
            ' selected.
            llenarNaturalezas()
            cbNaturaleza.SelectedValue = CInt(RcmNumero(fila, "naturaleza"))
            txtConcepto.Text = RcmTexto(fila, "concepto")
            ' N2 output contains a comma, so leerImporte reads it back in Spanish format:
            ' "1.234,56" returns 1234.56.
            txtIntegro.Text = RcmNumero(fila, "importe").ToString("N2", es)
            ' "0.##" drops trailing zeros: 19 shows as "19" and 19.5 as "19,5".
            txtPorcentaje.Text = RcmNumero(fila, "porcentaje").ToString("0.##", es)
            txtCuentaCargo.Text = RcmTexto(fila, "cuentaCargo")
            txtCuentaLiquido.Text = RcmTexto(fila, "cuentaLiquido")
            ' A stored activity of 0 leaves the combo on whatever it held before.
            If RcmNumero(fila, "idactividad") <> 0 Then cbActividad.SelectedValue = CInt(RcmNumero(fila, "idactividad"))
        Finally
            cargando = False
        End Try
        ' Withholding and net are recomputed from the shown gross and percentage, not copied from
        ' the stored row.
        recalcular()
        avisos()
    End Sub

    ''' <summary>Deja la pantalla preparada para dar de alta una liquidación nueva.</summary>
    Private Sub nueva()
        cargando = True
        Try
            idActual = 0
            fechaOriginal = Nothing
            rejilla.ClearSelection()
            ' Today's date when the shown year is the current one, otherwise the last day of the
            ' shown year.
            dtFecha.Value = If(Date.Today.Year = Ejercicio, Date.Today, New Date(Ejercicio, 12, 31))
            ' The concept is emptied so aplicarPerceptor fills in the default concept for the
            ' payee's key.
            txtConcepto.Text = ""
            txtIntegro.Text = ""
            If cbPerceptor.Items.Count > 0 Then cbPerceptor.SelectedIndex = 0
        Finally
            cargando = False
        End Try
        ' Called after the flag is cleared, since it sets cargando itself; it fills key, nature,
        ' percentage and accounts for the first payee.
        aplicarPerceptor()
        txtIntegro.Focus()
    End Sub

    ''' <summary>Rellena clave, naturaleza y cuentas por defecto con lo guardado del perceptor.</summary>
    Private Sub aplicarPerceptor()
        Dim tb As DataTable = TryCast(cbPerceptor.DataSource, DataTable)
        If tb Is Nothing OrElse cbPerceptor.SelectedValue Is Nothing Then Exit Sub
        ' Looks up the chosen payee's stored defaults by id in the combo's own table.
        Dim fila As DataRow = tb.Select("id=" & CInt(cbPerceptor.SelectedValue)).FirstOrDefault()
        If fila Is Nothing Then Exit Sub

        cargando = True
        Try
            Dim clave As String = RcmTexto(fila, "clave")
            ' A payee with no stored key is treated as key "B", the same default ClaveActual uses.
            If clave = "" Then clave = "B"
            cbClave.SelectedValue = clave
            llenarNaturalezas()
            Dim naturaleza As Integer = CInt(RcmNumero(fila, "naturaleza"))
            ' A stored nature of 0 means none, and the key's default nature is used.
            If naturaleza = 0 Then naturaleza = ClavesCapitalMobiliario.NaturalezaPorDefecto(clave)
            cbNaturaleza.SelectedValue = naturaleza
            Dim porcentaje As Decimal = RcmNumero(fila, "porcentaje")
            ' Only a null percentage falls back to the default; a stored 0 is kept as a valid 0 %
            ' withholding.
            If fila.IsNull("porcentaje") Then porcentaje = ClavesCapitalMobiliario.PorcentajePorDefecto(clave, naturaleza)
            txtPorcentaje.Text = porcentaje.ToString("0.##", es)
            Dim cuenta As String = RcmTexto(fila, "cuentaCargo")
            Dim cuentaLiquido As String = RcmTexto(fila, "cuentaLiquido")
            txtCuentaCargo.Text = If(cuenta <> "", cuenta, ClavesCapitalMobiliario.CuentaCargoPorDefecto(clave))
            txtCuentaLiquido.Text = If(cuentaLiquido <> "", cuentaLiquido, ClavesCapitalMobiliario.CuentaLiquidoPorDefecto(clave))
            ' A concept already typed survives a payee change; when empty, key "A" gives
            ' "Dividendo", "C" gives nothing and any other key gives "Intereses préstamo".
            If txtConcepto.Text = "" Then
                txtConcepto.Text = If(clave = "A", "Dividendo", If(clave = "C", "", "Intereses préstamo"))
            End If
        Finally
            cargando = False
        End Try
        recalcular()
        avisos()
    End Sub

#End Region

#Region "Pantalla"

    ''' <summary>Clave elegida en el desplegable.</summary>
    Private ReadOnly Property ClaveActual As String
        Get
            ' With nothing selected it returns "B", matching aplicarPerceptor's default.
            Return If(cbClave.SelectedValue Is Nothing, "B", cbClave.SelectedValue.ToString())
        End Get
    End Property

    ''' <summary>Recarga las naturalezas que admite la clave elegida.</summary>
    Private Sub llenarNaturalezas()
        ' Rebinding replaces the selection, so every caller sets cbNaturaleza.SelectedValue right
        ' after.
        Dim lista As List(Of KeyValuePair(Of Integer, String)) = ClavesCapitalMobiliario.Naturalezas(ClaveActual)
        cbNaturaleza.DataSource = lista
        cbNaturaleza.DisplayMember = "Value"
        cbNaturaleza.ValueMember = "Key"
    End Sub

    ''' <summary>Al cambiar la clave, se cambia la naturaleza por defecto y las cuentas no tocadas.</summary>
    Private Sub cambioClave()
        If cargando Then Exit Sub
        ' Accounts are replaced only when empty or still a generic account from the lists below,
        ' so a full subaccount typed by the user is kept; "662" changes with the key, "6624001"
        ' does not.
        Dim cargoActual As String = txtCuentaCargo.Text
        llenarNaturalezas()
        cbNaturaleza.SelectedValue = ClavesCapitalMobiliario.NaturalezaPorDefecto(ClaveActual)
        ' Called directly because setting the nature from code does not raise
        ' SelectionChangeCommitted.
        cambioNaturaleza()
        Dim cuentasCargo() As String = {"526", "662", "629"}
        Dim cuentasLiquido() As String = {"572", "528", "410"}
        If cargoActual = "" OrElse cuentasCargo.Contains(cargoActual) Then
            txtCuentaCargo.Text = ClavesCapitalMobiliario.CuentaCargoPorDefecto(ClaveActual)
        End If
        If txtCuentaLiquido.Text = "" OrElse cuentasLiquido.Contains(txtCuentaLiquido.Text) Then
            txtCuentaLiquido.Text = ClavesCapitalMobiliario.CuentaLiquidoPorDefecto(ClaveActual)
        End If
        avisos()
    End Sub

    ''' <summary>Al cambiar la naturaleza, se pone su porcentaje por defecto.</summary>
    Private Sub cambioNaturaleza()
        If cargando OrElse cbNaturaleza.SelectedValue Is Nothing Then Exit Sub
        txtPorcentaje.Text =
            ClavesCapitalMobiliario.PorcentajePorDefecto(ClaveActual, CInt(cbNaturaleza.SelectedValue)).ToString("0.##", es)
    End Sub

    ''' <summary>Lee un importe escrito con puntos de miles y coma decimal.</summary>
    Private Function leerImporte(t As TextBox) As Decimal
        ' Text without a comma whose last dot is not followed by exactly three characters is read
        ' with the invariant format, so "12.5" reads as 12.5 while "1.000" stays 1000. Otherwise
        ' the Spanish format is tried first and the invariant format only if that fails.
        ' "1.234,56 €" reads as 1234.56. Empty or unreadable text gives 0, and saving rejects a
        ' gross amount of 0.
        Dim texto As String = t.Text.Replace("€", "").Trim()
        Dim v As Decimal
        If puntoDecimal(texto) AndAlso Decimal.TryParse(texto, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, v) Then Return v
        If Decimal.TryParse(texto, Globalization.NumberStyles.Number, es, v) Then Return v
        If Decimal.TryParse(texto, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, v) Then Return v
        Return 0
    End Function

    ''' <summary>Sin coma, el último punto es el decimal si no le siguen exactamente tres caracteres.</summary>
    Private Shared Function puntoDecimal(texto As String) As Boolean
        ' Worked cases: "12.5" has length 4 and last dot at 2, 4 - 2 = 2, so the dot is decimal;
        ' "1.000" gives 5 - 1 = 4, so it is a thousands separator, and so is the last dot of
        ' "1.000.000".
        Return Not texto.Contains(",") AndAlso texto.Length - texto.LastIndexOf("."c) <> 4
    End Function

    Private Function importesPantalla() As ImportesLiquidacion
        ' Gross and percentage come straight from the text boxes, so an unreadable entry counts as
        ' 0.
        Return CalculoLiquidacion.DesdeIntegro(leerImporte(txtIntegro), leerImporte(txtPorcentaje), 0)
    End Function

    Private Sub recalcular()
        If cargando Then Exit Sub
        Dim devengo As ImportesLiquidacion = importesPantalla()
        ' Both outputs are written in N2, so net = gross minus withholding as CalculoLiquidacion
        ' returns them.
        txtRetencion.Text = devengo.Retencion.ToString("N2", es)
        txtLiquido.Text = devengo.Liquido.ToString("N2", es)
    End Sub

    ''' <summary>Avisos que dependen de la fecha o de la clave elegidas.</summary>
    Private Sub avisos()
        If cargando Then Exit Sub
        Dim mensajes As New List(Of String)
        Dim fecha As Date = dtFecha.Value.Date
        If fecha.Year <> Ejercicio Then
            mensajes.Add("La fecha es de " & fecha.Year & " y se está viendo el ejercicio " & Ejercicio & ".")
        End If
        ' The warning names the quarter by RcmTrimestre and the year of the chosen date.
        If Modelo123Presentado(fecha) Then
            mensajes.Add("El modelo 123 del " & RcmTrimestre(fecha) & "/" & fecha.Year & " ya está presentado: este pago irá en una complementaria.")
        End If
        If ClaveActual = "D" Then
            mensajes.Add("Clave D: solo la parte de los intereses que corresponde al capital prestado que excede del triple de los fondos propios del socio en la sociedad.")
        End If
        ' With no messages the join is empty and the label is cleared.
        lbAviso.Text = String.Join(vbNewLine, mensajes)
    End Sub

    ''' <summary>Calcula el íntegro a partir del líquido que se quiere cobrar.</summary>
    Private Sub desdeLiquido()
        Dim texto As String = InputBox("Líquido que debe cobrar el perceptor:", "Calcular desde el líquido", txtLiquido.Text)
        If texto.Trim() = "" Then Exit Sub
        ' A decimal dot is turned into a comma so "250.5" parses in Spanish format as 250.5, while
        ' "1.000" keeps its dot as thousands.
        If puntoDecimal(texto.Trim()) Then texto = texto.Replace(".", ",")
        Dim liquido As Decimal
        ' Zero, negative or unreadable amounts are rejected with a message.
        If Not Decimal.TryParse(texto, Globalization.NumberStyles.Number, es, liquido) OrElse liquido <= 0 Then
            MsgBox("Importe no válido.", vbExclamation, "Aviso")
            Exit Sub
        End If
        Dim porcentaje As Decimal = leerImporte(txtPorcentaje)
        ' A percentage of 100 or more leaves the gross untouched without any message.
        If porcentaje >= 100 Then Exit Sub
        Dim importes As ImportesLiquidacion = CalculoLiquidacion.DesdeLiquido(liquido, porcentaje)
        ' Writing the gross raises TextChanged, so recalcular refreshes withholding and net from
        ' it.
        txtIntegro.Text = importes.Integro.ToString("N2", es)
    End Sub

#End Region

#Region "Acciones"

    Private Sub guardar()
        If cbPerceptor.SelectedValue Is Nothing Then
            MsgBox("Seleccione el perceptor (o dele de alta en la pestaña Perceptores).", vbInformation, "Aviso")
            Exit Sub
        End If
        ' The amounts saved are recomputed from gross and percentage, not read from the
        ' withholding and net boxes.
        Dim importes As ImportesLiquidacion = importesPantalla()
        If importes.Integro <= 0 Then
            MsgBox("Indique el importe íntegro.", vbInformation, "Aviso")
            txtIntegro.Focus()
            Exit Sub
        End If
        If importes.Porcentaje < 0 OrElse importes.Porcentaje >= 100 Then
            MsgBox("El porcentaje de retención no es válido.", vbInformation, "Aviso")
            Exit Sub
        End If
        If cbNaturaleza.SelectedValue Is Nothing Then
            MsgBox("Seleccione la naturaleza.", vbInformation, "Aviso")
            Exit Sub
        End If
        Dim fecha As Date = dtFecha.Value.Date

        Dim presentados As New List(Of String)
        If Modelo123Presentado(fecha) Then presentados.Add(RcmTrimestre(fecha) & "/" & fecha.Year)
        ' Quarter and year are compared as concatenated strings, so a move inside the same quarter
        ' warns once, while a move out of a filed quarter adds that quarter too.
        If fechaOriginal IsNot Nothing _
            AndAlso RcmTrimestre(fechaOriginal.Value) & fechaOriginal.Value.Year <> RcmTrimestre(fecha) & fecha.Year _
            AndAlso Modelo123Presentado(fechaOriginal.Value) Then
            presentados.Add(RcmTrimestre(fechaOriginal.Value) & "/" & fechaOriginal.Value.Year)
        End If
        If presentados.Count > 0 Then
            If MsgBox("El modelo 123 del " & String.Join(" y del ", presentados) &
                " ya está presentado. El cambio no estará en lo presentado y habrá que presentar una declaración complementaria. ¿Guardar igualmente?",
                vbYesNo Or vbQuestion, "Aviso") <> vbYes Then Exit Sub
        End If

        ' No activity selected is sent as IdActividad 0.
        Dim datos As New RcmDatosLiquidacion With {
            .Id = idActual,
            .IdPerceptor = CInt(cbPerceptor.SelectedValue),
            .Fecha = fecha,
            .Clave = ClaveActual,
            .Naturaleza = CInt(cbNaturaleza.SelectedValue),
            .Concepto = txtConcepto.Text.Trim(),
            .Importes = importes,
            .CuentaCargo = txtCuentaCargo.Text.Trim(),
            .CuentaLiquido = txtCuentaLiquido.Text.Trim(),
            .IdActividad = If(cbActividad.SelectedValue Is Nothing, 0, CInt(cbActividad.SelectedValue))}
        Try
            Dim idGuardada As Integer = RcmGuardarLiquidacion(datos)
            ' A settlement saved into another year is not in this list, so the list reloads with
            ' nothing selected and the panel is reset.
            If fecha.Year <> Ejercicio Then
                MsgBox("Guardada en el ejercicio " & fecha.Year & ".", vbInformation, "Rendimientos del capital mobiliario")
                cargarLista(0)
                nueva()
            Else
                cargarLista(idGuardada)
            End If
        Catch ex As Exception
            ' After a failure the list reloads without selection, but the panel keeps what was
            ' typed and idActual is unchanged, so saving can be retried.
            MsgBox("No se ha podido guardar o contabilizar: " & ex.Message, vbExclamation, "Aviso")
            cargarLista(0)
        End Try
    End Sub

    Private Sub eliminar()
        Dim fila As DataRow = filaSeleccionada()
        ' Needs both a highlighted row and a loaded id, which mostrarSeleccionada sets together.
        If fila Is Nothing OrElse idActual = 0 Then Exit Sub
        Dim fecha As Date = CDate(fila("fecha"))
        Dim mensaje As String = "¿Eliminar la liquidación de " & RcmTexto(fila, "perceptor") &
            " del " & fecha.ToString("d", es) & " y su asiento?"
        If Modelo123Presentado(fecha) Then
            mensaje &= vbNewLine & vbNewLine & "El modelo 123 de ese trimestre ya está presentado."
        End If
        If MsgBox(mensaje, vbYesNo Or vbQuestion, "Aviso") <> vbYes Then Exit Sub
        Try
            RcmEliminarLiquidacion(idActual)
        Catch ex As Exception
            MsgBox("No se ha podido eliminar: " & ex.Message, vbExclamation, "Aviso")
        End Try
        ' The list reloads and the panel resets even when deletion failed.
        cargarLista(0)
        nueva()
    End Sub

    ''' <summary>Vuelve a generar los asientos de todas las liquidaciones del ejercicio.</summary>
    Private Sub recontabilizar()
        ' Works on the rows loaded in memory by the last cargarLista, not on a fresh query.
        If tbLiquidaciones Is Nothing OrElse tbLiquidaciones.Rows.Count = 0 Then Exit Sub
        If MsgBox("Se volverán a generar los asientos de las " & tbLiquidaciones.Rows.Count &
            " liquidaciones de " & Ejercicio & " con sus cuentas actuales. ¿Continuar?",
            vbYesNo Or vbQuestion, "Aviso") <> vbYes Then Exit Sub
        Dim errores As New List(Of String)
        For Each fila As DataRow In tbLiquidaciones.Rows
            Try
                ' A failing settlement is recorded and the loop goes on, so one error does not
                ' stop the rest.
                rendimientoCapitalMobiliario(CInt(fila("id")))
            Catch ex As Exception
                errores.Add(CDate(fila("fecha")).ToString("d", es) & " " & RcmTexto(fila, "perceptor") & ": " & ex.Message)
            End Try
        Next
        ' Reloads to refresh the asiento column, keeping the current settlement selected.
        cargarLista(idActual)
        If errores.Count > 0 Then
            MsgBox("No se han podido contabilizar:" & vbNewLine & String.Join(vbNewLine, errores),
                vbExclamation, "Aviso")
        Else
            MsgBox("Asientos regenerados.", vbInformation, "Rendimientos del capital mobiliario")
        End If
    End Sub

    Private Sub nuevoPerceptor()
        Using ep As New frmEditarPerceptor
            ' Cancelling the dialog changes nothing.
            If ep.ShowDialog() <> DialogResult.OK Then Exit Sub
            cargarPerceptores()
            ' The payee tab is refreshed and positioned on the new payee.
            listadoPerceptores.cargarListado(ep.IdPerceptor)
            ' Only on the settlements tab is the new payee selected and its defaults applied to
            ' the panel.
            If pestañas.SelectedTab Is tpLiquidaciones Then
                cbPerceptor.SelectedValue = ep.IdPerceptor
                aplicarPerceptor()
            End If
        End Using
    End Sub

#End Region

End Class
