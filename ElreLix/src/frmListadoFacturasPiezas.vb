''' <summary>
''' Lists the non-deleted part invoices for a year, a date range and optionally one activity, and
''' shows per-row amounts and running totals for base, VAT and total. cargarListado fills the shared
''' filtrado table, which the editor, the printed listing and the PDF export then reuse, so those
''' actions always work on the last loaded query. The selected invoice id travels through lbId,
''' which a list click sets and which the edit and delete actions read. Date boxes, the month
''' picker, the year control and the activity combo all end by calling cargarListado.
''' </summary>
Public Class frmListadoFacturasPiezas
    ''' <summary>
    ''' Result of the last listing query; it is handed to the invoice editor, the printed listing
    ''' and the PDF listing, so it must be reloaded before they run.
    ''' </summary>
    Dim filtrado As DataTable
    ''' <summary>
    ''' Activities bound to txtActividad; its rows carry the id, activity and principal columns used
    ''' when filling the combo.
    ''' </summary>
    Dim tbActividades As DataTable
    ''' <summary>
    ''' A SelectedValue of 0 is refused here, so a new invoice always starts with a concrete
    ''' activity that the editor can preselect.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        'Nueva factura
        If txtActividad.SelectedValue = 0 Then
            MsgBox("Situese en una actividad", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        Dim serieIzquierda As Boolean = serieIquierda(txtActividad.SelectedValue, "seriefactura")
        Dim tbactividad As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer)
        Dim serieDefecto As String = ""
        If tbactividad.Rows.Count > 0 Then
            If IsDBNull(tbactividad.Rows(0)("seriefactura")) = False Then serieDefecto = tbactividad.Rows(0)("seriefactura")
        End If

        With frmEditarFacturaPiezas
            .Text = "Nueva factura"
            .lbejercicio.Text = "/" & udEjercicio.Value
            ' The comparisons coerce the formatted current year to a number, giving a default
            ' date: with exercise 2022 in 2024 it is 31/12, in the current year it is today, and
            ' for a later year it is 01/01.
            If udEjercicio.Value < Format(Date.Now, "yyyy") Then .txtFecha.Text = "31/12"
            If udEjercicio.Value = Format(Date.Now, "yyyy") Then .txtFecha.Text = Format(Date.Now, "dd/MM")
            If udEjercicio.Value > Format(Date.Now, "yyyy") Then .txtFecha.Text = "01/01"
            .cargarActividades(txtActividad.SelectedValue)
            .cargarSeries()
            ' When the activity puts the series on the left, the Left positions of the number and
            ' series boxes are swapped so the series appears first.
            If serieIzquierda = True Then
                Dim izq As Integer = .txtNumero.Left
                Dim drch As Integer = .txtSerie.Left
                .txtNumero.Left = drch
                .txtSerie.Left = izq
            End If
            ' Series and activity must already be loaded before numeroFactura runs, since the
            ' number is computed for them.
            .numeroFactura()
            .ShowDialog()
        End With
        ' The dialog is modal, so the list is reloaded only after the editor closes.
        cargarListado()
    End Sub
    ''' <summary>
    ''' Resets totals, then queries invoices with fecha between the two dates built from the dd/MM
    ''' boxes plus the year labels, joined to clients and to the activity table of the common
    ''' database, excluding rows with papelera set and ordered by fecha then numero.
    ''' </summary>
    Public Sub cargarListado()
        txtTotalBases.Text = "0,00"
        txtTotalIvas.Text = "0,00"
        txtTotalTotales.Text = "0,00"
        Dim orderFecha As String
        Dim filtroActividad As String = ""

        Dim desde As String = formatoFechaDb(txtDesdeFecha.Text & lbDesdeEjercicio.Text)
        Dim hasta As String = formatoFechaDb(txtHastaFecha.Text & lbHastaEjercicio.Text)

        'Filtro por Actividad
        If txtActividad.SelectedValue <> 0 Then filtroActividad = "AND ing_facturasPiezas.idactividad='" & txtActividad.SelectedValue & "'"

        'ordenar por fecha ascendente
        orderFecha = " ORDER BY ing_facturasPiezas.fecha, ing_facturasPiezas.numero"

        'Compone la consulta
        filtrado = consultar("SELECT ing_facturasPiezas.*, drarinor_god_comun.empresa_actividades.digitosNumFactura, drarinor_god_comun.empresa_actividades.seriefactura, ing_clientes.cif, CONCAT(ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) cliente FROM ing_facturasPiezas JOIN ing_clientes ON ing_facturasPiezas.idcliente=ing_clientes.id JOIN drarinor_god_comun.empresa_actividades ON ing_facturasPiezas.idactividad= drarinor_god_comun.empresa_actividades.id " & _
                        "WHERE ing_facturasPiezas.fecha Between '" & desde & "' And '" & hasta & "' " & _
                        "AND CONCAT(ing_clientes.cif, ' ', ing_clientes.nombre,' ', ing_clientes.apellido1,' ', ing_clientes.apellido2) Like '%%' " & filtroActividad & " " & _
                        "AND ing_facturasPiezas.papelera=0" & orderFecha, bdEmpresaServer)
        ' Rows are added in query order, so item index i always matches filtrado row i, which the
        ' loop relies on when writing subitems.
        lvListado.Items.Clear()
        If filtrado.Rows.Count > 0 Then
            For i As Integer = 0 To filtrado.Rows.Count - 1
                lvListado.Items.Add(filtrado.Rows(i)("id"))
                ' New rows inherit the state of the select-all checkbox.
                lvListado.Items(i).Checked = chTodos.Checked
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("fecha"))
                Dim num As String = filtrado.Rows(i)("numero")
                Dim serie As String = ""
                If IsDBNull(filtrado.Rows(i)("serie")) = False Then serie = filtrado.Rows(i)("serie")
                ' The number is passed to formatoNumeroDigitos only when the activity's digit
                ' count exceeds its length, e.g. numero 7 with digitosNumFactura 4 (1 < 4).
                If filtrado.Rows(i)("digitosNumFactura") > num.Length Then
                    num = formatoNumeroDigitos(num, filtrado.Rows(i)("digitosNumFactura"))
                End If
                ' The activity's seriefactura setting decides how ordenNumeroSerie combines number
                ' and series in this column.
                lvListado.Items(i).SubItems.Add(ordenNumeroSerie(filtrado.Rows(i)("seriefactura"), num, serie))
                lvListado.Items(i).SubItems.Add(filtrado.Rows(i)("cif") & "  " & filtrado.Rows(i)("cliente"))
                ' Zero amounts show a blank cell and are not added; non-zero ones are added to the
                ' total by parsing the formatted total text back with CDbl, so the running sum is
                ' carried in display format.
                If filtrado.Rows(i)("base") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i)("base")))
                    txtTotalBases.Text = FormatNumber(CDbl(txtTotalBases.Text) + CDbl(filtrado.Rows(i)("base")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If filtrado.Rows(i)("iva") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i)("iva")))
                    txtTotalIvas.Text = FormatNumber(CDbl(txtTotalIvas.Text) + CDbl(filtrado.Rows(i)("iva")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
                If filtrado.Rows(i)("total") <> 0 Then
                    lvListado.Items(i).SubItems.Add(FormatNumber(filtrado.Rows(i)("total")))
                    txtTotalTotales.Text = FormatNumber(CDbl(txtTotalTotales.Text) + CDbl(filtrado.Rows(i)("total")))
                Else
                    lvListado.Items(i).SubItems.Add("")
                End If
            Next
            ' Scrolls to the last row, which by the ordering is the latest invoice.
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        End If
    End Sub
    ''' <summary>
    ''' Binds the activities and selects the first row flagged principal; if none is flagged, the
    ''' combo keeps whatever selection binding gave it.
    ''' </summary>
    Friend Sub cargarActividades()
        tbActividades = modFunciones_comunes.cargarActividades(True)
        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For i As Integer = 0 To tbActividades.Rows.Count - 1
            If tbActividades.Rows(i)("principal") Then
                txtActividad.SelectedValue = tbActividades.Rows(i)("id")
                Exit For
            End If
        Next
    End Sub
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        Try
            ' With no selected item the index throws and the handler leaves lbId unchanged.
            lbId.Text = lvListado.SelectedItems(0).Text
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificarFactura()
    End Sub
    ''' <summary>
    ''' Opens the editor for the id in lbId, then reloads and reselects the same list position if it
    ''' still exists after the reload.
    ''' </summary>
    Sub modificarFactura()
        If lvListado.SelectedItems.Count = 0 Then Exit Sub
        ' The position is saved before the dialog because cargarListado rebuilds every item.
        Dim orden As Integer = lvListado.SelectedIndices(0)
        If lbId.Text <> "" Then
            Dim serieIzquierda As Boolean = serieIquierda(txtActividad.SelectedValue, "seriefactura")
            Dim tbactividad As DataTable = consultar("SELECT * FROM empresa_actividades WHERE id=" & txtActividad.SelectedValue & "", bdComunServer)
            Dim serieDefecto As String = ""
            If tbactividad.Rows.Count > 0 Then
                If IsDBNull(tbactividad.Rows(0)("seriefactura")) = False Then serieDefecto = tbactividad.Rows(0)("seriefactura")
            End If
            With frmEditarFacturaPiezas
                .Text = "Modificar factura"
                .lbidfactura.Text = lbId.Text
                .cargarActividades(txtActividad.SelectedValue)
                .cargarSeries()
                If serieIzquierda = True Then
                    Dim izq As Integer = .txtNumero.Left
                    Dim drch As Integer = .txtSerie.Left
                    .txtNumero.Left = drch
                    .txtSerie.Left = izq
                End If
                ' The lock box is checked before cargarfactura loads the invoice data into the
                ' editor.
                .chBloqueo.Checked = True
                .cargarfactura()
                ' The editor receives the current listing table, the same rows the user is looking
                ' at.
                .tbFacturas = filtrado
                .ShowDialog()
            End With
            cargarListado()
            ' The bound check covers a list that got shorter, for example after the invoice left
            ' the date range.
            If orden < lvListado.Items.Count Then
                lvListado.EnsureVisible(orden)
                lvListado.Items(orden).Selected = True
            End If
        Else
            MsgBox("Seleccione la factura que quiere modificar", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminarFactura()
    End Sub
    ''' <summary>
    ''' Deletion is logical: the row gets papelera set, which the listing query filters out, and
    ''' sincronizado is stamped with the current date and time.
    ''' </summary>
    Sub eliminarFactura()
        If lbId.Text = "" Then
            MsgBox("Seleccione la factura para eliminar", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If MsgBox("¿Seguro que deseas eliminar la factura seleccionada", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pregunta") = MsgBoxResult.Yes Then
            execSql("UPDATE ing_facturasPiezas SET papelera=True, sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & lbId.Text & "", bdEmpresaServer)
            ' Clearing lbId makes a second Delete keypress ask for a selection instead of reusing
            ' the old id.
            lbId.Text = ""
            cargarListado()
        End If
    End Sub

    ''' <summary>
    ''' Normalises the typed start date with formatoDDMM; if the result plus the year is not a date,
    ''' retries by inserting a slash after the first two characters, e.g. 0503 becomes 05/03, and
    ''' falls back to 01/01 otherwise.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        If txtDesdeFecha.Text <> "" Then
            txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, udEjercicio.Value)
            If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                ' A hand-typed range no longer matches a month, so the month picker is cleared.
                txtMes.Text = ""
                cargarListado()
            Else
                txtDesdeFecha.Text = Mid(txtDesdeFecha.Text, 1, 2) & "/" _
                                    & Mid(txtDesdeFecha.Text, 3, 2)
                If IsDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text) Then
                    txtMes.Text = ""
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtDesdeFecha.Text = "01/01"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same validation as the start date, with 31/12 as the fallback end of the year.
    ''' </summary>
    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        If txtHastaFecha.Text <> "" Then
            txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, udEjercicio.Value)
            If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                txtMes.Text = ""
                cargarListado()
            Else
                txtHastaFecha.Text = Mid(txtHastaFecha.Text, 1, 2) & "/" _
                                    & Mid(txtHastaFecha.Text, 3, 2)
                If IsDate(txtHastaFecha.Text & lbHastaEjercicio.Text) Then
                    txtMes.Text = ""
                    cargarListado()
                Else
                    MsgBox("La fecha introducida no es valida", MsgBoxStyle.Information, "Aviso")
                    txtHastaFecha.Text = "31/12"
                End If
            End If
        End If
    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarFactura()
    End Sub

    ''' <summary>
    ''' Both year labels follow the control, and the list reloads only when the user changes it, so
    ''' programmatic changes do not run queries.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value
        If udEjercicio.Focused Then cargarListado()
    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        ' Prints the currently loaded rows with the range as shown, not a fresh query.
        listadoFacturas(filtrado, Nothing, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)
    End Sub

    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        'Tecla suprimir. Eliminar factura
        Select Case e.KeyCode
            Case Keys.Delete
                eliminarFactura()
        End Select
    End Sub
    ''' <summary>
    ''' The PDF option comes from RWCONTROL and defaults to Guardar; only that option asks for a
    ''' path, otherwise the path stays empty and the option is passed on.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim opcionespdf As String = "Guardar"
        If IsDBNull(RWCONTROL("opcionespdf")) = False Then opcionespdf = RWCONTROL("opcionespdf")
        Dim res As String = ""
        If opcionespdf = "Guardar" Then
            With sfdPdf
                .Filter = "Archivos pdf (*.pdf)|*.pdf"
                .Title = "Seleccionar una archivo"
                .FileName = Me.Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    res = sfdPdf.FileName
                End If
            End With
        End If
        listadoFacturasPdf(filtrado, Nothing, txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, res, opcionespdf)
    End Sub
    ''' <summary>
    ''' Prepares the self-billing dialog with today and the current activity, then reloads the list
    ''' after it closes.
    ''' </summary>
    Private Sub btnAutofacturacion_Click(sender As Object, e As EventArgs) Handles btnAutofacturacion.Click
        With frmAutoFacturacionPiezas
            .txtFecha.Text = Format(Date.Now, "dd/MM/yyyy")
            .cargarActividades(txtActividad.SelectedValue)
            .cargarListado()
            .ShowDialog()
        End With
        cargarListado()
    End Sub
    ''' <summary>
    ''' Creates a folder at the chosen path and writes one PDF per checked row, named from the
    ''' number column and the client column.
    ''' </summary>
    Private Sub btnPdfMultiple_Click(sender As Object, e As EventArgs)
        Dim res As String = ""
        With sfdPdf
            .Filter = ""
            .Title = "Crear un archivo de facturas"
            .FileName = "Facturas"
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            If .FileName <> "" Then
                res = sfdPdf.FileName
            End If
        End With
        MkDir(res)
        frmProgreso.Show()
        ' Math.Max keeps the maximum non-negative for an empty list; progress reports the row
        ' index, so unchecked rows leave gaps in the bar.
        frmProgreso.pbProceso.Maximum = Math.Max(0, lvListado.Items.Count - 1)
        For i As Integer = 0 To lvListado.Items.Count - 1
            If lvListado.Items(i).Checked Then
                modIngresos.facturaPdf(lvListado.Items(i).SubItems(0).Text, res & "\Fact. " & lvListado.Items(i).SubItems(2).Text & " - " & lvListado.Items(i).SubItems(3).Text & ".pdf", "Guardar", False, RWEMPRESA)
                frmProgreso.progreso(i)
            End If
        Next
        frmProgreso.Close()
    End Sub
    'Mostrar Todas las faturas de un Mes
    Private Sub txtMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtMes.SelectedIndexChanged
        ' Runs only for user changes, so setting txtMes in code, as the date boxes do, does not
        ' trigger a reload.
        If txtMes.Focused Then
            fechasMes()
            cargarListado()
        End If
    End Sub
    ''' <summary>
    ''' An empty month means the whole year; otherwise the start is the first of the month and the
    ''' end is found by going to the first day, adding a month and subtracting a day, e.g.
    ''' 01/02/2024 gives 01/03/2024 then 29/02/2024, so leap years follow the year label.
    ''' </summary>
    Friend Sub fechasMes()
        Select Case txtMes.Text
            Case ""
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = "31/12"
            Case "Enero"
                txtDesdeFecha.Text = "01/01"
                txtHastaFecha.Text = Format(CDate("01/01" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/01" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Febrero"
                txtDesdeFecha.Text = "01/02"
                txtHastaFecha.Text = Format(CDate("01/02" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/02" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Marzo"
                txtDesdeFecha.Text = "01/03"
                txtHastaFecha.Text = Format(CDate("01/03" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/03" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Abril"
                txtDesdeFecha.Text = "01/04"
                txtHastaFecha.Text = Format(CDate("01/04" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/04" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Mayo"
                txtDesdeFecha.Text = "01/05"
                txtHastaFecha.Text = Format(CDate("01/05" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/05" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Junio"
                txtDesdeFecha.Text = "01/06"
                txtHastaFecha.Text = Format(CDate("01/06" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/06" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Julio"
                txtDesdeFecha.Text = "01/07"
                txtHastaFecha.Text = Format(CDate("01/07" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/07" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Agosto"
                txtDesdeFecha.Text = "01/08"
                txtHastaFecha.Text = Format(CDate("01/08" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/08" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Septiembre"
                txtDesdeFecha.Text = "01/09"
                txtHastaFecha.Text = Format(CDate("01/09" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/09" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Octubre"
                txtDesdeFecha.Text = "01/10"
                txtHastaFecha.Text = Format(CDate("01/10" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/10" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Noviembre"
                txtDesdeFecha.Text = "01/11"
                txtHastaFecha.Text = Format(CDate("01/11" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/11" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
            Case "Diciembre"
                txtDesdeFecha.Text = "01/12"
                txtHastaFecha.Text = Format(CDate("01/12" & lbDesdeEjercicio.Text).AddDays(-(CDate("01/12" & lbDesdeEjercicio.Text).Day) + 1).AddMonths(1).AddDays(-1), "dd/MM")
        End Select
    End Sub
    Private Sub frmListadoFacturas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Disposing on close makes the next use of the default form instance create a new form.
        Me.Dispose()
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        ' Reloads only when the user picks an activity, not while the combo is being bound in
        ' code.
        If txtActividad.Focused Then
            cargarListado()
        End If
    End Sub

    Private Sub chTodos_Click(sender As Object, e As EventArgs) Handles chTodos.Click
        ' Applies the select-all state to every existing row; rows added later get it from
        ' cargarListado.
        For i As Integer = 0 To lvListado.Items.Count - 1
            lvListado.Items(i).Checked = chTodos.Checked
        Next
    End Sub

    Private Sub frmListadoFacturasPiezas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
