' Builds the button strips of the expenses, HR and comerciales tabs from the active user's
' permission strings, and drives the bell and tray alerts for pending contract requests. Each
' controles* method clears its tab page, adds it to tcControles and places 72×72 buttons left to
' right at y=2, moving an x offset 75 per button and 15 more between groups. Most click handlers
' open a listing modally, often after copying the main form's udEjercicio year into it, and many
' then call cargarNotificaciones. iniciarCampanaSolicitudes creates the bell and starts
' tmSolicitudesContrato, whose ticks call actualizarCampanaSolicitudes. A new pending request
' raises a balloon through avisarSolicitudes, and clicking the bell or the balloon goes through
' traerYAbrirSolicitudes to abrirSolicitudesAsesoria, which may switch the active company before
' calling tramitar.
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Private Sub controlesGastos()
        ' Clearing first means a repeat call rebuilds the strip instead of stacking a second set
        ' of buttons. The first comma-separated part of each traducirPermiso slot is converted to
        ' Boolean to decide whether a button appears.
        tpGastos.Controls.Clear()
        tcControles.TabPages.Add(tpGastos)
        Dim posicionBoton As Integer = 3
        If traducirPermiso(CStr(RWUSUARIOACTIVO!permisoGastos), 0).Split(",")(0) Then
            Dim btnGastosProveedores As New Button
            btnGastosProveedores.Size = New Size(72, 72)
            btnGastosProveedores.Location = New Point(posicionBoton, 2)
            btnGastosProveedores.BackColor = SystemColors.Control
            btnGastosProveedores.Image = My.Resources.proveedores_64
            AddHandler btnGastosProveedores.Click, AddressOf clicbtnGastosProveedores
            tpGastos.Controls.Add(btnGastosProveedores)
            ' The extra 15 pixels leave a gap after the suppliers button. With every slot granted,
            ' the buttons sit at x = 3, 93, 168 and 243. Without slot 0 the purchases button
            ' starts at 78.
            posicionBoton += 15
        End If
        If traducirPermiso(CStr(RWUSUARIOACTIVO!permisoGastos), 1).Split(",")(0) Then
            posicionBoton += 75
            Dim btnGastosCompras As New Button
            btnGastosCompras.Size = New Size(72, 72)
            btnGastosCompras.Location = New Point(posicionBoton, 2)
            btnGastosCompras.BackColor = SystemColors.Control
            btnGastosCompras.Image = My.Resources.compras_64
            AddHandler btnGastosCompras.Click, AddressOf clicbtnGastosCompras
            tpGastos.Controls.Add(btnGastosCompras)
        End If
        ' This tests slot 1 again, the same slot as the purchases button above, so the invoices
        ' button appears exactly when purchases does.
        If traducirPermiso(CStr(RWUSUARIOACTIVO!permisoGastos), 1).Split(",")(0) Then
            posicionBoton += 75
            Dim btnGastosFacturas As New Button
            btnGastosFacturas.Size = New Size(72, 72)
            btnGastosFacturas.Location = New Point(posicionBoton, 2)
            btnGastosFacturas.BackColor = SystemColors.Control
            btnGastosFacturas.Image = My.Resources.gastos1_64
            AddHandler btnGastosFacturas.Click, AddressOf clicbtnGastosFacturas
            tpGastos.Controls.Add(btnGastosFacturas)
        End If
        If traducirPermiso(CStr(RWUSUARIOACTIVO!permisoGastos), 2).Split(",")(0) Then
            posicionBoton += 75
            Dim btnSoporteContGastosRecibos As New Button
            btnSoporteContGastosRecibos.Size = New Size(72, 72)
            btnSoporteContGastosRecibos.Location = New Point(posicionBoton, 2)
            btnSoporteContGastosRecibos.BackColor = SystemColors.Control
            btnSoporteContGastosRecibos.Image = My.Resources.recibo_gastos_64
            AddHandler btnSoporteContGastosRecibos.Click, AddressOf clicbtnGastosRecibos
            tpGastos.Controls.Add(btnSoporteContGastosRecibos)
        End If
    End Sub

    Private Sub clicbtnGastosCompras(sender As Object, e As EventArgs)
        ' frmListadoCompras is used through its default instance, so it carries the main form's
        ' exercise year into the listing before it opens.
        With frmListadoCompras
            .udEjercicio.Value = udEjercicio.Value
            .ShowDialog()
        End With
        ' cargarNotificaciones runs only after the modal listing has closed.
        cargarNotificaciones()
    End Sub

    ''' <summary>
    ''' Purchase receipts; the listing itself checks slot 2 of permisoGastos, the slot of this button.
    ''' </summary>
    Private Sub clicbtnGastosRecibos(sender As Object, e As EventArgs)
        frmListadoRecibosCompra.ShowDialog()
        cargarNotificaciones()
    End Sub

    Private Sub controlesRrhh()
        tpRrhh.Controls.Clear()
        tcControles.TabPages.Add(tpRrhh)
        Dim posicionBoton As Integer = 3
        ' The workers button has no permission check and always takes x=3. The jornada, payroll
        ' and receipts groups that follow each depend on their own permisoRrhh slot.
        Dim btnRrhhObreros As New Button
        btnRrhhObreros.Size = New Size(72, 72)
        btnRrhhObreros.Location = New Point(posicionBoton, 2)
        btnRrhhObreros.BackColor = SystemColors.Control
        btnRrhhObreros.Image = My.Resources.obreros64
        AddHandler btnRrhhObreros.Click, AddressOf clicbtnRrhhObreros
        tpRrhh.Controls.Add(btnRrhhObreros)
        posicionBoton += 15
        If traducirPermiso(CStr(RWUSUARIOACTIVO!permisoRrhh), 0).Split(",")(0) Then
            posicionBoton += 75
            Dim btnRrhhJornadaTrajadores As New Button
            btnRrhhJornadaTrajadores.Size = New Size(72, 72)
            btnRrhhJornadaTrajadores.Location = New Point(posicionBoton, 2)
            btnRrhhJornadaTrajadores.BackColor = SystemColors.Control
            btnRrhhJornadaTrajadores.Image = My.Resources.jornadas_64
            AddHandler btnRrhhJornadaTrajadores.Click, AddressOf clicbtnRrhhJornadaTrajadores
            tpRrhh.Controls.Add(btnRrhhJornadaTrajadores)
        End If
        If traducirPermiso(CStr(RWUSUARIOACTIVO!permisoRrhh), 3).Split(",")(0) Then
            posicionBoton += 75
            Dim btnRrhhJornada As New Button
            btnRrhhJornada.Size = New Size(72, 72)
            btnRrhhJornada.Location = New Point(posicionBoton, 2)
            btnRrhhJornada.BackColor = SystemColors.Control
            btnRrhhJornada.Image = My.Resources.jornada_64
            AddHandler btnRrhhJornada.Click, AddressOf clicbtnRrhhJornada
            tpRrhh.Controls.Add(btnRrhhJornada)
        End If
        ' Group gap before payroll. With every slot granted the positions are 3, 93, 168, then 258
        ' and 333 for the two payroll buttons, 408 for receipts, 498 for payments and 588 for the
        ' contract-request button.
        posicionBoton += 15
        ' The split result is kept because slot 1 gates both the payroll pair here and the
        ' asesoría block further down.
        Dim permiso1 = traducirPermiso(CStr(RWUSUARIOACTIVO!permisoRrhh), 1).Split(",")
        If permiso1(0) Then
            posicionBoton += 75
            Dim btnRrhhNominasVisor As New Button
            btnRrhhNominasVisor.Size = New Size(72, 72)
            btnRrhhNominasVisor.Location = New Point(posicionBoton, 2)
            btnRrhhNominasVisor.BackColor = SystemColors.Control
            btnRrhhNominasVisor.Image = My.Resources.nominas64
            AddHandler btnRrhhNominasVisor.Click, AddressOf clicbtnRrhhNominasVisor
            tpRrhh.Controls.Add(btnRrhhNominasVisor)
            posicionBoton += 75
            Dim btnRrhhNominas As New Button
            btnRrhhNominas.Size = New Size(72, 72)
            btnRrhhNominas.Location = New Point(posicionBoton, 2)
            btnRrhhNominas.BackColor = SystemColors.Control
            btnRrhhNominas.Image = My.Resources.nominas64
            AddHandler btnRrhhNominas.Click, AddressOf clicbtnRrhhNominas
            tpRrhh.Controls.Add(btnRrhhNominas)
        End If


        If traducirPermiso(CStr(RWUSUARIOACTIVO!permisoRrhh), 2).Split(",")(0) Then
            posicionBoton += 75
            Dim btnRrhhRecibos As New Button
            btnRrhhRecibos.Size = New Size(72, 72)
            btnRrhhRecibos.Location = New Point(posicionBoton, 2)
            btnRrhhRecibos.BackColor = SystemColors.Control
            btnRrhhRecibos.Image = My.Resources.recibos1_64
            AddHandler btnRrhhRecibos.Click, AddressOf clicbtnRrhhRecibos
            tpRrhh.Controls.Add(btnRrhhRecibos)
            ' Receipts and payments come from the same slot 2, but payments is set 15 pixels
            ' further right inside that group.
            posicionBoton += 15
            posicionBoton += 75
            Dim btnRrhhPagos As New Button
            btnRrhhPagos.Size = New Size(72, 72)
            btnRrhhPagos.Location = New Point(posicionBoton, 2)
            btnRrhhPagos.BackColor = SystemColors.Control
            btnRrhhPagos.Image = My.Resources.remesasrrhh_64
            AddHandler btnRrhhPagos.Click, AddressOf clicbtnRrhhRemesas
            tpRrhh.Controls.Add(btnRrhhPagos)
        End If

        ' The contract-request button is always added, after one more group gap, whatever
        ' permisoRrhh grants.
        posicionBoton += 15
        posicionBoton += 75
        Dim btnSolicitarContrato As New Button()
        With btnSolicitarContrato
            .Size = New Size(72, 72)
            .Location = New Point(posicionBoton, 2)
            .BackColor = SystemColors.Control
            .Image = modAsesoriaUI.IconoAsesoria("solicitud")
            ' If IconoAsesoria returns Nothing for the key, the button shows its caption as text
            ' so it is never blank.
            If .Image Is Nothing Then
                .Text = "Solicitar contrato"
            End If
            AddHandler .Click, AddressOf clicbtnSolicitarContrato
        End With
        Dim ttSolicitarContrato As New ToolTip()
        ttSolicitarContrato.SetToolTip(btnSolicitarContrato, "Solicitar a la asesoría el contrato de un trabajador")
        tpRrhh.Controls.Add(btnSolicitarContrato)

        ' Bloque asesoría de la pestaña RRHH, solo para la licencia 18.
        If IDLICENCIA = 18 AndAlso permiso1(0) Then
            posicionBoton += 15

            Dim ttAsesoria As New ToolTip()
            ' Each tuple holds an icon key for IconoAsesoria, a label used both as tooltip and as
            ' fallback text, and the click handler. Adding an action here adds a button without
            ' further layout code.
            Dim accionesAsesoria As (String, String, EventHandler)() = {
                ("contratos", "Contratos de trabajo", AddressOf clicbtnAsesoriaContratos),
                ("calcular", "Calcular nóminas del mes", AddressOf clicbtnAsesoriaCalculo),
                ("bajas", "Bajas por incapacidad temporal", AddressOf clicbtnAsesoriaIT),
                ("conceptos", "Conceptos salariales", AddressOf clicbtnAsesoriaConceptos),
                ("convenios", "Convenios colectivos", AddressOf clicbtnAsesoriaConvenios),
                ("parametros", "Parámetros laborales", AddressOf clicbtnAsesoriaParametros),
                ("finiquitos", "Finiquitos y despidos", AddressOf clicbtnAsesoriaFiniquitos),
                ("avisos", "Avisos y plazos laborales", AddressOf clicbtnAsesoriaAvisos),
                ("seguros", "Resumen de seguros sociales", AddressOf clicbtnAsesoriaCotizacion),
                ("boe", "Vigilancia de convenios en el BOE", AddressOf clicbtnAsesoriaBoe),
                ("anual", "Resumen anual y certificados de retenciones", AddressOf clicbtnAsesoriaAnual)
            }
            ' With every slot granted, the block starts at 588 + 15 = 603, so the first of the
            ' eleven buttons sits at 678 and the last at 678 + 10 × 75 = 1428.
            For Each accionAsesoria In accionesAsesoria
                posicionBoton += 75
                Dim btnAsesoria As New Button()
                With btnAsesoria
                    .Size = New Size(72, 72)
                    .Location = New Point(posicionBoton, 2)
                    .BackColor = SystemColors.Control
                    .Image = modAsesoriaUI.IconoAsesoria(accionAsesoria.Item1)
                    If .Image Is Nothing Then
                        .Text = accionAsesoria.Item2
                    End If
                    ' The handler comes from the tuple, so each button wires to its own form
                    ' through a delegate rather than a fixed AddressOf.
                    AddHandler .Click, accionAsesoria.Item3
                End With
                ' All asesoría buttons share the single ToolTip created above.
                ttAsesoria.SetToolTip(btnAsesoria, accionAsesoria.Item2)
                tpRrhh.Controls.Add(btnAsesoria)
            Next
        End If
    End Sub

    Private Sub clicbtnSolicitarContrato(sender As Object, e As EventArgs)
        ' A new form is created for each click and disposed when the Using block ends, so no state
        ' carries over between openings.
        Using frm As New frmSolicitudContrato
            frm.ShowDialog()
        End Using
        cargarNotificaciones()
    End Sub
    Private Sub abrirSolicitudesCliente()
        Using frm As New frmSolicitudContrato
            ' consultarSolicitudes is hooked to Shown, so it runs once the dialog is on screen
            ' rather than before ShowDialog starts its modal loop.
            AddHandler frm.Shown, Sub() frm.consultarSolicitudes()
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub iniciarCampanaSolicitudes()
        ' The bell is created only once. Later calls just show it again, refresh it and restart
        ' the timer.
        If campanaSolicitudes Is Nothing Then
            ' Anchoring to the top and right keeps the bell 12 pixels from the right edge, just
            ' under ToolStrip1, as the form is resized.
            campanaSolicitudes = New BotonCampana() With {.Anchor = AnchorStyles.Top Or AnchorStyles.Right}
            campanaSolicitudes.Location = New Point(Me.ClientSize.Width - campanaSolicitudes.Width - 12,
                                                    ToolStrip1.Bottom + 10)
            AddHandler campanaSolicitudes.Click, Sub() traerYAbrirSolicitudes()
            Me.Controls.Add(campanaSolicitudes)
            ' BringToFront keeps the bell above any controls it overlaps.
            campanaSolicitudes.BringToFront()
        End If
        campanaSolicitudes.Visible = True
        ' The immediate refresh fills the count at once instead of waiting for the first tick.
        actualizarCampanaSolicitudes()
        tmSolicitudesContrato.Start()
    End Sub

    Private Sub tmSolicitudesContrato_Tick(sender As Object, e As EventArgs) Handles tmSolicitudesContrato.Tick
        actualizarCampanaSolicitudes()
    End Sub

    ''' <summary>
    ''' Puts the pending count on the bell and announces the newest pending request once, when its
    ''' id is above the last one announced.
    ''' </summary>
    Private Sub actualizarCampanaSolicitudes()
        ' consultandoCampana keeps a second refresh from starting while one is running, for
        ' example from a tick during abrirSolicitudesAsesoria. Finally clears it even when a query
        ' throws, so one failure never blocks later ticks.
        If campanaSolicitudes Is Nothing OrElse consultandoCampana Then Exit Sub
        consultandoCampana = True
        Try
            campanaSolicitudes.Pendientes = contarPendientesAsesoria()
            Dim ultima As DataRow = ultimaPendienteAsesoria()
            ' ultimaSolicitudAvisada makes each request announce once. If 40 was the last
            ' announced and the newest pending id is 41, the request is announced and 41 is
            ' stored. On the next tick, 41 is not above 41, so nothing is repeated.
            If ultima IsNot Nothing AndAlso CInt(ultima("id")) > ultimaSolicitudAvisada Then
                ultimaSolicitudAvisada = CInt(ultima("id"))
                avisarSolicitudes("Nueva solicitud de contrato", ultima("empresa") & ": " & DescripcionCorta(ultima))
            End If
        Catch ex As Exception
            ' A failed query leaves the bell as it was until the next tick.
        Finally
            consultandoCampana = False
        End Try
    End Sub

    Private Sub avisarSolicitudes(titulo As String, texto As String)
        Try
            Media.SystemSounds.Exclamation.Play()
            ' The tray icon is made on the first alert. Clicking the balloon opens the requests,
            ' and clicking the icon itself removes it through quitarAvisoWindows.
            If avisoWindows Is Nothing Then
                avisoWindows = New NotifyIcon() With {.Icon = Me.Icon, .Text = "ElreLix - Solicitudes de contrato"}
                AddHandler avisoWindows.BalloonTipClicked, Sub() traerYAbrirSolicitudes()
                AddHandler avisoWindows.MouseClick, Sub() quitarAvisoWindows()
            End If
            avisoWindows.Visible = True
            ' The balloon's timeout is given in milliseconds, so it asks to stay for 15 seconds.
            avisoWindows.ShowBalloonTip(15000, titulo, texto, ToolTipIcon.Info)
            ' The taskbar flashes only when none of the application's forms is active, meaning the
            ' user is working in another program.
            If Form.ActiveForm Is Nothing Then
                Dim fi As New FLASHWINFO()
                fi.hwnd = Me.Handle
                ' In FlashWindowEx, &HF sets both caption and taskbar flashing and keeps it going
                ' until the window comes to the foreground. A count of 0 and a timeout of 0 leave
                ' the flash rate at its default.
                fi.dwFlags = &HF
                fi.uCount = 0
                fi.dwTimeout = 0
                ' FlashWindowEx requires cbSize to hold the marshalled size of the structure.
                fi.cbSize = CType(System.Runtime.InteropServices.Marshal.SizeOf(fi), UInteger)
                FlashWindowEx(fi)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub traerYAbrirSolicitudes()
        ' A minimized window comes back maximized, not to its earlier size.
        If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Maximized
        Activate()
        ' The check keeps repeated bell or balloon clicks from opening a second requests dialog
        ' over one already open.
        If Not Application.OpenForms.OfType(Of frmSolicitudesContratoAsesoria)().Any() Then
            abrirSolicitudesAsesoria()
        End If
    End Sub

    Private Sub quitarAvisoWindows()
        If Not avisoWindows Is Nothing Then
            ' The icon is hidden before it is disposed so it leaves the tray at once. Setting it
            ' to Nothing makes the next alert create a fresh one.
            avisoWindows.Visible = False
            avisoWindows.Dispose()
            avisoWindows = Nothing
        End If
    End Sub

    Private Sub abrirSolicitudesAsesoria()
        Dim pendienteATramitar As Integer = 0
        Dim empresaDestino As Integer = 0
        Using frm As New frmSolicitudesContratoAsesoria
            frm.ShowDialog()
            ' Both results are read inside the Using block, before the form is disposed. A zero in
            ' either one means nothing was chosen to process.
            pendienteATramitar = frm.SolicitudATramitar
            empresaDestino = frm.EmpresaATramitar
        End Using
        If Not pendienteATramitar = 0 AndAlso Not empresaDestino = 0 Then
            ' When the request belongs to another company, that company is made active in the
            ' control table and RWCONTROL is reloaded. tramitar then runs only after cargarEmpresa
            ' has loaded empresaDestino. For license 18, notificarIncidencias runs first, while
            ' the old company is still active.
            If Not empresaDestino = IDEMPRESAACTIVA Then
                If IDLICENCIA = 18 Then notificarIncidencias()
                execSql("UPDATE control SET idempresa=" & empresaDestino)
                RWCONTROL = consultar("SELECT * FROM control").Rows(0)
                cargarEmpresa()
            End If
            tramitar(pendienteATramitar)
        End If
        ' The bell and notifications are refreshed whether or not anything was processed.
        actualizarCampanaSolicitudes()
        cargarNotificaciones()
    End Sub

    ''' <summary>
    ''' Each clicbtnAsesoria handler opens a fresh dialog inside Using. Of these, only the
    ''' calculation and settlement handlers call cargarNotificaciones afterwards.
    ''' </summary>
    Private Sub clicbtnAsesoriaContratos(sender As Object, e As EventArgs)
        Using frm As New frmContratosLaborales(0)
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub clicbtnAsesoriaCalculo(sender As Object, e As EventArgs)
        Using frm As New frmCalculoNominas
            frm.ShowDialog()
        End Using
        cargarNotificaciones()
    End Sub

    Private Sub clicbtnAsesoriaIT(sender As Object, e As EventArgs)
        Using frm As New frmProcesosIT
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub clicbtnAsesoriaConceptos(sender As Object, e As EventArgs)
        Using frm As New frmConceptosSalariales
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub clicbtnAsesoriaConvenios(sender As Object, e As EventArgs)
        Using frm As New frmConveniosLaborales
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub clicbtnAsesoriaParametros(sender As Object, e As EventArgs)
        Using frm As New frmParametrosLaborales
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub clicbtnAsesoriaFiniquitos(sender As Object, e As EventArgs)
        Using frm As New frmFiniquitos
            frm.ShowDialog()
        End Using
        cargarNotificaciones()
    End Sub

    Private Sub clicbtnAsesoriaAvisos(sender As Object, e As EventArgs)
        Using frm As New frmAvisosLaborales
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub clicbtnAsesoriaCotizacion(sender As Object, e As EventArgs)
        Using frm As New frmResumenCotizacion
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub clicbtnAsesoriaAnual(sender As Object, e As EventArgs)
        Using frm As New frmResumenAnualLaboral
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub clicbtnAsesoriaBoe(sender As Object, e As EventArgs)
        Using frm As New frmVigilanciaConvenios
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub clicbtnRrhhRemesas(sender As Object, e As EventArgs)
        ' The default instance is reused across openings. Closing a dialog shown with ShowDialog
        ' hides it but does not dispose it.
        frmListadoRemesasNominas.ShowDialog()
        cargarNotificaciones()
    End Sub

    Private Sub clicbtnRrhhJornadaTrajadores(sender As Object, e As EventArgs)
        With frmCuadranteJornadas
            ' The year has to be set before cargarDatos so that the loaded data match the main
            ' form's exercise.
            .udEjercicio.Value = udEjercicio.Value
            .cargarDatos()
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnRrhhJornada(sender As Object, e As EventArgs)
        With frmListadoJornadasTrabajadores
            ' Unlike the other listings, this one uses the current calendar year rather than the
            ' main form's udEjercicio.
            .udEjercicio.Value = Date.Now.Year
            .cargarListado()
            .ShowDialog()
        End With
    End Sub


    Private Sub controlesComerciales()
        tpComerciales.Controls.Clear()
        tcControles.TabPages.Add(tpComerciales)
        ' All three comerciales buttons are shown without any permission check, at x = 3, 93 and
        ' 168.
        Dim posicionBoton As Integer = 3
        Dim btnRrhhComerciales As New Button
        btnRrhhComerciales.Size = New Size(72, 72)
        btnRrhhComerciales.Location = New Point(posicionBoton, 2)
        btnRrhhComerciales.BackColor = SystemColors.Control
        btnRrhhComerciales.Image = My.Resources.comerciales_64
        AddHandler btnRrhhComerciales.Click, AddressOf clicbtnRrhhComerciales
        tpComerciales.Controls.Add(btnRrhhComerciales)
        posicionBoton += 15
        posicionBoton += 75
        Dim btnRrhhcomisiones As New Button
        btnRrhhcomisiones.Size = New Size(72, 72)
        btnRrhhcomisiones.Location = New Point(posicionBoton, 2)
        btnRrhhcomisiones.BackColor = SystemColors.Control
        btnRrhhcomisiones.Image = My.Resources.comisiones_64
        AddHandler btnRrhhcomisiones.Click, AddressOf clicBtnRrhhComisiones
        tpComerciales.Controls.Add(btnRrhhcomisiones)
        posicionBoton += 75
        Dim btnRrhhFacturas As New Button
        btnRrhhFacturas.Size = New Size(72, 72)
        btnRrhhFacturas.Location = New Point(posicionBoton, 2)
        btnRrhhFacturas.BackColor = SystemColors.Control
        btnRrhhFacturas.Image = My.Resources.facturasComerciales_64
        AddHandler btnRrhhFacturas.Click, AddressOf clicbtnRrhhFacturas
        tpComerciales.Controls.Add(btnRrhhFacturas)
    End Sub

    Private Sub clicbtnRrhhFacturas(sender As Object, e As EventArgs)
        With frmListadoFacturaComerciales
            .udEjercicio.Value = udEjercicio.Value
            ' Both range labels get the exercise as a suffix, so an exercise N reads "/N", and
            ' this happens before cargarListado runs.
            .lbDesdeEjercicio.Text = "/" & udEjercicio.Value
            .lbHastaEjercicio.Text = "/" & udEjercicio.Value
            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    Private Sub clicBtnRrhhComisiones(sender As Object, e As EventArgs)
        With frmListadoComisionesComerciales
            .txtSituacion.Text = "Todos"
            .udEjercicio.Value = udEjercicio.Value
            .lbDesdeEjercicio.Text = "/" & udEjercicio.Value
            .lbHastaEjercicio.Text = "/" & udEjercicio.Value
            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnRrhhComerciales(sender As Object, e As EventArgs)
        With frmListadoComerciales
            ' "principal" is written into destino on every opening, before the modal listing is
            ' shown.
            .destino.Text = "principal"
            .ShowDialog()
        End With
    End Sub

End Class
