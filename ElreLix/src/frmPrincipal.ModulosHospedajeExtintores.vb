' Builds the button bars for the hospitality, accounting-support, academy, extinguisher and
' warehouse tabs of the main form, and handles those buttons' clicks. Each controles method
' empties its tab page and attaches it to tcControles. It then lays 72×72 image buttons left to
' right in 75-pixel steps, adding most of them only when the active user's permission field allows
' it. Each click handler fills the filter fields on a form's default instance, loads its data, and
' opens it modally with ShowDialog. Many handlers then call cargarNotificaciones once the dialog
' closes.
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Private Sub controlesHospedaje()


        ' Clearing first means that calling this again rebuilds the bar instead of stacking a
        ' second set of buttons on top of the old ones.
        tpHospedaje.Controls.Clear()
        ' The page becomes visible in tcControles only when this method runs.
        tcControles.TabPages.Add(tpHospedaje)


        '-HOSPEDAJE 

        Dim x As Integer = 3

        'Reservas
        If traducirPermiso(RWUSUARIOACTIVO("permisoHospedaje"), 2).Split(",")(0) Then
            ' This runs only when the first comma-separated field of traducirPermiso's result for
            ' slot 2 of permisoHospedaje converts to True. VB's implicit String-to-Boolean
            ' conversion does that conversion, so a field it cannot convert raises
            ' InvalidCastException.
            Dim boton As Button = New Button()
            boton.Size = New Size(72, 72)
            ' x is the running left edge. Each button is 72 wide and x then moves by 75, leaving a
            ' 3-pixel gap. With all three permissions the buttons sit at 3, 78 and 153. Skipped
            ' buttons leave no hole.
            boton.Location = New Point(x, 2)
            boton.BackColor = SystemColors.Control
            boton.Image = My.Resources.btnReservas62
            AddHandler boton.Click, AddressOf clicbtnHospedajePlaning
            tpHospedaje.Controls.Add(boton)
            x = x + 75
        End If
        'Partes viajeros
        If traducirPermiso(RWUSUARIOACTIVO("permisoHospedaje"), 3).Split(",")(0) Then
            ' Same permission check as above, using slot 3 of permisoHospedaje.
            Dim boton As Button = New Button()
            boton.Size = New Size(72, 72)
            boton.Location = New Point(x, 2)
            boton.BackColor = SystemColors.Control
            boton.Image = My.Resources.partes_viajeros_64
            AddHandler boton.Click, AddressOf clicbtnHospedajePartes
            tpHospedaje.Controls.Add(boton)
            x = x + 75
        End If
        'Ordenanza
        If traducirPermiso(RWUSUARIOACTIVO("permisoHospedaje"), 4).Split(",")(0) Then
            ' Same permission check again, using slot 4 of permisoHospedaje.
            Dim boton As Button = New Button()
            boton.Size = New Size(72, 72)
            boton.Location = New Point(x, 2)
            boton.BackColor = SystemColors.Control
            boton.Image = My.Resources.ordenanza_64
            AddHandler boton.Click, AddressOf clicbtnHospedajeOrdenanza
            tpHospedaje.Controls.Add(boton)
            x = x + 75
        End If


        ' The configuration button is not permission-gated and is anchored from the right edge
        ' instead of following x. With a 800-pixel-wide page it sits at 725. Its position is fixed
        ' when the bar is built and does not follow later resizes.
        Dim y As Integer = tpHospedaje.Width - 75
        'Configuracion
        Dim btnHpdConfig As Button = New Button()
        btnHpdConfig.Size = New Size(72, 72)
        btnHpdConfig.Location = New Point(y, 2)
        btnHpdConfig.BackColor = SystemColors.Control
        btnHpdConfig.Image = My.Resources.configuracion_64
        AddHandler btnHpdConfig.Click, AddressOf clicbtnHospedajeConfiguracion
        tpHospedaje.Controls.Add(btnHpdConfig)
        y = y - 75

    End Sub
    Private Sub clicbtnHospedajeOrdenanza(sender As Object, e As EventArgs)
        ' frmListadoServicios is the form's default instance, so values set here remain on it
        ' between openings. lbDestino and dtpFecha are set before cargarListado so the list loads
        ' for today with the "principal" destination.
        With frmListadoServicios
            .lbDestino.Text = "principal"
            .dtpFecha.Value = DateTime.Now
            .cargarListado()
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnHospedajeConfiguracion(sender As Object, e As EventArgs)
        ' Notifications are reloaded only after the modal dialog closes, because ShowDialog blocks
        ' until then.
        frmHpdConfiguracion.ShowDialog()
        cargarNotificaciones()
    End Sub
    Private Sub clicbtnHospedajePartes(sender As Object, e As EventArgs)
        With frmListadoPartesViajeros
            ' The year is copied from this form's udEjercicio before cargarListado, so the list
            ' opens on the same year selected here.
            .udEjercicio.Value = udEjercicio.Value
            .txtTipoComunicacion.Text = "Reserva de hospedaje"
            .cargarListado()
            .ShowDialog()
        End With
        cargarNotificaciones()
    End Sub
    Private Sub clicbtnHospedajePlaning(sender As Object, e As EventArgs)
        With frmHospedajePlaning
            ' The planning is loaded before ShowDialog because the dialog blocks and this handler
            ' cannot refresh it afterwards. Notifications are refreshed after it closes.
            .cargarPlaning()
            .ShowDialog()
        End With
        cargarNotificaciones()
    End Sub
    Private Sub controlesSoporteContabilidad()
        ' Unlike the other bars, every button here is added without a permission check.
        tpSoporteCont.Controls.Clear()
        tcControles.TabPages.Add(tpSoporteCont)
        'Vble. Principal 
        Dim x As Integer = 3

        Dim btnIngresoFactura As Button = New Button()
        btnIngresoFactura.Size = New Size(72, 72)
        btnIngresoFactura.Location = New Point(x, 2)
        btnIngresoFactura.BackColor = SystemColors.Control
        btnIngresoFactura.Image = My.Resources.facturas_64
        AddHandler btnIngresoFactura.Click, AddressOf clicbtnSoporteContIngresosFacturas
        tpSoporteCont.Controls.Add(btnIngresoFactura)
        x = x + 75

        Dim btnIngresoRecibo As Button = New Button()
        btnIngresoRecibo.Size = New Size(72, 72)
        btnIngresoRecibo.Location = New Point(x, 2)
        btnIngresoRecibo.BackColor = SystemColors.Control
        btnIngresoRecibo.Image = My.Resources.recibos64
        AddHandler btnIngresoRecibo.Click, AddressOf clicbtnSoporteContIngresosRecibos
        tpSoporteCont.Controls.Add(btnIngresoRecibo)
        x = x + 75

        ' The extra 20 pixels separate the income pair from the expense pair. The positions end up
        ' as 3, 78, 173, 248, 343 and 418.
        x = x + 20

        Dim btnGastoFactura As Button = New Button()
        btnGastoFactura.Size = New Size(72, 72)
        btnGastoFactura.Location = New Point(x, 2)
        btnGastoFactura.BackColor = SystemColors.Control
        btnGastoFactura.Image = My.Resources.compras_64
        AddHandler btnGastoFactura.Click, AddressOf clicbtnSoporteContGastosFacturas
        tpSoporteCont.Controls.Add(btnGastoFactura)
        x = x + 75

        Dim btnGastoRecibo As Button = New Button()
        btnGastoRecibo.Size = New Size(72, 72)
        btnGastoRecibo.Location = New Point(x, 2)
        btnGastoRecibo.BackColor = SystemColors.Control
        btnGastoRecibo.Image = My.Resources.recibo_gastos_64
        AddHandler btnGastoRecibo.Click, AddressOf clicbtnSoporteContGastosRecibos
        tpSoporteCont.Controls.Add(btnGastoRecibo)
        x = x + 75

        ' A second 20-pixel gap sets the payroll pair apart from the expense pair.
        x = x + 20

        Dim btnNomina As Button = New Button()
        btnNomina.Size = New Size(72, 72)
        btnNomina.Location = New Point(x, 2)
        btnNomina.BackColor = SystemColors.Control
        btnNomina.Image = My.Resources.nominas64
        AddHandler btnNomina.Click, AddressOf clicbtnSoporteContRrhhNominas
        tpSoporteCont.Controls.Add(btnNomina)
        x = x + 75


        Dim btnReciboNomina As Button = New Button()
        btnReciboNomina.Size = New Size(72, 72)
        btnReciboNomina.Location = New Point(x, 2)
        btnReciboNomina.BackColor = SystemColors.Control
        btnReciboNomina.Image = My.Resources.recibos1_64
        AddHandler btnReciboNomina.Click, AddressOf clicbtnSoporteContRrhhRecibos
        tpSoporteCont.Controls.Add(btnReciboNomina)
        x = x + 75


    End Sub
    Private Sub clicbtnSoporteContIngresosFacturas(sender As Object, e As EventArgs)
        With frmSoporteIngresosFacturas
            .txtTipoBusqueda.Text = "contenido"
            .udEjercicio.Value = udEjercicio.Value
            ' Format with "MMMM" gives the current month's full name in the current culture, and
            ' ProperCase capitalises it, so "marzo" becomes "Marzo". FECHASDEMES receives this
            ' month box and the year, so it must come after this assignment.
            .txtMes.Text = StrConv(Format(DateTime.Now, "MMMM"), VbStrConv.ProperCase)
            FECHASDEMES(.txtMes, .txtDesdeFecha, .txtHastaFecha, udEjercicio.Value)
            .cargarActividades()
            ' Activities are loaded before the list, then the search box gets focus so the user
            ' can type as soon as the dialog appears.
            .cargarListado()
            .txtBuscar.Select()
            .ShowDialog()
        End With
        cargarNotificaciones()
    End Sub
    Private Sub clicbtnSoporteContRrhhRecibos(sender As Object, e As EventArgs)
        ' These three handlers all open the same frmContruccion dialog and refresh nothing
        ' afterwards.
        frmContruccion.ShowDialog()
    End Sub
    Private Sub clicbtnSoporteContRrhhNominas(sender As Object, e As EventArgs)
        frmContruccion.ShowDialog()
    End Sub
    Private Sub clicbtnSoporteContGastosFacturas(sender As Object, e As EventArgs)
        frmContruccion.ShowDialog()
    End Sub
    Private Sub clicbtnSoporteContIngresosRecibos(sender As Object, e As EventArgs)
        With frmSoporteIngresosRecibos
            .txtSituacion.Text = "Todos"
            .ShowDialog()
        End With
        cargarNotificaciones()
    End Sub
    Private Sub controlesAcademia()


        tpAcademia.Controls.Clear()
        tcControles.TabPages.Add(tpAcademia)


        '-ACADEMIA 

        Dim x As Integer = 3

        'Cursos 
        If traducirPermiso(RWUSUARIOACTIVO("permisoAcademia"), 0).Split(",")(0) Then
            ' Gated by slot 0 of permisoAcademia. The academy slots start at 0, whereas the
            ' hospitality slots start at 2.
            Dim boton As Button = New Button()
            boton.Size = New Size(72, 72)
            boton.Location = New Point(x, 2)
            boton.BackColor = SystemColors.Control
            boton.Image = My.Resources.cursos_64
            AddHandler boton.Click, AddressOf clicbtnAcademiaCursos
            tpAcademia.Controls.Add(boton)
            x = x + 75
        End If

        'Grupos de alumnos
        If traducirPermiso(RWUSUARIOACTIVO("permisoAcademia"), 1).Split(",")(0) Then
            Dim boton As Button = New Button()
            boton.Size = New Size(72, 72)
            boton.Location = New Point(x, 2)
            boton.BackColor = SystemColors.Control
            boton.Image = My.Resources.grupos_64
            AddHandler boton.Click, AddressOf clicbtnAcademiaGrupos
            tpAcademia.Controls.Add(boton)
            x = x + 75
        End If

    End Sub
    Private Sub clicbtnAcademiaCursos(sender As Object, e As EventArgs)
        With frmListadoCursos
            ' The activities load before the modality filter is set to "Todas" and the list is
            ' loaded, so the list is built with those values.
            .cargarActividades()
            .txtModalidad.Text = "Todas"
            .cargarListado()
            .txtBuscar.Select()
            .ShowDialog()
        End With
        cargarNotificaciones()
    End Sub
    Private Sub clicbtnAcademiaGrupos(sender As Object, e As EventArgs)
        With frmAcademiaListadoGrupos
            .udEjercicio.Value = udEjercicio.Value
            ' Same month-name and FECHASDEMES sequence as for income invoices. The year, month and
            ' date range are all set before cargarListado reads them.
            .txtMes.Text = StrConv(Format(DateTime.Now, "MMMM"), VbStrConv.ProperCase)
            FECHASDEMES(.txtMes, .txtDesdeFecha, .txtHastaFecha, udEjercicio.Value)
            .cargarActividades()
            .txtModalidad.Text = "Todas"
            .cargarListado()
            .txtBuscar.Select()
            .ShowDialog()
        End With
        cargarNotificaciones()
    End Sub
    Private Sub controlesExtintores()
        tpExtintores.Controls.Clear()
        tcControles.TabPages.Add(tpExtintores)
        Dim x As Integer = 3

        ' Extinguisher buttons use slots 0 through 7 of permisoExtintores, one per button, in the
        ' order they appear.
        If traducirPermiso(RWUSUARIOACTIVO("permisoExtintores"), 0).Split(",")(0) Then
            Dim botonContrato As Button = New Button()
            botonContrato.Size = New Size(72, 72)
            botonContrato.Location = New Point(x, 2)
            botonContrato.BackColor = SystemColors.Control
            botonContrato.Image = My.Resources.contrato_mantenimiento64
            AddHandler botonContrato.Click, AddressOf clicbtnExtintoresContrato
            tpExtintores.Controls.Add(botonContrato)
            x = x + 75
        End If

        If traducirPermiso(RWUSUARIOACTIVO("permisoExtintores"), 1).Split(",")(0) Then
            Dim botonTareas As Button = New Button()
            botonTareas.Size = New Size(72, 72)
            botonTareas.Location = New Point(x, 2)
            botonTareas.BackColor = SystemColors.Control
            botonTareas.Image = My.Resources.tareas
            AddHandler botonTareas.Click, AddressOf clicbtnExtintoresTareas
            tpExtintores.Controls.Add(botonTareas)
            x = x + 75
        End If

        ' This 15-pixel separator is added unconditionally. If neither of the first two buttons is
        ' allowed, the work-order button starts at 18 instead of 3.
        x = x + 15

        If traducirPermiso(RWUSUARIOACTIVO("permisoExtintores"), 2).Split(",")(0) Then
            Dim btnExtParteTrabajo As Button = New Button()
            btnExtParteTrabajo.Size = New Size(72, 72)
            btnExtParteTrabajo.Location = New Point(x, 2)
            btnExtParteTrabajo.BackColor = SystemColors.Control
            btnExtParteTrabajo.Image = My.Resources.partes_trabajo_641
            AddHandler btnExtParteTrabajo.Click, AddressOf clicbtnExtintoresPartesTrabajo
            tpExtintores.Controls.Add(btnExtParteTrabajo)
            x = x + 75
        End If

        If traducirPermiso(RWUSUARIOACTIVO("permisoExtintores"), 3).Split(",")(0) Then
            Dim botonCertificado As Button = New Button()
            botonCertificado.Size = New Size(72, 72)
            botonCertificado.Location = New Point(x, 2)
            botonCertificado.BackColor = SystemColors.Control
            botonCertificado.Image = My.Resources.certificado_operaciones_64
            AddHandler botonCertificado.Click, AddressOf clicbtnCertificadoOperaciones
            tpExtintores.Controls.Add(botonCertificado)
            x = x + 75
        End If


        ' Slots 4 to 7 each add an inspection button. Every one of those advances x by 75, so the
        ' allowed buttons pack together without holes.
        If traducirPermiso(RWUSUARIOACTIVO("permisoExtintores"), 4).Split(",")(0) Then
            Dim btnInsExtintores As Button = New Button()
            btnInsExtintores.Size = New Size(72, 72)
            btnInsExtintores.Location = New Point(x, 2)
            btnInsExtintores.BackColor = SystemColors.Control
            btnInsExtintores.Image = My.Resources.inspeccion_extintores_64
            AddHandler btnInsExtintores.Click, AddressOf clicbtnInspeccionExtintores
            tpExtintores.Controls.Add(btnInsExtintores)
            x = x + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoExtintores"), 5).Split(",")(0) Then
            Dim btnInsBies As Button = New Button()
            btnInsBies.Size = New Size(72, 72)
            btnInsBies.Location = New Point(x, 2)
            btnInsBies.BackColor = SystemColors.Control
            btnInsBies.Image = My.Resources.inspeccion_bies_64
            AddHandler btnInsBies.Click, AddressOf clicbtnInspeccionBies
            tpExtintores.Controls.Add(btnInsBies)
            x = x + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoExtintores"), 6).Split(",")(0) Then
            Dim btnInsSeña As Button = New Button()
            btnInsSeña.Size = New Size(72, 72)
            btnInsSeña.Location = New Point(x, 2)
            btnInsSeña.BackColor = SystemColors.Control
            btnInsSeña.Image = My.Resources.inspeccion_señalizacion_64
            AddHandler btnInsSeña.Click, AddressOf clicbtnInspeccionSeñalizacion
            tpExtintores.Controls.Add(btnInsSeña)
            x = x + 75
        End If
        If traducirPermiso(RWUSUARIOACTIVO("permisoExtintores"), 7).Split(",")(0) Then
            Dim btnInsAlarma As Button = New Button()
            btnInsAlarma.Size = New Size(72, 72)
            btnInsAlarma.Location = New Point(x, 2)
            btnInsAlarma.BackColor = SystemColors.Control
            btnInsAlarma.Image = My.Resources.inspeccion_alarmas_64
            AddHandler btnInsAlarma.Click, AddressOf clicbtnInspeccionAlarmas
            tpExtintores.Controls.Add(btnInsAlarma)
            x = x + 75
        End If

    End Sub
    Private Sub clicbtnInspeccionAlarmas(ByVal sender As Object, ByVal e As EventArgs)
        With frmListadoInspeccionAlarmas
            ' The current month name goes into txtMes before fechasMes is called on the same form.
            ' The three inspection handlers below follow the same order.
            .txtMes.Text = StrConv(Format(DateTime.Now, "MMMM"), VbStrConv.ProperCase)
            .fechasMes()
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnInspeccionSeñalizacion(ByVal sender As Object, ByVal e As EventArgs)
        With frmListadoInspeccionSeñalizacion
            .txtMes.Text = StrConv(Format(DateTime.Now, "MMMM"), VbStrConv.ProperCase)
            .fechasMes()
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnInspeccionBies(ByVal sender As Object, ByVal e As EventArgs)
        With frmListadoInspeccionBies
            .txtMes.Text = StrConv(Format(DateTime.Now, "MMMM"), VbStrConv.ProperCase)
            .fechasMes()
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnInspeccionExtintores(ByVal sender As Object, ByVal e As EventArgs)
        With frmListadoInspeccionExtintores
            .txtMes.Text = StrConv(Format(DateTime.Now, "MMMM"), VbStrConv.ProperCase)
            .fechasMes()
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnCertificadoOperaciones(ByVal sender As Object, ByVal e As EventArgs)
        ' The certificate, task and contract listings open with whatever state their default
        ' instances already hold, since nothing is set or reloaded first.
        frmListadoCertificadoOperaciones.ShowDialog()
    End Sub
    Private Sub clicbtnExtintoresPartesTrabajo(ByVal sender As Object, ByVal e As EventArgs)
        With frmExtintoresListadoPartesTrabajo
            ' Activities are reloaded each time before the work-order dialog opens.
            .cargarActividades()
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnExtintoresTareas(ByVal sender As Object, ByVal e As EventArgs)
        frmListadoTareas.ShowDialog()
    End Sub
    Private Sub clicbtnExtintoresContrato(ByVal sender As Object, ByVal e As EventArgs)
        frmListadoContratosMantenimiento.ShowDialog()
    End Sub
    Private Sub controlesAlmacen()

        tpAlmacen.Controls.Clear()
        tcControles.TabPages.Add(tpAlmacen)
        '-ALMACEN 

        Dim x As Integer = 3

        'Stock
        If traducirPermiso(RWUSUARIOACTIVO("permisoAlmacen"), 0).Split(",")(0) Then
            ' All three warehouse buttons depend on the single slot 0 of permisoAlmacen. The
            ' purchases and delivery-note buttons only appear together with the stock button.
            Dim boton As Button = New Button()
            boton.Size = New Size(72, 72)
            boton.Location = New Point(x, 2)
            boton.BackColor = SystemColors.Control
            boton.Image = My.Resources.stock_64
            ' The lambda adapts clicbtnAlmacenStock to the Click signature by passing an empty
            ' string as its third argument.
            AddHandler boton.Click, Sub(sender As Object, e As EventArgs) clicbtnAlmacenStock(sender, e, "")
            tpAlmacen.Controls.Add(boton)
            ' The 15 and 75 added here put the purchases button at 93 and the delivery-note button
            ' at 168, when the stock button sits at 3.
            x = x + 15

            x = x + 75

            Dim btnReCom As Button = New Button()
            btnReCom.Size = New Size(72, 72)
            btnReCom.Location = New Point(x, 2)
            btnReCom.BackColor = SystemColors.Control
            btnReCom.Image = My.Resources.compras_64
            AddHandler btnReCom.Click, AddressOf clicbtnGastosCompras
            tpAlmacen.Controls.Add(btnReCom)
            x = x + 75

            Dim btnReciboAlbaran As Button = New Button()
            btnReciboAlbaran.Size = New Size(72, 72)
            btnReciboAlbaran.Location = New Point(x, 2)
            btnReciboAlbaran.BackColor = SystemColors.Control
            btnReciboAlbaran.Image = My.Resources.albaranes_64
            ' This handler and clicbtnGastosCompras are referenced here but defined outside this
            ' part of the class.
            AddHandler btnReciboAlbaran.Click, AddressOf clicbtnIngresosAlbaranes
            tpAlmacen.Controls.Add(btnReciboAlbaran)

        End If

    End Sub


End Class
