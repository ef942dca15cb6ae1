' Lists receipts whose due date falls in a date range, filtered by activity, free-text search,
' payment method and status, and lets the user add, edit, delete, print or export them to PDF, or
' import invoices from a yearly Jet OLE DB file in the background. cargarListado is the hub:
' filter handlers, the edit dialog, deletion and the end of a sync all call it, and it rebuilds
' both tbRecibos and the ListView. Clicking a row copies its id, entry id and contejo id into the
' labels that modificarRecibo and eliminar read. Most filter handlers reload only once
' activarBusqueda is set, so setting up controls during Load does not run repeated queries.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Public Class frmListadoRecibos
    ''' <summary>
    ''' Result of the last successful cargarListado; printing and PDF export use it as is, and it
    ''' stays unset until a load gets past the date check.
    ''' </summary>
    Private tbRecibos As DataTable
    ''' <summary>
    ''' Sets up the shared frmEditarRecibo instance for a new receipt: hides the collections panel,
    ''' narrows the window and calls numeroRecibo before showing it modally.
    ''' </summary>
    Private Sub btnAñadir_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        With frmEditarRecibo
            .Text = "Nuevo Recibo"
            .pnCobros.Visible = False
            .Width = 665
            .numeroRecibo()
            ' The day and month names in this long format come from the current culture.
            .txtFechaEspedicion.Text = Format(Date.Now, "dddd, d 'de' MMMM 'de' yyyy")
            .txtVencimiento.Text = Format(Date.Now, "dddd, d 'de' MMMM 'de' yyyy")
            .ShowDialog()
            ' Runs after the modal dialog closes, whether or not anything was saved.
            cargarListado()
        End With
    End Sub
    Public Sub cargarListado()
        ' A date box left with text that is not a date comes back empty; nothing is reloaded then.
        If Not IsDate(txtDesdeFecha.Text) OrElse Not IsDate(txtHastaFecha.Text) Then Exit Sub
        Dim total As Decimal = 0
        Dim filtroActividad As String = ""
        ' Both bounds are converted to the database format and used in an inclusive BETWEEN on
        ' r.vencimiento.
        Dim fechaDesde As String = formatoFechaDb(CDate(txtDesdeFecha.Text))
        Dim fechaHasta As String = formatoFechaDb(CDate(txtHastaFecha.Text))
        ' A selected value of 0 turns the activity filter off.
        If txtActividad.SelectedValue <> 0 Then
            filtroActividad = " AND r.idactividad='" & txtActividad.SelectedValue & "'"
        End If
        Dim filtroBusqueda As String = ""
        If txtBuscar.Text <> "" Then
            ' The term is matched against number, CIF and client joined by single spaces, so it
            ' can also match across the boundary between two fields. Backslashes and quotes are
            ' doubled so they stay literal inside the quoted MySQL string.
            filtroBusqueda = " AND concat(f.numero,' ',f.cif,' ',f.cliente) like '%" & txtBuscar.Text.Replace("\", "\\").Replace("'", "''") & "%'"
        End If
        Dim filtroFormaPago As String = ""
        ' "Todas" means no payment-method filter.
        If txtFormaPago.Text <> "Todas" Then
            filtroFormaPago = " AND   r.formapago='" & txtFormaPago.Text & "' "
        End If
        If RWEMPRESA("sincronizarRecibosContabilidad") Then
            Dim filtroSituacion As String = ""
            Select Case txtSituacion.Text
                Case "Pte de cobro"
                    filtroSituacion = " AND COALESCE(cap.idcontejo,0)=0 AND (r.importe-COALESCE(rc.cobrados,0))<>0"
                Case "Cobrado"
                    filtroSituacion = " AND (COALESCE(cap.idcontejo,0)<>0 OR (r.importe-COALESCE(rc.cobrados,0))=0)"
            End Select
            ' cc gives, for each contejo id, the latest date among entries that do not come from
            ' an issued invoice; it becomes the collection date shown for matched receipts.
            tbRecibos = modConexionServer.consultar("
        SELECT  
            r.id,
            r.vencimiento,
            f.numero,
            f.cif,
            f.cliente AS nombre,
            r.importe,
            r.formapago,
            COALESCE(rc.cobrados,0) AS cobrados,
            ca.id idAsiento,
            rc.fechaCobro,
            cap.idcontejo,
            cc.fechaCobroContabilidad
        FROM ing_recibos r
        JOIN ing_facturas f 
            ON r.idfactura = f.id
        LEFT JOIN (
            SELECT 
                idrecibo,
                SUM(importe) AS cobrados,
                MAX(fecha) AS fechaCobro
            FROM ing_reciboscobros
            GROUP BY idrecibo
        ) rc
            ON rc.idrecibo = r.id
        LEFT JOIN cont_asientos ca
            ON f.id = ca.idorigen
           AND ca.origen = 'Fact. Expedida'
        LEFT JOIN cont_apuntes cap
            ON ca.id = cap.idasiento
           AND cap.linea = 0
        LEFT JOIN (
            SELECT
                ap2.idcontejo,
                MAX(a.fecha) AS fechaCobroContabilidad
            FROM cont_apuntes ap2
            JOIN cont_asientos a ON ap2.idasiento = a.id
            WHERE a.origen <> 'Fact. Expedida'
            GROUP BY ap2.idcontejo
        ) cc
            ON cc.idcontejo = cap.idcontejo
        WHERE r.vencimiento BETWEEN '" & fechaDesde & "' AND '" & fechaHasta & "'
        " & filtroActividad & " " & filtroBusqueda & " " & filtroFormaPago & " " & filtroSituacion & "
        ORDER BY r.vencimiento, f.numero
        ", bdEmpresaServer)
        Else
            ' Without accounting sync, the filter uses the stored r.situacion column, and the
            ' query returns 0 or NULL in the accounting columns so the row loop below reads the
            ' same names. The status shown in the list is still recomputed from the amounts.
            Dim filtroSituacion As String = ""
            ' No leading space is needed here because the query concatenation inserts one before
            ' this filter.
            If txtSituacion.Text <> "Todos" Then filtroSituacion = "AND r.situacion='" & txtSituacion.Text & "'"
            tbRecibos = modConexionServer.consultar("
        SELECT 
            r.id,
            r.vencimiento,
            f.numero,
            f.cif,
            f.cliente AS nombre,
            r.importe,
            r.formapago,
            COALESCE(rc.cobrados,0) AS cobrados,
            rc.fechaCobro,
            0 as idAsiento,
            0 AS idcontejo,
            NULL AS fechaCobroContabilidad,
            r.idactividad
        FROM ing_recibos r
        JOIN ing_facturas f 
            ON r.idfactura = f.id
        LEFT JOIN (
            SELECT 
                idrecibo,
                SUM(importe) AS cobrados,
                MAX(fecha) AS fechaCobro
            FROM ing_reciboscobros
            GROUP BY idrecibo
        ) rc
            ON rc.idrecibo = r.id
        WHERE r.vencimiento BETWEEN '" & fechaDesde & "' AND '" & fechaHasta & "'
        " & filtroActividad & "  " & filtroBusqueda & " " & filtroFormaPago & " " & filtroSituacion & "
        ORDER BY r.vencimiento, f.numero
        ", bdEmpresaServer)
        End If

        ' Redrawing is suspended while the list is cleared and refilled, and resumed at EndUpdate.
        Me.lvListado.BeginUpdate()
        Me.lvListado.Items.Clear()
        For Each rwrecibos As DataRow In tbRecibos.Rows
            ' Column order matters: id, due date, number, CIF plus name, amount, payment method,
            ' status, collection date, entry id (index 8) and contejo id (index 9).
            ' lvListado_Click reads indexes 8 and 9.
            Dim item As New ListViewItem(rwrecibos("id").ToString)
            item.SubItems.Add(CDate(rwrecibos("vencimiento")).ToString("dd/MM/yyyy"))
            item.SubItems.Add(rwrecibos("numero").ToString)
            item.SubItems.Add(rwrecibos("cif").ToString & "  " & rwrecibos("nombre").ToString.Trim)
            item.SubItems.Add(FormatNumber(rwrecibos("importe")))
            item.SubItems.Add(rwrecibos("formapago").ToString)
            Dim importe As Decimal = rwrecibos("importe")
            ' Both queries wrap cobrados in COALESCE, so it is 0 rather than DBNull when there are
            ' no collections.
            Dim cobrados As Decimal = rwrecibos("cobrados")
            Dim situacion As String = "Pte de cobro"
            Dim fechaCobro As String = ""

            Dim idcontejo As Integer = 0
            If Not IsDBNull(rwrecibos("idcontejo")) Then
                idcontejo = rwrecibos("idcontejo")
            End If
            Dim idasiento As Integer = 0
            If Not IsDBNull(rwrecibos("idAsiento")) Then
                idasiento = rwrecibos("idAsiento")
            End If

            ' A missing or zero contejo id means the status comes from amounts. Example: amount
            ' 100 with collections of 60 and 40 gives 0 outstanding, so "Cobrado" with the latest
            ' collection date. If collections total 120, the outstanding amount is -20, not 0, so
            ' the row stays "Pte de cobro". A nonzero contejo id always means "Cobrado", dated by
            ' the accounting date or, failing that, the due date.
            If IsDBNull(rwrecibos("idcontejo")) OrElse rwrecibos("idcontejo") = 0 Then
                'NO sincroniza
                If (importe - cobrados) = 0 Then
                    situacion = "Cobrado"
                    If Not IsDBNull(rwrecibos("fechaCobro")) Then
                        fechaCobro = CDate(rwrecibos("fechaCobro")).ToString("dd/MM/yyyy")
                    End If
                End If
            Else
                'Sincroniza
                situacion = "Cobrado"
                If Not IsDBNull(rwrecibos("fechaCobroContabilidad")) Then
                    fechaCobro = CDate(rwrecibos("fechaCobroContabilidad")).ToString("dd/MM/yyyy")
                Else
                    fechaCobro = CDate(rwrecibos("vencimiento")).ToString("dd/MM/yyyy")
                End If
            End If
            item.SubItems.Add(situacion)
            item.SubItems.Add(fechaCobro)
            ' The integers are converted to text implicitly; the non-sync query always yields 0
            ' here.
            item.SubItems.Add(idasiento)
            item.SubItems.Add(idcontejo)

            ' New rows copy chTodos' state; its CheckedChanged handler is empty, so toggling it
            ' only affects rows built by the next reload.
            item.Checked = chTodos.Checked
            If situacion = "Cobrado" Then
                item.ForeColor = Color.Green
            End If

            Me.lvListado.Items.Add(item)
            ' The total adds every listed amount, collected or not.
            total += importe
        Next
        lvListado.EndUpdate()
        Me.txtTotalImportes.Text = FormatNumber(total)
        ' Rows are ordered by due date, so this scrolls to the latest one.
        If lvListado.Items.Count > 0 Then
            lvListado.Items(lvListado.Items.Count - 1).EnsureVisible()
        End If

    End Sub
    Private Sub frmListadoFacturas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The permission text from traducirPermiso is split on commas, and element 1 is converted
        ' to Boolean to show or hide add and delete. modificarRecibo and the Delete key apply the
        ' same check.
        Dim permisos As String() = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 5).Split(",")

        Me.btnAñadir.Visible = permisos(1)
        Me.btnEliminar.Visible = permisos(1)
        ' Only company ids 8 and 9 get the sync button here; for the rest it keeps its designer
        ' visibility.
        If IDEMPRESAACTIVA = 9 Or IDEMPRESAACTIVA = 8 Then
            btnSincronizar.Visible = True
        End If

        ' If this changes the year, udEjercicio_ValueChanged moves both date boxes into it without
        ' reloading, because activarBusqueda is still False. The one load happens explicitly
        ' below.
        udEjercicio.Value = Format(Now, "yyyy")
        cargarActividades()
        Me.cargarListado()
        Me.txtBuscar.Select()
    End Sub
    ''' <summary>
    ''' Binds the activities table and preselects the first row whose principal flag is true; if no
    ''' row has it, the binding's default selection stays.
    ''' </summary>
    Friend Sub cargarActividades()
        Dim tbActividades As DataTable = modFunciones_comunes.cargarActividades(True)
        Dim totalactividades As Integer = tbActividades.Rows.Count - 1

        txtActividad.DataSource = tbActividades
        txtActividad.ValueMember = "id"
        txtActividad.DisplayMember = "actividad"
        For i As Integer = 0 To totalactividades
            If CBool(tbActividades.Rows(i)("principal")) Then
                Me.txtActividad.SelectedValue = tbActividades.Rows(i)("id")
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' The copied ids stay in the labels after later reloads, until eliminar clears lbid.
    ''' </summary>
    Private Sub lvListado_Click(sender As Object, e As EventArgs) Handles lvListado.Click
        If Me.lvListado.SelectedItems.Count = 0 Then Exit Sub
        Dim i As Integer = Me.lvListado.SelectedIndices(0)

        Me.lbid.Text = Me.lvListado.Items(i).Text
        lbIdAsiento.Text = lvListado.Items(i).SubItems(8).Text
        lbIdCotejo.Text = lvListado.Items(i).SubItems(9).Text
    End Sub
    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        modificarRecibo()
    End Sub
    ''' <summary>
    ''' Passes the selected receipt, entry and contejo ids to the edit form, loads it, and shows or
    ''' hides collection editing by the same permission flag. The list reloads after the dialog
    ''' closes.
    ''' </summary>
    Public Sub modificarRecibo()
        If lbid.Text <> "" Then
            With frmEditarRecibo
                .Text = "Modificar Recibo"
                .lbidRecibo.Text = lbid.Text
                .lbIdAsiento.Text = lbIdAsiento.Text
                .lbIdCotejo.Text = lbIdCotejo.Text
                .cargarRecibo()

                Dim permisos As String() = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 5).Split(",")
                .btnAñadirCobro.Visible = permisos(1)
                .btnModificarCobro.Visible = permisos(1)
                .btnEliminarCobro.Visible = permisos(1)
                .lvCobros.Enabled = permisos(1)

                .ShowDialog()
                cargarListado()

            End With
        Else
            MsgBox("Seleccione el recibo que quiere modificar", vbInformation, "Aviso")
        End If
    End Sub
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        eliminar()
    End Sub
    ''' <summary>
    ''' Deletes by the id in lbid after confirmation and clears lbid so a later edit or delete asks
    ''' for a new selection. The list reloads even if the user answers No.
    ''' </summary>
    Public Sub eliminar()
        If lbid.Text = "" Then
            MsgBox("Seleccione el recibo que quiere eliminar", vbInformation, "Aviso")
            Exit Sub
        End If
        If MsgBox("¿Seguro que deseas eliminar el recibo seleccionado?", vbQuestion + vbYesNo, "Pregunta") = vbYes Then
            execSql("DELETE FROM ing_recibos WHERE id=" & lbid.Text & "", bdEmpresaServer)
            lbid.Text = ""
        End If
        cargarListado()
    End Sub

    ''' <summary>
    ''' Restarting the timer on every keystroke delays the reload until typing pauses; tmBusca_Tick
    ''' then runs it once.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        tmBusca.Stop()
        tmBusca.Start()

    End Sub
    Private Sub opCif_CheckedChanged(sender As Object, e As EventArgs)
        txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()
    End Sub
    Private Sub txtTipoBusqueda_SelectedIndexChanged(sender As Object, e As EventArgs)
        txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()
    End Sub

    ''' <summary>
    ''' formatoCortoFecha completes a short entry using the current year. The reload is not gated by
    ''' activarBusqueda; an invalid date makes cargarListado return without changes.
    ''' </summary>
    Private Sub txtDesdeFecha_LostFocus(sender As Object, e As EventArgs) Handles txtDesdeFecha.LostFocus
        txtDesdeFecha.Text = formatoCortoFecha(txtDesdeFecha.Text, Date.Now.Year)
        cargarListado()
    End Sub

    Private Sub txtHastaFecha_LostFocus(sender As Object, e As EventArgs) Handles txtHastaFecha.LostFocus
        txtHastaFecha.Text = formatoCortoFecha(txtHastaFecha.Text, Date.Now.Year)
        cargarListado()
    End Sub

    Private Sub chTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chTodos.CheckedChanged

    End Sub

    Private Sub lvListado_DoubleClick(sender As Object, e As EventArgs) Handles lvListado.DoubleClick
        modificarRecibo()
    End Sub

    ''' <summary>
    ''' Keeps each date's day and month and moves it to the chosen year, clamping the day. Example:
    ''' 29/02 moved to a year whose February has 28 days becomes 28/02.
    ''' </summary>
    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        Dim fechas As Date = Date.Parse(txtDesdeFecha.Text)
        Me.txtDesdeFecha.Text = New Date(Convert.ToInt32(udEjercicio.Value), fechas.Month, Math.Min(fechas.Day, Date.DaysInMonth(Convert.ToInt32(udEjercicio.Value), fechas.Month))).ToString("dd/MM/yyyy")
        fechas = Date.Parse(txtHastaFecha.Text)
        Me.txtHastaFecha.Text = New Date(Convert.ToInt32(udEjercicio.Value), fechas.Month, Math.Min(fechas.Day, Date.DaysInMonth(Convert.ToInt32(udEjercicio.Value), fechas.Month))).ToString("dd/MM/yyyy")
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub txtFormaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFormaPago.SelectedIndexChanged
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub txtSituacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSituacion.SelectedIndexChanged
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub opNumero_Click(sender As Object, e As EventArgs)
        txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()
    End Sub

    Private Sub opCif_Click(sender As Object, e As EventArgs)
        txtBuscar.Focus()
        If activarBusqueda = True Then cargarListado()
    End Sub

    ''' <summary>
    ''' Delete first copies the selected row's id into lbid, because a keyboard selection does not
    ''' raise the Click handler that normally fills it.
    ''' </summary>
    Private Sub lvListado_KeyDown(sender As Object, e As KeyEventArgs) Handles lvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                If lvListado.SelectedItems.Count > 0 Then lbid.Text = lvListado.SelectedItems(0).Text
                Dim permisos As String() = traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 5).Split(",")
                If permisos(1) Then eliminar()
        End Select
    End Sub

    ''' <summary>
    ''' Prints the last loaded table together with the date-range texts.
    ''' </summary>
    Private Sub btmImpListado_Click(sender As Object, e As EventArgs) Handles btmImpListado.Click
        modIngresos.listadoRecibos(tbRecibos, txtDesdeFecha.Text, txtHastaFecha.Text)
    End Sub

    ''' <summary>
    ''' Disposing on close makes the next use of the default form instance create a new one.
    ''' </summary>
    Private Sub frmListadoRecibos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The PDF option comes from RWCONTROL and defaults to "Guardar" when null. Only in that mode
    ''' is a file chosen, and cancelling the dialog aborts. Other modes pass an empty file name.
    ''' </summary>
    Private Sub btnGuardarPdf_Click(sender As Object, e As EventArgs) Handles btnGuardarPdf.Click
        Dim opcionesPdf As String = "Guardar"
        If Not IsDBNull(RWCONTROL("opcionespdf")) Then opcionesPdf = RWCONTROL("opcionespdf")
        Dim archivo As String = ""

        If opcionesPdf = "Guardar" Then
            Dim fichsfd As SaveFileDialog = sfdPdf
            fichsfd.Filter = " archivos pdf (*.pdf)|*.pdf"
            fichsfd.Title = "Seleccionar una archivo"
            fichsfd.FileName = Me.Text
            If fichsfd.ShowDialog() <> DialogResult.OK Then Exit Sub
            If fichsfd.FileName <> "" Then archivo = sfdPdf.FileName

        End If
        modIngresos.listadoRecibosPdf(tbRecibos, txtDesdeFecha.Text, txtHastaFecha.Text, archivo, opcionesPdf)
    End Sub

    Private Sub txtActividad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtActividad.SelectedIndexChanged
        If activarBusqueda = True Then cargarListado()
    End Sub

    ''' <summary>
    ''' Stays False until the mouse moves over GroupBox1; most filter handlers check it before
    ''' reloading.
    ''' </summary>
    Private activarBusqueda As Boolean = False

    Private Sub GroupBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles GroupBox1.MouseMove
        activarBusqueda = True
    End Sub

    ''' <summary>
    ''' A busy worker ignores the click. The first rutas_externas row for the selected year gives
    ''' the database path. Receipts for the whole year are read on the UI thread, joined with
    ''' clients, invoice headers and vehicles, then handed to the worker.
    ''' </summary>
    Private Sub btnSincronizar_Click(sender As Object, e As EventArgs) Handles btnSincronizar.Click
        If bgwSincronizar.IsBusy Then Exit Sub
        Dim rutasExternas As DataTable = modConexionApp.consultar("SELECT * FROM rutas_externas WHERE año=" & udEjercicio.Value & "")

        If rutasExternas.Rows.Count > 0 Then
            Dim rutabd As String = rutasExternas.Rows(0)("rutabd")

            Dim tbFacturasSincronizacion As DataTable
            frmProgreso.Show()

            Dim con1 As New OleDbConnection
            If con1.State = ConnectionState.Open Then con1.Close()
            con1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & rutabd & ""
            Try
            con1.Open()
            Dim da As New OleDbDataAdapter

            Dim ds As New DataSet
            Dim sql As String = "SELECT [Cabecera Facturas de Venta].Fecha, [Cabecera Facturas de Venta].Numero, "
            sql &= " Clientes.NIF, Clientes.[Razon Social], Clientes.Titular, Clientes.Domicilio, Clientes.[Codigo Postal], Clientes.Poblacion, Clientes.Provincia, Clientes.Pais, Clientes.[Telefono 1], Clientes.[Telefono 2], Clientes.[E-Mail], Clientes.Banco, Vehiculos.Matricula, Vehiculos.Marca, Vehiculos.Modelo, [Recibos de Clientes].Importe "
            sql &= " FROM [Recibos de Clientes] INNER JOIN ((Clientes INNER JOIN [Cabecera Facturas de Venta] ON Clientes.Codigo = [Cabecera Facturas de Venta].Cliente) LEFT JOIN Vehiculos ON [Cabecera Facturas de Venta].Matricula = Vehiculos.Matricula) ON [Recibos de Clientes].Factura = [Cabecera Facturas de Venta].Numero "
            ' Jet date literals read month/day/year, so #12/31/year# is the last day of the year.
            sql &= " WHERE ((([Cabecera Facturas de Venta].Fecha) Between #1/1/" & udEjercicio.Value & "# And #12/31/" & udEjercicio.Value & "#)) "
            sql &= " ORDER BY [Cabecera Facturas de Venta].Fecha, [Cabecera Facturas de Venta].Numero"

            da = New OleDbDataAdapter(sql, con1)
            da.Fill(ds)
            tbFacturasSincronizacion = ds.Tables(0)
            Catch
                frmProgreso.Close()
                Throw
            Finally
                con1.Close()
            End Try

            Dim total As Integer = tbFacturasSincronizacion.Rows.Count

            ' The progress bar's maximum is set to the number of rows read.
            frmProgreso.pbProceso.Maximum = total

            ' RunWorkerAsync takes a single argument, so the table and path travel together in
            ' prmSincroniza.
            Dim prm As New prmSincroniza
            prm.tbFacturasSincronizacion = tbFacturasSincronizacion
            prm.rutaConexionSincronizacion = rutabd

            bgwSincronizar.RunWorkerAsync(prm)
        Else
            ' Without a configured path, offers to open the path configuration form with the year
            ' preset.
            If MsgBox("La ruta a la base de datos de año seleccionado no esta configurada, ¿Desea acerlo ahora?", vbQuestion + vbYesNo, "Aviso") = vbYes Then

                With frmRecibosConfiguracionRuta
                    .pnEditarPartida.Top = 0
                    .pnEditarPartida.Visible = True
                    .lvListado.Top = 61
                    .lvListado.Height = 209
                    .lvListado.Enabled = False

                    .txtañoPartida.Value = udEjercicio.Value
                    .txtRutaPartida.Focus()
                    .ShowDialog()
                End With
            End If
        End If
    End Sub
    Public Class prmSincroniza
        Public Property tbFacturasSincronizacion As DataTable
        Public Property rutaConexionSincronizacion As String
    End Class
    ''' <summary>
    ''' Runs on the worker thread and passes the worker to sincronizar along with the selected
    ''' activity.
    ''' </summary>
    Private Sub bgwSincronizar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwSincronizar.DoWork
        Dim prm As prmSincroniza = e.Argument
        Dim tbFacturasSincronizacion As DataTable = prm.tbFacturasSincronizacion
        Dim rutaConexionSincronizacion As String = prm.rutaConexionSincronizacion

        sincronizar(tbFacturasSincronizacion, rutaConexionSincronizacion, txtActividad.SelectedValue, bgwSincronizar)
    End Sub
    ''' <summary>
    ''' Progress reports arrive on the UI thread and are forwarded to the progress form.
    ''' </summary>
    Private Sub bgwSincronizar_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwSincronizar.ProgressChanged
        frmProgreso.progreso(e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Closes the progress form, then shows the error or sends the "Facturas emitidas"
    ''' notification. The list reloads in both cases.
    ''' </summary>
    Private Sub bgwSincronizar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwSincronizar.RunWorkerCompleted
        frmProgreso.Close()
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, vbCritical, "Error")
        Else
            notificarDespacho("Facturas emitidas")
        End If
        cargarListado()
    End Sub

    ''' <summary>
    ''' Opens the same path configuration setup used when a year has no path, with the current year
    ''' preset.
    ''' </summary>
    Private Sub ConfigurarRutasDeImportaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigurarRutasDeImportaciónToolStripMenuItem.Click
        With frmRecibosConfiguracionRuta
            .pnEditarPartida.Top = 0
            .pnEditarPartida.Visible = True
            .lvListado.Top = 61
            .lvListado.Height = 209
            .lvListado.Enabled = False

            .txtañoPartida.Value = udEjercicio.Value
            .txtRutaPartida.Focus()
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Stopping the timer makes each pause in typing trigger exactly one reload.
    ''' </summary>
    Private Sub tmBusca_Tick(sender As Object, e As EventArgs) Handles tmBusca.Tick
        tmBusca.Stop()
        cargarListado()
    End Sub

    Private Sub lvListado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvListado.SelectedIndexChanged

    End Sub
End Class
