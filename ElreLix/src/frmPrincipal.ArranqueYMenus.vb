' Sets up the main window and handles its menus and toolbar. Load runs a fixed sequence: it reads
' the control row, upgrades the databases when the executable's version label is newer than the
' stored version, shows the login, and then loads the company and starts a background update
' search. The update panel moves through three steps: buscarActualizacion finds a file,
' hiloActualizacion downloads it, and ejecutarActualizacion runs it. Both worker threads touch
' controls only through Invoke. RWCONTROL, RWEMPRESA and udEjercicio are shared state read by many
' handlers, and several dialogs reload the notification list with cargarNotificaciones once they
' close.
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called once from Load; a second call would attach every handler again. Double buffering and
    ''' ResizeRedraw keep the background that OnPaintBackground paints from flickering or leaving
    ''' stale strips when the window is resized.
    ''' </summary>
    Private Sub prepararFondo()
        Me.DoubleBuffered = True
        Me.ResizeRedraw = True
        ' A transparent back colour lets the painted background show around the logo instead of
        ' the default control fill.
        pbNorvanex.BackColor = Color.Transparent
        HacerTransparente(pn1)
        HacerTransparente(GB4)

        ' Shown fires after the first layout, so the first full repaint uses the window's final
        ' size.
        AddHandler Me.Shown, Sub()
                                 reajustarFondoMDI()
                             End Sub

        AddHandler Me.SizeChanged, Sub()
                                       reajustarFondoMDI()
                                   End Sub

        ' The array literal lets one loop hook the same three events on both panels; every lambda
        ' ends in the same repaint.
        For Each c As Control In {pn1, GB4}
            AddHandler c.VisibleChanged, Sub()
                                             reajustarFondoMDI()
                                         End Sub
            AddHandler c.LocationChanged, Sub()
                                              reajustarFondoMDI()
                                          End Sub

            AddHandler c.SizeChanged, Sub()
                                          reajustarFondoMDI()
                                      End Sub
        Next
    End Sub

    ''' <summary>
    ''' MyBase.OnPaintBackground is not called, so the default BackColor fill is skipped and the
    ''' whole client area is painted by PintarFondoPrincipal alone.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        PintarFondoPrincipal(e.Graphics, ClientRectangle, Nothing)
    End Sub

    ''' <summary>
    ''' Repaints the painted background, and the transparent panels over it, after the window or
    ''' pn1 and GB4 change size, place or visibility.
    ''' </summary>
    Private Sub reajustarFondoMDI()
        ' Passing True also invalidates child controls, so the transparent panels repaint the part
        ' of the background they show.
        Invalidate(True)
    End Sub

    ''' <summary>
    ''' The order matters: the background handlers come first, then the control row (needed for
    ''' version and exercise), then the database upgrade, the login, and finally the company and the
    ''' update search.
    ''' </summary>
    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        prepararFondo()
        pnActualizacion.Visible = False
        ' Rows(0) expects the control table to hold at least one row; an empty table throws here
        ' before the login is ever shown.
        RWCONTROL = consultar("SELECT * FROM control").Rows(0)
        ' Short date in the current culture; it is the date passed to the notification print and
        ' PDF handlers below.
        fecha = Date.Now.ToShortDateString()


        Dim version As Double = 1
        ' Invariant culture makes "2.5" parse with a dot whatever the regional settings. On text
        ' that does not parse, TryParse stores 0 rather than keeping the 1, so the stored version
        ' then counts as lower than any label.
        Double.TryParse(RWCONTROL("version").ToString().Trim(), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, version)

        Dim versionExe As Double = 1
        ' For a label reading "Version: 2.5" the prefix is removed and " 2.5" is trimmed to "2.5",
        ' giving 2.5; a label that fails to parse gives 0 and no upgrade.
        Double.TryParse(Trim(lbVersion.Text.Trim().Replace("Version:", "")), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, versionExe)

        ' Example: stored 2.4 and label 2.5 runs both upgrades, stores "2.5" and rereads the row;
        ' equal or lower label versions skip the whole block.
        If versionExe > version Then
            ' The local application database is opened through the Jet OLEDB provider from a file
            ' in the program's own folder.
            actualizaBaseApp("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Application.Info.DirectoryPath & "\base_app;Jet OLEDB:Database Password=<DATABASE_PASSWORD>")
            ' Receives the version stored before the upgrade, not the new one.
            actualizaBaseComunServer(version)
            ' The label text itself is stored, not the parsed number, with single quotes doubled
            ' so it stays a valid SQL string literal.
            execSql("UPDATE control SET version='" & (Trim(lbVersion.Text.Replace("Version:", ""))).Replace("'", "''") & "'")
            ' Reread so RWCONTROL carries the new version for the rest of Load.
            RWCONTROL = consultar("SELECT * FROM control").Rows(0)
        End If
        ' programas is asked about the report runtime by its installed name; only a True result
        ' leads to instalarCrystalReports.
        Dim instaladoCRE As Boolean = programas("SAP Crystal Reports runtime engine for .NET Framework (32-bit)")
        If instaladoCRE = True Then
            instalarCrystalReports()
        End If
        ' Only licence 18 makes these menu items, separators and buttons visible; for other
        ' licences this code leaves them as they are.
        If modLicencia.IDLICENCIA = 18 Then
            ToolStripSeparator5.Visible = True
            btnArchivo.Visible = True
            btnProgramaciones.Visible = True
            VideosInteresantesToolStripMenuItem.Visible = True
            PublicacionesToolStripMenuItem.Visible = True
            btnComprobarImpuestos.Visible = True
            DatosComunesToolStripMenuItem.Visible = True
            ToolStripSeparator1.Visible = True
        End If
        ' A null exercise or one outside the up-down's range throws when assigned to Value, and
        ' the current year is used instead. The assignment is not stored back, because the
        ' ValueChanged handler ignores changes the user did not make.
        Try
            udEjercicio.Value = RWCONTROL("ejercicio")
        Catch ex As Exception
            udEjercicio.Value = System.DateTime.Now.Year
        End Try
        ' Registered before the login dialog so that dialog benefits too; FormClosing removes it
        ' again.
        AddHandler Application.Idle, AddressOf reactivarVentanaSuperior
        ' lbUsuario is expected to be filled by the login; if it is left empty, End stops the
        ' whole process at once without closing the forms.
        frmlogin.ShowDialog()
        If lbUsuario.Text = "" Then
            End
        Else
            cargarEmpresa()
            ' Demonstration connections never search for updates.
            If PERMISO_CONEXION_DEMOSTRACION = False Then
                ' The search runs off the UI thread so a slow network does not freeze the window;
                ' the string argument reaches buscarActualizacion through Thread.Start.
                Dim HILO_SUBIRREGISTRO1 As New System.Threading.Thread(AddressOf buscarActualizacion)
                ' buscarActualizacion reads and sets its controls on the UI thread through Invoke.
                HILO_SUBIRREGISTRO1.Start("Setup_ElreLix")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each IPv4 entry overwrites the previous one, so the last IPv4 address in the host's list is
    ''' returned, or an empty string when there is none.
    ''' </summary>
    Private Function GetIPv4Address() As String
        GetIPv4Address = String.Empty
        Dim strHostName As String = System.Net.Dns.GetHostName()
        Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(strHostName)

        For Each ipheal As System.Net.IPAddress In iphe.AddressList
            If ipheal.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                GetIPv4Address = ipheal.ToString()
            End If
        Next
    End Function
    ''' <summary>
    ''' Runs on a worker thread, so the version is read from the label through a blocking Invoke. An
    ''' empty result means no update and leaves the panel hidden.
    ''' </summary>
    Friend Sub buscarActualizacion(ficheroActualizacion As String)
        Dim version As String = CStr(Me.Invoke(New Func(Of String)(Function() lbVersion.Text)))
        Dim fichero As String = modActualizaciones.BuscarNuevaActualizacion(version, ficheroActualizacion)
        ' The file found is kept in lbFicheroActualizacion, which is where hiloActualizacion reads
        ' it back for the download.
        If fichero <> "" Then
            Me.Invoke(New MethodInvoker(Sub()
                                            lbNotificaActualizacion.Text = "Existen nuevas actualizaciones para su aplicación."
                                            lbFicheroActualizacion.Text = fichero
                                            pnActualizacion.Visible = True
                                        End Sub))
        End If
    End Sub
    ''' <summary>
    ''' The execute button stays hidden until hiloActualizacion shows it, so an update cannot be run
    ''' before its download ends.
    ''' </summary>
    Private Sub btnDescargarActualizacion_Click(sender As Object, e As EventArgs) Handles btnDescargarActualizacion.Click
        pnEjecutaActualizacion.Top = 0
        pnEjecutaActualizacion.Visible = True
        pnDescargaActualizacion.Visible = False
        btnEjecutarActualizacion.Visible = False
        ' The download runs on its own thread so the progress panel keeps repainting meanwhile.
        Dim HILO_SUBIRREGISTRO1 As New System.Threading.Thread(AddressOf hiloActualizacion)
        HILO_SUBIRREGISTRO1.Start()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread started by btnDescargarActualizacion_Click; descargarActualizacion
    ''' blocks until it returns, and only then are controls changed, back on the UI thread.
    ''' </summary>
    Public Sub hiloActualizacion()
        Dim fichero As String = CStr(Me.Invoke(New Func(Of String)(Function() lbFicheroActualizacion.Text)))
        descargarActualizacion(fichero)
        Me.Invoke(New MethodInvoker(Sub()
                                        btnEjecutarActualizacion.Visible = True
                                        pbDescarga.Visible = False
                                        ' The message moves to where the hidden progress bar was,
                                        ' so it takes the bar's place.
                                        lbNotificaDescargaActualizacion.Left = pbDescarga.Left
                                        lbNotificaDescargaActualizacion.Text = "La descarga ha finalizado, ya puede ejecutar la actualización"
                                    End Sub))

    End Sub
    Private Sub btnEjecutarActualizacion_Click(sender As Object, e As EventArgs) Handles btnEjecutarActualizacion.Click
        ejecutarActualizacion()
    End Sub
    Private Sub frmPrincipal_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Width / 2 - 411 places an 822-pixel-wide block in the middle: a window 1200 wide gives
        ' 600 - 411 = 189. Me.Width is the outer width, borders included.
        pnActualizacion.Left = Val(Val(Me.Width) / 2) - 411
        pn1.Left = Val(Val(Me.Width) / 2) - 411
        GB4.Left = Val(Val(Me.Width) / 2) - 411
        ' The logo keeps a fixed offset from the window's bottom-right corner: 200 above the
        ' bottom edge and 250 left of the right edge.
        pbNorvanex.Top = Me.Height - 200
        pbNorvanex.Left = Me.Width - 250

    End Sub
    ''' <summary>
    ''' Rebuilds the income tab from scratch for the active user. One 72x72 button is added per
    ''' permission slot whose first comma field is true. Buttons appear in this order: clients (0),
    ''' budgets (1), orders (8), work reports (2), POS (10), delivery notes (3), proformas (9),
    ''' invoices (4), receipts (5), remittances (6), pending (7).
    ''' </summary>
    Public Sub controlesIngresos()
        tpIngresos.Controls.Clear()
        tcControles.TabPages.Add(tpIngresos)
        ' Despite its name, Y is the horizontal position; each button advances it by 75, its width
        ' plus a 3-pixel gap.
        Dim Y As Integer = 3
        ' traducirPermiso returns text whose first comma field is converted implicitly to Boolean,
        ' so that field has to read as a Boolean or a number or the conversion throws.
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 0).Split(",")(0) Then
            Dim btnIngresosClientes As New Button()
            btnIngresosClientes.Size = New Size(72, 72)
            btnIngresosClientes.Location = New Point(Y, 2)
            btnIngresosClientes.BackColor = SystemColors.Control
            btnIngresosClientes.Image = My.Resources.clientes_64
            AddHandler btnIngresosClientes.Click, AddressOf clicbtnIngresosClientes
            tpIngresos.Controls.Add(btnIngresosClientes)
            ' The clients button leaves an extra 15-pixel gap. With clients and budgets allowed,
            ' clients sits at 3, budgets at 93, and the next button at 168.
            Y = Y + 15 : Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 1).Split(",")(0) Then
            Dim btnGestionPresupuestos As New Button()
            btnGestionPresupuestos.Size = New Size(72, 72)
            btnGestionPresupuestos.Location = New Point(Y, 2)
            btnGestionPresupuestos.BackColor = SystemColors.Control
            btnGestionPresupuestos.Image = My.Resources.presupuestos_64
            AddHandler btnGestionPresupuestos.Click, AddressOf clicbtnGestionPresupuestos
            tpIngresos.Controls.Add(btnGestionPresupuestos)
            Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 8).Split(",")(0) Then
            Dim btnIngresosPedidos As New Button()
            btnIngresosPedidos.Size = New Size(72, 72)
            btnIngresosPedidos.Location = New Point(Y, 2)
            btnIngresosPedidos.BackColor = SystemColors.Control
            btnIngresosPedidos.Image = My.Resources.pedidos_64
            AddHandler btnIngresosPedidos.Click, AddressOf clicbtnIngresosPedidos
            tpIngresos.Controls.Add(btnIngresosPedidos)
            Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 2).Split(",")(0) Then
            Dim btnIngresosPartesTrabajo As New Button()
            btnIngresosPartesTrabajo.Size = New Size(72, 72)
            btnIngresosPartesTrabajo.Location = New Point(Y, 2)
            btnIngresosPartesTrabajo.BackColor = SystemColors.Control
            btnIngresosPartesTrabajo.Image = My.Resources.partes_trabajo_64
            AddHandler btnIngresosPartesTrabajo.Click, AddressOf clicbtnIngresosListadoPartesTrabajo
            tpIngresos.Controls.Add(btnIngresosPartesTrabajo)
            Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 10).Split(",")(0) Then
            Dim btnIngresostpv As New Button()
            btnIngresostpv.Size = New Size(72, 72)
            btnIngresostpv.Location = New Point(Y, 2)
            btnIngresostpv.BackColor = SystemColors.Control
            btnIngresostpv.Image = My.Resources.tpv_64
            AddHandler btnIngresostpv.Click, AddressOf clicbtnIngresosTpv
            tpIngresos.Controls.Add(btnIngresostpv)
            Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 3).Split(",")(0) Then
            Dim btnIngresosAlbaranes As New Button()
            btnIngresosAlbaranes.Size = New Size(72, 72)
            btnIngresosAlbaranes.Location = New Point(Y, 2)
            btnIngresosAlbaranes.BackColor = SystemColors.Control
            btnIngresosAlbaranes.Image = My.Resources.albaranes_64
            AddHandler btnIngresosAlbaranes.Click, AddressOf clicbtnIngresosAlbaranes
            tpIngresos.Controls.Add(btnIngresosAlbaranes)
            Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 9).Split(",")(0) Then
            Dim btnIngresosProforma As New Button()
            btnIngresosProforma.Size = New Size(72, 72)
            btnIngresosProforma.Location = New Point(Y, 2)
            btnIngresosProforma.BackColor = SystemColors.Control
            btnIngresosProforma.Image = My.Resources.proformas_64
            AddHandler btnIngresosProforma.Click, AddressOf clicbtnIngresosProforma
            tpIngresos.Controls.Add(btnIngresosProforma)
            Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 4).Split(",")(0) Then
            Dim btnIngresosFacturas As New Button()
            btnIngresosFacturas.Size = New Size(72, 72)
            btnIngresosFacturas.Location = New Point(Y, 2)
            btnIngresosFacturas.BackColor = SystemColors.Control
            btnIngresosFacturas.Image = My.Resources.facturas_64
            AddHandler btnIngresosFacturas.Click, AddressOf clicbtnIngresosFacturas
            tpIngresos.Controls.Add(btnIngresosFacturas)
            Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 5).Split(",")(0) Then
            Dim btnIngresosRecibos As New Button()
            btnIngresosRecibos.Size = New Size(72, 72)
            btnIngresosRecibos.Location = New Point(Y, 2)
            btnIngresosRecibos.BackColor = SystemColors.Control
            btnIngresosRecibos.Image = My.Resources.recibos64
            AddHandler btnIngresosRecibos.Click, AddressOf clicbtnIngresosRecibos
            tpIngresos.Controls.Add(btnIngresosRecibos)
            Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 6).Split(",")(0) Then
            Dim btnGestionRemesas As New Button()
            btnGestionRemesas.Size = New Size(72, 72)
            btnGestionRemesas.Location = New Point(Y, 2)
            btnGestionRemesas.BackColor = SystemColors.Control
            btnGestionRemesas.Image = My.Resources.remesas_64
            AddHandler btnGestionRemesas.Click, AddressOf clicbtnGestionRemesas
            tpIngresos.Controls.Add(btnGestionRemesas)
            Y = Y + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoIngresos"), 7).Split(",")(0) Then
            Dim btnGestionPendientes As New Button()
            btnGestionPendientes.Size = New Size(72, 72)
            btnGestionPendientes.Location = New Point(Y, 2)
            btnGestionPendientes.BackColor = SystemColors.Control
            btnGestionPendientes.Image = My.Resources.pendientes64
            AddHandler btnGestionPendientes.Click, AddressOf clicbtnGestionPendientes
            tpIngresos.Controls.Add(btnGestionPendientes)
        End If

    End Sub
    ''' <summary>
    ''' Work reports; the listing itself checks slot 2 of permisoIngresos, the slot of this button.
    ''' The parts reports of the custom tab keep their own listing.
    ''' </summary>
    Private Sub clicbtnIngresosListadoPartesTrabajo(sender As Object, e As EventArgs)
        ' Activities are loaded before ShowDialog, and notifications are reloaded after the dialog
        ' closes, since the work reports may have changed.
        frmListadoPartesTrabajo.cargarActividades()
        frmListadoPartesTrabajo.ShowDialog()
        cargarNotificaciones()
    End Sub
    Private Sub clicbtnIngresosTpv(sender As Object, e As EventArgs)
        frmEditarTpv.ShowDialog()
        cargarNotificaciones()
    End Sub
    ''' <summary>
    ''' Presets the search type, payment method and situation filters before the receipts listing
    ''' opens, then reloads notifications when it closes.
    ''' </summary>
    Private Sub clicbtnIngresosRecibosContabilidad(sender As Object, e As EventArgs)
        With frmListadoRecibosIngresos_contabilidad
            .txtTipoBusqueda.Text = "contenido"
            .txtFormaPago.Text = "Todas"
            .txtSituacion.Text = "Todos"
            .ShowDialog()
            cargarNotificaciones()
        End With
    End Sub
    ''' <summary>
    ''' The orders listing opens on the current month and the main window's exercise. For example, a
    ''' month name "marzo" in the current culture becomes "Marzo". cargarListado runs after the
    ''' filters are set so the first listing already uses them.
    ''' </summary>
    Private Sub clicbtnIngresosPedidos(sender As Object, e As EventArgs)
        With frmListadoPedidos
            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)
            .udEjercicio.Value = udEjercicio.Value
            .txtTipoBusqueda.Text = "contenido"
            .txtSituacion.Text = "Todos"
            .txtTipoBusqueda.Text = "contenido"
            ' Select runs before ShowDialog, so the search box has focus once the dialog appears.
            Call .txtBuscar.Select()
            .cargarActividades()
            .cargarListado()
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Activities and the list of items are loaded before showing, and nothing is reloaded
    ''' afterwards.
    ''' </summary>
    Private Sub clicbtnGestionPendientes(sender As Object, e As EventArgs)
        With frmListadoPendientes
            .cargarActividades()
            .cargarListaPartidas()
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Notifications are reloaded after the remittances dialog closes.
    ''' </summary>
    Private Sub clicbtnGestionRemesas(sender As Object, e As EventArgs)
        frmListadoRemesas.ShowDialog()
        cargarNotificaciones()
    End Sub

#Region "Menus y barra de herramientas"

    ''' <summary>
    ''' Close raises FormClosing below, where the timer and the idle handler are released.
    ''' </summary>
    Private Sub SalirDeLaAplicaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirDeLaAplicaciónToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Application.Idle is a shared event, so the handler is removed here; otherwise it would keep
    ''' running and keep this form referenced after it closes.
    ''' </summary>
    Private Sub frmPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The tray icon stays in the notification area until it is disposed.
        tmSolicitudesContrato.Stop()
        quitarAvisoWindows()
        RemoveHandler Application.Idle, AddressOf reactivarVentanaSuperior
    End Sub

    ''' <summary>
    ''' Mono enables again the windows that ShowDialog disabled only when the dialog raises
    ''' FormClosed, and a dialog that closes itself with Dispose never does. Once the program is
    ''' idle, the window on top (the last modal dialog still open, or this one) is enabled again.
    ''' </summary>
    Private Sub reactivarVentanaSuperior(sender As Object, e As EventArgs)
        ' OpenForms lists forms in the order they opened, so LastOrDefault finds the most recent
        ' modal one; with none open, If falls back to this form.
        Dim superior As Form = If(Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso Not f.IsDisposed), Me)
        If Not superior.Enabled Then superior.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the menu item and the toolbar button.
    ''' </summary>
    Private Sub DatosComunesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatosComunesToolStripMenuItem.Click, btnDatos.Click
        With frmListadoDatos
            ' An empty destination opens the listing on its own, so a double-click edits the row.
            .lbDestino.Text = ""
            .ShowDialog()
        End With
    End Sub

    Private Sub ClientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientesToolStripMenuItem.Click
        clicbtnIngresosClientes()
    End Sub

    Private Sub ProveedoresAcreedoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProveedoresAcreedoresToolStripMenuItem.Click
        listadoProveedores()
    End Sub

    ''' <summary>
    ''' Shared by the menu item and the change-company button; the listing opens on active companies
    ''' only.
    ''' </summary>
    Private Sub EmpresasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmpresasToolStripMenuItem.Click, btnCambiarEmpresa.Click
        With frmListadoEmpresas
            .lbdestino.Text = "principal"
            .txtEstado.Text = "Activas"
            .ShowDialog()
        End With
        ' The listing may have changed the company in control, so it is read again.
        RWCONTROL = consultar("SELECT * FROM control").Rows(0)
        cargarEmpresa()
    End Sub

    ''' <summary>
    ''' Edits the company whose id is in lbId. The roads and countries lists are loaded before
    ''' cargardatos, and cargarEmpresa afterwards shows any change in the main window.
    ''' </summary>
    Private Sub btnEmpresas_Click(sender As Object, e As EventArgs) Handles btnEmpresas.Click
        With frmEditarEmpresa
            .cargarVias()
            .cargarPaises()
            .lbid.Text = lbId.Text
            .cargardatos()
            .Text = "Modificar Empresa"
            .ShowDialog()
        End With
        cargarEmpresa()
    End Sub

    Private Sub btnProductos_Click(sender As Object, e As EventArgs) Handles btnProductos.Click
        With frmListaProductos
            .lbDestino.Text = "principal"
            ' Only the catalogue tabs the company uses are shown, for example "tpServicios,tpMateriales".
            Dim tabs As New List(Of String)
            ' Each company flag is converted implicitly to Boolean; with none set, tabActivos
            ' receives an empty string.
            If RWEMPRESA("almServicios") Then tabs.Add("tpServicios")
            If RWEMPRESA("almMateriales") Then tabs.Add("tpMateriales")
            If RWEMPRESA("almMaquinaria") Then tabs.Add("tpMaquinaria")
            .tabActivos(String.Join(",", tabs))
            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    Private Sub btnPlanGeneralContable_Click(sender As Object, e As EventArgs) Handles btnPlanGeneralContable.Click
        With frmListadoPlanGeneralContable
            .lbdestino.Text = "principal"
            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Licence 18 shows the tax-request button and passes the company's sii flag. Licence 73 shows
    ''' that button but hides the income, expense and investment-goods buttons. Other licences leave
    ''' the dialog as it is.
    ''' </summary>
    Private Sub ImformesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImformesToolStripMenuItem.Click
        With frmListadoLibros
            Select Case IDLICENCIA
                Case 18
                    .btnRequerimientoAeat.Visible = True
                    .sii = RWEMPRESA("sii")
                Case 73
                    .btnRequerimientoAeat.Visible = True
                    .btnIngresos.Visible = False
                    .btnGastos.Visible = False
                    .btnFacturasBienesInversion.Visible = False
            End Select
            .udEjercicio.Value = udEjercicio.Value
            .cargarActividades()
            .filtradoMes = ""
            ' The exercise bounds are built as text; exercise 2024 gives "2024-01-01" to
            ' "2024-12-31", with an empty month filter.
            .filtradoFechaDesde = udEjercicio.Value & "-01-01"
            .filtradoFechaHasta = udEjercicio.Value & "-12-31"
            .ShowDialog()
        End With
    End Sub

    Private Sub tsmiUsuarios_Click(sender As Object, e As EventArgs) Handles tsmiUsuarios.Click
        With frmListaUsuarios
            .lbDestino.Text = "principal"
            .ShowDialog()
        End With
        ' The company is reloaded because the user list may have changed what the active user's
        ' session shows.
        cargarEmpresa()
    End Sub

    Private Sub VideosInteresantesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VideosInteresantesToolStripMenuItem.Click
        With frmVideosInteresantes
            .cargarDatos()
            .ShowDialog()
        End With
    End Sub

    Private Sub PublicacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PublicacionesToolStripMenuItem.Click
        frmPublicaciones.ShowDialog()
    End Sub

    Private Sub CopiaDeSeguridadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopiaDeSeguridadToolStripMenuItem.Click
        frmCopiaSeguridad.ShowDialog()
    End Sub

    Private Sub CertificadosElectronicosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CertificadosElectronicosToolStripMenuItem.Click
        With frmCertificadosElectronicos
            .cargarDatos()
            .ShowDialog()
        End With
    End Sub

    Private Sub btnComprobarImpuestos_Click(sender As Object, e As EventArgs) Handles btnComprobarImpuestos.Click
        frmComprobarImpuestos.ShowDialog()
        cargarNotificaciones()
    End Sub

    Private Sub IVAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IVAToolStripMenuItem.Click
        frmListadoIvas.ShowDialog()
    End Sub

    Private Sub mnConexiones_Click(sender As Object, e As EventArgs) Handles mnConexiones.Click
        frmEditarConexion.ShowDialog()
    End Sub

    Private Sub mnOpciones_Click(sender As Object, e As EventArgs) Handles mnOpciones.Click
        frmOpciones.ShowDialog()
    End Sub

    Private Sub TutorialesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TutorialesToolStripMenuItem.Click, btnAyuda.Click
        With frmTutoriales
            .cargarDatos()
            .ShowDialog()
        End With
    End Sub

    Private Sub LicenciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LicenciaToolStripMenuItem.Click
        frmLicencia.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shared by the split button and its two items; only the mailbox item opens the dialog on
    ''' "Buzón".
    ''' </summary>
    Private Sub btnArchivo_ButtonClick(sender As Object, e As EventArgs) Handles btnArchivo.ButtonClick, btnArchivoArchivo.Click, btnArchivoBuzon.Click
        With frmArchivo
            ' Choosing the folder in the combo loads its files through cargarBuzon.
            .txtOrigen.Text = If(sender Is btnArchivoBuzon, "Buzón", "Archivo")
            .ShowDialog()
        End With
    End Sub

    Private Sub btnWhatsapp_Click(sender As Object, e As EventArgs) Handles btnWhatsapp.Click
        frmWhatsapp.ShowDialog()
    End Sub

    ''' <summary>
    ''' A new task has nothing done yet, so the done check box is hidden; notifications are reloaded
    ''' so the task appears in the list.
    ''' </summary>
    Private Sub btnAñadirCita_Click(sender As Object, e As EventArgs) Handles btnAñadirCita.Click
        With frmEditarTarea
            .Text = "Nueva tarea"
            .chRealizada.Visible = False
            .ShowDialog()
        End With
        cargarNotificaciones()
    End Sub

    ''' <summary>
    ''' La cita elegida se modifica como al hacer doble clic en ella, en frmEditarTarea.
    ''' </summary>
    Private Sub btnModificarCita_Click(sender As Object, e As EventArgs) Handles btnModificarCita.Click
        If lvNotificaciones.SelectedItems.Count = 0 Then Exit Sub
        lvNotificaciones_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' In a task row, the item text holds the kind and the fourth column holds the id used by the
    ''' delete.
    ''' </summary>
    Private Sub btnEliminarCita_Click(sender As Object, e As EventArgs) Handles btnEliminarCita.Click
        If lvNotificaciones.SelectedItems.Count = 0 Then Exit Sub
        Dim cita As ListViewItem = lvNotificaciones.SelectedItems(0)
        ' Nothing is deleted unless the user answers Yes.
        If MsgBox("¿Seguro que desea eliminar la cita seleccionada?", vbQuestion + vbYesNo, "Pregunta") = MsgBoxResult.Yes Then
            ' Las citas "tarea" están en la base de la empresa y las "tareacomun" en la común.
            execSql("DELETE FROM tareas WHERE id=@p0", If(cita.Text = "tarea", bdEmpresaServer, bdComunServer), cita.SubItems(3).Text)
            cargarNotificaciones()
        End If
    End Sub

    ''' <summary>
    ''' Only task rows ("tarea" or "tareacomun") can be edited or deleted here, so any other
    ''' selection, or none, disables both buttons.
    ''' </summary>
    Private Sub lvNotificaciones_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvNotificaciones.SelectedIndexChanged
        Dim esCita As Boolean = lvNotificaciones.SelectedItems.Count > 0 AndAlso (lvNotificaciones.SelectedItems(0).Text = "tarea" OrElse lvNotificaciones.SelectedItems(0).Text = "tareacomun")
        btnModificarCita.Enabled = esCita
        btnEliminarCita.Enabled = esCita
    End Sub

    Private Sub btnProgramaciones_Click(sender As Object, e As EventArgs) Handles btnProgramaciones.Click
        modProgramaciones.programar()
    End Sub

    ''' <summary>
    ''' Los chats son los contactos que escriben, tal como los lista frmWhatsapp.
    ''' </summary>
    Private Sub tm500_Tick(sender As Object, e As EventArgs) Handles tm500.Tick
        ' Runs on every tick of tm500; the count of distinct senders with client messages in the
        ' common database gives, for example, "3 chats".
        btnWhatsapp.Text = consultar("SELECT COUNT(DISTINCT wa_id) FROM mensajes_whatsapp WHERE origen = 'cliente'", bdComunServer).Rows(0)(0) & " chats"
    End Sub

    ''' <summary>
    ''' The notification list as shown, one column per list column, for the notifications report.
    ''' </summary>
    Private Function tablaNotificaciones() As DataTable
        ' Columns take their header text as names; two headers with the same text would make
        ' Columns.Add throw.
        Dim tabla As New DataTable("notificaciones")
        For Each columna As ColumnHeader In lvNotificaciones.Columns
            tabla.Columns.Add(columna.Text)
        Next
        For Each item As ListViewItem In lvNotificaciones.Items
            ' Take drops subitems beyond the column count; a row with fewer subitems leaves the
            ' remaining columns empty.
            tabla.Rows.Add(item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Take(tabla.Columns.Count).Select(Function(s) CObj(s.Text)).ToArray())
        Next
        Return tabla
    End Function

    Private Sub btnImprimirNotificaciones_Click(sender As Object, e As EventArgs) Handles btnImprimirNotificaciones.Click
        imprimirNotificaciones(tablaNotificaciones(), fecha)
    End Sub

    Private Sub btnPdfNotificaciones_Click(sender As Object, e As EventArgs) Handles btnPdfNotificaciones.Click
        ' The PDF is written only if the user confirms a file name in the save dialog.
        If sfdPdf.ShowDialog() = DialogResult.OK Then
            pdfNotificaciones(tablaNotificaciones(), fecha, sfdPdf.FileName)
        End If
    End Sub

    Private Sub udAntelacionNotificaciones_ValueChanged(sender As Object, e As EventArgs) Handles udAntelacionNotificaciones.ValueChanged
        ' Only user edits are stored: the values set while building the window and loading the
        ' company come from control already. cargarEmpresa reads the lead days back from there.
        If Not udAntelacionNotificaciones.Focused Then Exit Sub
        ' The value is passed as a parameter to the ? placeholder, as a whole number, and the list
        ' is reloaded with the new lead days.
        modConexionApp.execSql("UPDATE control SET antelacionnotificaciones=?", CInt(udAntelacionNotificaciones.Value))
        cargarNotificaciones()
    End Sub

    Private Sub udEjercicio_ValueChanged(sender As Object, e As EventArgs) Handles udEjercicio.ValueChanged
        ' Load starts on the exercise stored in control. The designer's and Load's own values are
        ' not stored, or the designer's would overwrite the stored one before Load reads it.
        If Not udEjercicio.Focused Then Exit Sub
        ' Stores the exercise in control so the next Load starts on it.
        modConexionApp.execSql("UPDATE control SET ejercicio=?", CInt(udEjercicio.Value))
    End Sub

    ''' <summary>
    ''' Shortcuts to the electronic offices of the tax agency and the social security.
    ''' </summary>
    Private Sub accesoDirecto_Click(sender As Object, e As EventArgs) Handles SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem.Click, CertificadosTributariosIAEToolStripMenuItem.Click, CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem.Click, RegistroDeApoderamientosToolStripMenuItem.Click, SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem.Click
        ' Select Case True takes the first case whose condition holds; senders are compared by
        ' reference to the menu items.
        Select Case True
            Case sender Is RegistroDeApoderamientosToolStripMenuItem
                AbrirConShell("https://sede.agenciatributaria.gob.es/Sede/procedimientoini/GC03.shtml")
            Case sender Is SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem
                AbrirConShell("https://portal.seg-social.gob.es/wps/portal/importass/importass/tramites/certificadoCorrienteObligaciones")
            Case Else
                ' The three tax certificates are requested from the same service, which asks for the kind.
                AbrirConShell("https://www1.agenciatributaria.gob.es/wlpl/EMCE-JDIT/ECOTInternetCiudadanosServlet")
        End Select
    End Sub

#End Region

End Class
