''' <summary>
''' Lists the payments received against delivery notes within a date range and shows their total,
''' with optional filters for series, payment source and user. cargarListado builds a query from the
''' filter controls, fills lvCaja and keeps the result in tbCaja. Printing, PDF output and Excel
''' export all reuse that table, so they reflect the last load rather than the current filter
''' values. The date boxes hold only day and month, and the year comes from the "/year" labels that
''' udEjercicio keeps in step. cargarSeries and cargarFuentesCobro fill the filter combos, each
''' starting with "Todas".
''' </summary>
Public Class frmListadoCaja

    Dim tbCaja As DataTable

    Friend Sub cargarListado()

        ' Each bound is the day/month text joined to its "/year" label, parsed with CDate and then
        ' converted into the database's date text.
        Dim fecha1 As String = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        Dim fecha2 As String = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))

        Dim txSerie As String
        ' "Todas" adds no series condition, and quotes in the value are doubled so they fit inside
        ' the SQL string literal.
        If txtSerie.Text = "Todas" Then
            txSerie = ""
        Else
            txSerie = "AND ing_albaranes.serie='" & Replace(txtSerie.Text, "'", "''") & "'"
        End If

        Dim txFormaPago As String
        ' When "Todas" is chosen, txFormaPago stays Nothing, and Nothing joined with & adds no
        ' text to the query.
        If txtFormaPago.Text <> "Todas" Then
            txFormaPago = " AND ing_albaranescobros.fuente = '" & Replace(txtFormaPago.Text, "'", "''") & "'"
        End If

        Dim txUsuario As String
        ' A SelectedValue of 0 means no user filter. Any other value goes into the query unquoted
        ' as the user id.
        If txtUsuarios.SelectedValue <> 0 Then
            txUsuario = " AND ing_albaranes.idusuario=" & txtUsuarios.SelectedValue & " "
        Else
            txUsuario = ""
        End If

        lvCaja.Items.Clear()
        ' The collections row is joined to its delivery note so the series, user and note number
        ' can be filtered and shown. Rows are ordered by collection date.
        tbCaja = consultar("SELECT ing_albaranescobros.id, ing_albaranescobros.fecha, ing_albaranes.numero, ing_albaranes.serie, ing_albaranes.cliente, ing_albaranescobros.importe, ing_albaranescobros.fuente, ing_albaranes.fecha fechaFactura FROM ing_albaranescobros JOIN ing_albaranes ON ing_albaranescobros.idalbaran=ing_albaranes.id WHERE ing_albaranescobros.fecha BETWEEN '" & fecha1 & "' AND '" & fecha2 & "' " & txSerie & " " & txFormaPago & " " & txUsuario & " ORDER BY ing_albaranescobros.fecha", bdEmpresaServer)

        Dim totalCobro As Double = 0
        ' Each row becomes one list item with its id first. Its subitems follow in this order:
        ' date, description, formatted amount and payment source.
        For i As Integer = 0 To tbCaja.Rows.Count - 1
            lvCaja.Items.Add(tbCaja.Rows(i)!id)
            lvCaja.Items(i).SubItems.Add(tbCaja.Rows(i)!fecha)
            lvCaja.Items(i).SubItems.Add("Cobro albaran num. " & tbCaja.Rows(i)!numero & tbCaja.Rows(i)!serie & " de " & tbCaja.Rows(i)!cliente)
            lvCaja.Items(i).SubItems.Add(FormatNumber(tbCaja.Rows(i)!importe))
            lvCaja.Items(i).SubItems.Add(tbCaja.Rows(i)!fuente)
            ' The running total is built from each row's amount after FormatNumber, converted back
            ' into a Double.
            totalCobro = totalCobro + FormatNumber(tbCaja.Rows(i)!importe)

        Next

        txttotal.Text = FormatNumber(totalCobro)

    End Sub

    Friend Sub cargarUsuarios()
        modFunciones_comunes.cargarUsuarios(txtUsuarios)
    End Sub

    Friend Sub cargarFuentesCobro()

        ' The list always begins with "Todas" and "CAJA", followed by one entry for each bank
        ' account of the company whose id is in frmPrincipal.lbId.
        txtFormaPago.Items.Clear()
        Dim tbCuentasBanco As DataTable
        tbCuentasBanco = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & frmPrincipal.lbId.Text & "", bdComunServer)

        txtFormaPago.Items.Add("Todas")
        txtFormaPago.Items.Add("CAJA")
        For i As Integer = 0 To tbCuentasBanco.Rows.Count - 1 Step 1
            ' Characters 5 to 8 of the account text are looked up as a bank code, and the first
            ' matching row's name is used. Characters 15 to 24 of the account are then appended
            ' after " - ".
            txtFormaPago.Items.Add(consultar("SELECT * FROM bancos WHERE codigo='" & Mid(tbCuentasBanco.Rows(i)!cuentabanco, 5, 4) & "'", bdComunServer).Rows(0)!banco & " - " & Mid(tbCuentasBanco.Rows(i)!cuentabanco, 15, 10))
        Next

    End Sub

    Sub cargarSeries()

        Dim fecha1 As String
        Dim fecha2 As String
        fecha1 = formatoFechaDb(CDate(txtDesdeFecha.Text & lbDesdeEjercicio.Text))
        fecha2 = formatoFechaDb(CDate(txtHastaFecha.Text & lbHastaEjercicio.Text))

        Dim tbSeries As DataTable
        ' Only the series that occur on delivery notes dated within the current range are offered.
        tbSeries = consultar("SELECT ing_albaranes.serie FROM ing_albaranes WHERE (((ing_albaranes.fecha) Between '" & fecha1 & "' And '" & fecha2 & "')) GROUP BY ing_albaranes.serie ORDER BY ing_albaranes.serie", bdEmpresaServer)
        txtSerie.Items.Clear()
        txtSerie.Text = ""
        txtSerie.Items.Add("Todas")
        For i As Integer = 0 To tbSeries.Rows.Count - 1 Step 1
            txtSerie.Items.Add(tbSeries.Rows(i)!serie)
        Next
        ' The combo is reset to "Todas", so the next cargarListado call applies no series filter.
        txtSerie.Text = "Todas"

    End Sub

    Private Sub txtDesdeFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeFecha.LostFocus
        ' The typed text is normalised by formatoDDMM against the selected year before the list is
        ' reloaded.
        txtDesdeFecha.Text = formatoDDMM(txtDesdeFecha.Text, udEjercicio.Value)
        cargarListado()
    End Sub

    Private Sub txtHastaFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoDDMM(txtHastaFecha.Text, udEjercicio.Value)
        cargarListado()
    End Sub

    Private Sub udEjercicio_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udEjercicio.ValueChanged
        ' The Focused check means only a change the user makes reloads the list. A change set from
        ' code, such as in btnHoy_Click, does not reload it, and that code updates the labels
        ' itself.
        If udEjercicio.Focused Then
            lbDesdeEjercicio.Text = "/" & udEjercicio.Value
            lbHastaEjercicio.Text = "/" & udEjercicio.Value
            cargarListado()
        End If
    End Sub

    Private Sub txtSerie_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerie.SelectedIndexChanged
        ' As with the other filters, the list reloads only when the change comes from the user,
        ' not when cargarSeries repopulates the combo.
        If txtSerie.Focused Then
            cargarListado()
        End If
    End Sub

    Private Sub txtFormaPago_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFormaPago.SelectedIndexChanged
        If txtFormaPago.Focused Then
            cargarListado()
        End If
    End Sub

    Private Sub txtUsuarios_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsuarios.SelectedIndexChanged
        If txtUsuarios.Focused Then
            cargarListado()
        End If
    End Sub

    Private Sub frmListadoCaja_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnHoy_Click(sender As Object, e As EventArgs) Handles btnHoy.Click

        ' Setting the year here fires ValueChanged, but the button has focus, so that handler does
        ' nothing. That is why both labels are set directly below.
        udEjercicio.Value = Date.Now.Year
        txtDesdeFecha.Text = Format(DateTime.Now, "dd/MM")
        txtHastaFecha.Text = Format(DateTime.Now, "dd/MM")
        lbDesdeEjercicio.Text = "/" & udEjercicio.Value
        lbHastaEjercicio.Text = "/" & udEjercicio.Value

        cargarListado()

    End Sub

    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click

        ' The list must hold rows before anything is printed. The print uses tbCaja together with
        ' the range text as shown on screen.
        If lvCaja.Items.Count = 0 Then Exit Sub

        listadoCajaAlbaranes(tbCaja, CInt(lbIdActividad.Text), txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text)

    End Sub

    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click

        If lvCaja.Items.Count = 0 Then Exit Sub

        Dim accion As String = "Guardar"
        ' A non-null opcionespdf value replaces the default "Guardar" action. The save dialog
        ' appears only for "Guardar", so every other action passes an empty path.
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then
            accion = RWCONTROL("opcionespdf")
        End If

        Dim rutaPdf As String = ""
        If accion = "Guardar" Then
            With sfdPdf
                .Filter = "Archivos pdf (*.pdf)|*.pdf"
                .Title = "Seleccionar una archivo"
                .FileName = Me.Text
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                If .FileName <> "" Then
                    rutaPdf = sfdPdf.FileName
                End If
            End With
        End If

        listadoCajaAlbaranesPdf(tbCaja, CInt(lbIdActividad.Text), txtDesdeFecha.Text & lbDesdeEjercicio.Text, txtHastaFecha.Text & lbHastaEjercicio.Text, rutaPdf, accion)

    End Sub

    Private Sub btnExportarExcel_Click(sender As Object, e As EventArgs) Handles btnExportarExcel.Click

        ' tbCaja must already have been loaded by cargarListado. Its row count sets the maximum of
        ' the progress bar.
        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = tbCaja.Rows.Count
        bgwExportacion.RunWorkerAsync()

    End Sub

    Private Sub bgwExportacion_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwExportacion.DoWork

        ' The export runs on the worker thread and is given the worker so it can report progress.
        exportarExcelCajaAlbaranes(bgwExportacion, tbCaja)

    End Sub

    Private Sub bgwExportacion_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwExportacion.ProgressChanged

        frmProgreso.progreso(e.ProgressPercentage)

    End Sub

    Private Sub bgwExportacion_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwExportacion.RunWorkerCompleted

        frmProgreso.Close()
        ' Any exception thrown during the export arrives here through e.Error, after the progress
        ' form has been closed.
        If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Error")

    End Sub

End Class
