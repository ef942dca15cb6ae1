' Builds the main form's strip of module tabs and their buttons for the active company and user,
' and opens the module forms those buttons lead to. cargarContoles first takes every module tab
' off tcControles, then calls a controles method for each module that both the user's permission
' column and the company's module flag enable. Each controles method clears its page, appends it
' to tcControles and lays out 72 px buttons: some through añadirBotonesPermiso, which checks
' per-slot grants with traducirPermiso, others at fixed positions. Each click handler loads a
' listing or dialog form with the working year from udEjercicio and starting filters, then shows
' it modally.
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Private Sub cargarContoles(ByVal rwEmpresa As DataRow)

        ' Every module tab is removed first so that only the pages the controles methods add back
        ' are shown. Add appends, so tabs appear in call order: hospedaje, proyectos, ingresos,
        ' mecánica, vehicles, and so on, with personalizado last.
        With tcControles.TabPages

            .Remove(tpProyectos)
            .Remove(tpIngresos)
            .Remove(tpHospedaje)
            .Remove(tpVehiculosLogistica)
            .Remove(tpExtintores)
            .Remove(tpAcademia)
            .Remove(tpGastos)
            .Remove(tpAlmacen)
            .Remove(tpRrhh)
            .Remove(tpComerciales)
            .Remove(tpContabilidad)
            .Remove(tpObligaciones)
            .Remove(tpComuncaciones)
            .Remove(tpSoporteCont)
            .Remove(tpPersonalizado)
            .Remove(tpMecanica)
        End With
        tcControles.Visible = True
        ' The agenda group starts hidden and is shown again only when slot 4 of permisoGeneral
        ' grants it, further down.
        GB4.Visible = False

        ' Each module needs a nonzero user permission and a set company flag. For hospedaje,
        ' chekoutAutomatico runs right after its tab is built, and only when both hold.
        If RWUSUARIOACTIVO("permisoHospedaje") <> 0 Then


            If rwEmpresa("modHospedaje") Then


                controlesHospedaje()
                Call chekoutAutomatico()

            End If
        End If

        If RWUSUARIOACTIVO("permisoProyectos") <> 0 Then
            If rwEmpresa("modProyectos") <> 0 Then

                controlesProyectos()

            End If
        End If

        If RWUSUARIOACTIVO("permisoIngresos") <> 0 Then
            If rwEmpresa("modingresos") Then
                controlesIngresos()

            End If
            ' The mecánica tab has no permission column of its own. It is gated by permisoIngresos
            ' plus the company's modMecanica flag, independently of modingresos.
            If rwEmpresa("modMecanica") Then
                controlesMecanica()
            End If
        End If

        If RWUSUARIOACTIVO("permisoVehiculosLogistica") <> 0 Then
            If rwEmpresa("modvehiculosLogistica") Then
                controlesVehiculosLogistica()
            End If
        End If

        If RWUSUARIOACTIVO("permisoExtintores") <> 0 Then
            If rwEmpresa("modExtintores") Then
                controlesExtintores()
            End If
        End If

        If RWUSUARIOACTIVO("permisoAcademia") <> 0 Then
            If rwEmpresa("modAcademia") Then
                controlesAcademia()
            End If
        End If

        If RWUSUARIOACTIVO("permisoGastos") <> 0 Then
            If rwEmpresa("modgastos") Then
                controlesGastos()
            End If
        End If

        If RWUSUARIOACTIVO("permisoAlmacen") <> 0 Then
            If rwEmpresa("modalmacen") Then
                controlesAlmacen()
            End If
        End If

        If RWUSUARIOACTIVO("permisoRrhh") <> 0 Then
            If rwEmpresa("modrrhh") Then
                controlesRrhh()
                ' The comerciales tab is added only for these two company ids, and only inside the
                ' rrhh branch. A company without modrrhh therefore never gets it.
                If IDEMPRESAACTIVA = 9 OrElse IDEMPRESAACTIVA = 38 Then controlesComerciales()
            End If
        End If

        If RWUSUARIOACTIVO("permisoContabilidad") <> 0 Then
            ' btnPlanGeneralContable is set on every path, so its visibility always matches the
            ' current user and company rather than an earlier state.
            If rwEmpresa("modcontabilidad") Then
                controlesContabilidad()
                btnPlanGeneralContable.Visible = True
            Else
                btnPlanGeneralContable.Visible = False
            End If
        Else
            btnPlanGeneralContable.Visible = False
        End If

        If RWUSUARIOACTIVO("permisoObligaciones") <> 0 Then
            If rwEmpresa("modobligaciones") Then
                controlesObligaciones()
            End If
        End If

        If RWUSUARIOACTIVO("permisoComunicaciones") <> 0 Then
            If rwEmpresa("modcomuniaciones") Then


                controlesComunicaciones()
            End If
        End If


        ' Called without a permission check, because controlesPersonalizado does its own licence
        ' test.
        controlesPersonalizado()

        ' traducirPermiso returns a comma-separated list for one slot of the field. Element 0 of
        ' slot 4 shows the agenda group, and element 1 decides whether appointments can be added,
        ' changed or deleted. When element 0 is false, the buttons are left as they are, since
        ' their group stays hidden.
        Dim permiso() As String = traducirPermiso(RWUSUARIOACTIVO("permisoGeneral"), 4).Split(",")

        If CBool(permiso(0)) Then

            GB4.Visible = True

            If CBool(permiso(1)) Then
                btnAñadirCita.Visible = True
                btnModificarCita.Visible = True
                btnEliminarCita.Visible = True
                lvNotificaciones.Enabled = True
            Else
                btnAñadirCita.Visible = False
                btnModificarCita.Visible = False
                btnEliminarCita.Visible = False
                lvNotificaciones.Enabled = False
            End If
        End If
        ' Element 0 of slot 0 of permisoGeneral alone decides whether the Users menu item is
        ' shown.
        Dim permisoUsers() As String = traducirPermiso(RWUSUARIOACTIVO("permisoGeneral"), 0).Split(",")
        tsmiUsuarios.Visible = CBool(permisoUsers(0))
    End Sub

    ''' <summary>
    ''' Adds one 72 px button per entry whose permission slot is granted, 75 px apart from x = 3.
    ''' Each entry holds the slot of the permission field, the image and the click handler.
    ''' </summary>
    Private Sub añadirBotonesPermiso(pagina As TabPage, permiso As String, botones As (Integer, Image, EventHandler)())
        ' Buttons are 72 px on a 75 px step, leaving 3 px between them. Denied entries take no
        ' space: if slot 0 is denied in accounting, the entries button moves to x = 3.
        Dim posicionBoton As Integer = 3
        For Each boton In botones
            ' The slot is translated again for each entry, so several entries sharing a slot are
            ' each checked on their own. The first element of the list is converted to Boolean to
            ' decide.
            If traducirPermiso(permiso, boton.Item1).Split(",")(0) Then
                Dim btn As New Button
                btn.Size = New Size(72, 72)
                btn.Location = New Point(posicionBoton, 2)
                btn.BackColor = SystemColors.Control
                btn.Image = boton.Item2
                AddHandler btn.Click, boton.Item3
                pagina.Controls.Add(btn)
                posicionBoton += 75
            End If
        Next
    End Sub

    ''' <summary>
    ''' Slots of permisoContabilidad: 0 accounts, 1 entries, 2 PyG, 3 SS, 4 BS.
    ''' </summary>
    Private Sub controlesContabilidad()
        ' Clearing before adding lets the page be rebuilt without stacking a second set of
        ' buttons.
        tpContabilidad.Controls.Clear()
        tcControles.TabPages.Add(tpContabilidad)
        ' Entries are listed in display order, and slot 1 grants three buttons. A user with only
        ' slots 0 and 2 gets accounts at x = 3 and PyG at x = 78.
        Dim botones As (Integer, Image, EventHandler)() = {
            (0, My.Resources.cuentas_64, AddressOf clicbtnContabilidadCuentas),
            (1, My.Resources.apuntes_64, AddressOf clicbtnContabilidadApuntes),
            (1, My.Resources.btnInterpretarDocumentos_64, AddressOf clicbtnContabilidadInterprete),
            (1, My.Resources.recibos64, AddressOf clicbtnIngresosRecibosContabilidad),
            (2, My.Resources.pyg_64, AddressOf clicbtnContabilidadPyg),
            (3, My.Resources.ss_64, AddressOf clicbtnContabilidadSs),
            (4, My.Resources.bs_64, AddressOf clicbtnContabilidadBs)
        }
        añadirBotonesPermiso(tpContabilidad, CStr(RWUSUARIOACTIVO!permisoContabilidad), botones)
    End Sub

    ' The accounting interpreter opens the expenses mailbox as its notice (buzonGastos) opens the
    ' mailbox interpreter.
    Private Sub clicbtnContabilidadInterprete(sender As Object, e As EventArgs)
        With frmInterpreteAsientoNeo
            .cargarActividades(0)
            .txtTipoDocumento.Text = "Fact. Recibida"
            ' The label supplies the "/year" part, so the date box needs only day and month.
            .lbejercicio.Text = "/" & udEjercicio.Value
            ' The default date depends on how the working year compares with the current year. A
            ' past year gets 31/12, the current year gets today's day and month, and a future year
            ' gets 01/01. Only one of the three conditions can hold.
            If udEjercicio.Value < Date.Now.Year Then .txtFecha.Text = "31/12"
            If udEjercicio.Value = Date.Now.Year Then .txtFecha.Text = Format(Date.Now, "dd/MM")
            If udEjercicio.Value > Date.Now.Year Then .txtFecha.Text = "01/01"
            .cargarTipos_operacion()
            .cargarBuzon()
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Slots of permisoObligaciones: 0 models 111 and 123, 1 115, 2 130, 3 131, 4 303, 5 309, 6 349,
    ''' 7 347 and 8 the legalisation of books (the register and annual accounts, and the diary and
    ''' inventory books).
    ''' </summary>
    Private Sub controlesObligaciones()
        tpObligaciones.Controls.Clear()
        tcControles.TabPages.Add(tpObligaciones)
        ' The 303 opens monthly or quarterly, as the company files it in empresa_obligaciones.
        Dim obligaciones() As DataRow = consultar("SELECT idempresa, mod_303 FROM empresa_obligaciones", bdComunServer).Select("idempresa=" & IDEMPRESAACTIVA)
        ' With no row for the company, the 303 handler receives an empty string as its
        ' periodicity.
        Dim periodicidad303 As String = If(obligaciones.Length > 0, obligaciones(0)("mod_303").ToString(), "")
        ' The 303 lambda captures periodicidad303 as read when the tab was built. A later change
        ' in the table takes effect only after controlesObligaciones runs again.
        Dim botones As (Integer, Image, EventHandler)() = {
            (0, My.Resources.mod111_190_64, AddressOf clicbtnObligaciones111),
            (0, My.Resources.mod123_64, AddressOf clicbtnObligaciones123),
            (1, My.Resources.mod115_180_64, AddressOf clicbtnObligaciones115),
            (2, My.Resources.mod130_64, AddressOf clicbtnObligaciones130),
            (3, My.Resources.mod131_64, AddressOf clicbtnObligaciones131),
            (4, My.Resources.mod303_390_64, Sub(sender As Object, e As EventArgs) clicbtnObligaciones303(sender, e, periodicidad303)),
            (5, My.Resources.mod309_64, AddressOf clicbtnObligaciones309),
            (6, My.Resources.mod349_64, AddressOf clicbtnObligaciones349),
            (7, My.Resources.mod347_64, AddressOf clicbtnObligaciones347),
            (8, My.Resources.registroMercantil_64, AddressOf clicbtnObligacionesLegalizacion),
            (8, My.Resources.libros_64, AddressOf clicbtnObligacionesLegalizacionLibros)
        }
        añadirBotonesPermiso(tpObligaciones, CStr(RWUSUARIOACTIVO!permisoObligaciones), botones)
    End Sub

    Private Sub clicbtnObligacionesLegalizacionLibros(sender As Object, e As EventArgs)
        With frmLegalicacion
            ' The dialog opens on the main form's working year.
            .udEjercicio.Value = udEjercicio.Value
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnObligaciones123(sender As Object, e As EventArgs)
        ' Unlike most handlers, which reuse the form's default instance and keep its state between
        ' openings, this one builds a new form each time. The form is disposed when the Using
        ' block ends.
        Using formulario123 As New frmMod123_193
            formulario123.udEjercicio.Value = udEjercicio.Value
            formulario123.ShowDialog()
        End Using
        ' Notifications are reloaded only after the dialog has closed.
        cargarNotificaciones()
    End Sub

    ''' <summary>
    ''' Slot 0 of permisoComunicaciones: loading documents, and the chat.
    ''' </summary>
    Private Sub controlesComunicaciones()
        tpComuncaciones.Controls.Clear()
        tcControles.TabPages.Add(tpComuncaciones)
        ' Both buttons hang on slot 0, so they are shown or hidden together.
        Dim botones As (Integer, Image, EventHandler)() = {
            (0, My.Resources.cargardocumentos_64, AddressOf clicbtnComunicacionesDocumento),
            (0, My.Resources.chatGpt_64, AddressOf clicbtnComunicacionesChat)
        }
        añadirBotonesPermiso(tpComuncaciones, CStr(RWUSUARIOACTIVO!permisoComunicaciones), botones)
    End Sub

    Private Sub clicbtnComunicacionesChat(sender As Object, e As EventArgs)
        frmChatGpt.ShowDialog()
    End Sub

    ''' <summary>
    ''' Slots of permisoVehiculosLogistica: 0 routes, 1 planning.
    ''' </summary>
    Private Sub controlesVehiculosLogistica()
        tpVehiculosLogistica.Controls.Clear()
        tcControles.TabPages.Add(tpVehiculosLogistica)
        Dim botones As (Integer, Image, EventHandler)() = {
            (0, My.Resources.rutas_64, AddressOf clicbtnVehiculosRutas),
            (1, My.Resources.planificacion_64, AddressOf clicbtnVehiculosPlanificacion)
        }
        añadirBotonesPermiso(tpVehiculosLogistica, CStr(RWUSUARIOACTIVO!permisoVehiculosLogistica), botones)
    End Sub

    Private Sub clicbtnVehiculosRutas(sender As Object, e As EventArgs)
        With frmListadoRutas
            ' An empty destination makes a double-click edit the route.
            .lbDestino.Text = ""
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnVehiculosPlanificacion(sender As Object, e As EventArgs)
        With frmEditarPlanificacion
            ' The days are loaded before the dialog is shown, so it opens with them filled in.
            .cargarDias()
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Opens the warehouse stock. origen ("" from the warehouse tab, "mecanica" from the workshop
    ''' tab) becomes the listing's destination.
    ''' </summary>
    Private Sub clicbtnAlmacenStock(sender As Object, e As EventArgs, origen As String)
        With frmListadoAlmacen
            ' The origin string is passed on unchanged as the listing's destination.
            .lbDestino.Text = origen
            .txtEscasos.Text = "Todos"
            cargarComboAlmacenes(.txtAlmacen)
            ' Slot 10 of permisoIngresos switches the group view. When granted, the group panel
            ' appears and columns 2 and 3 get 200 and 300 px. Otherwise column 2 is hidden at
            ' width 0 and column 3 takes 500 px. Columns 2 and 3 therefore span 500 px either way.
            If traducirPermiso(RWUSUARIOACTIVO.Item("permisoIngresos"), 10).Split(",")(0) Then
                .txtbusca.Width = 442
                .pnGrupo.Visible = True
                .lvListado.Columns(2).Width = 200
                .lvListado.Columns(3).Width = 300
            Else
                .lvListado.Columns(2).Width = 0
                .lvListado.Columns(3).Width = 500
            End If
            ' Groups and the listing load only after the filters and column widths are set, so the
            ' first listing uses them.
            .cargarGrupos()
            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' None of these buttons is gated by a permission slot. The whole tab depends only on the
    ''' checks in cargarContoles.
    ''' </summary>
    Private Sub controlesMecanica()
        With tpMecanica

            .Controls.Clear()
            tcControles.TabPages.Add(tpMecanica)
            Dim posx As Integer = 3

            Dim btnGastosProveedores As New Button
            With btnGastosProveedores
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.proveedores_64
                AddHandler .Click, AddressOf clicbtnGastosProveedores
            End With
            tpMecanica.Controls.Add(btnGastosProveedores)
            ' Suppliers sit at x = 3 and purchases at x = 78.
            posx = posx + 75

            Dim btnComprasMecanica As New Button
            With btnComprasMecanica
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.compras_64
                AddHandler .Click, AddressOf clicbtnComprasMecanica
            End With
            tpMecanica.Controls.Add(btnComprasMecanica)
            ' A 100 px step puts stock at x = 178, leaving a wider gap after the purchase buttons.
            posx = posx + 100


            Dim btnAlmacenStock As New Button
            With btnAlmacenStock
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.stock_64
                ' The lambda fixes the origin to "mecanica", so the stock listing opens with that
                ' destination.
                AddHandler .Click, Sub(sender As Object, e As EventArgs) clicbtnAlmacenStock(sender, e, "mecanica")
            End With
            tpMecanica.Controls.Add(btnAlmacenStock)

            ' The second group is laid out right to left from tpHospedaje's width. Width - 75
            ' leaves a 3 px right margin, and each later button sits 75 px further left:
            ' remittances, receipts, invoices, delivery notes, work orders, budgets, clients.
            posx = tpHospedaje.Width - 75


            Dim btnRemesas As New Button
            With btnRemesas
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.remesas_64
                AddHandler .Click, AddressOf clicbtnGestionRemesas
            End With
            tpMecanica.Controls.Add(btnRemesas)
            posx = posx - 75

            Dim btnRecibos As New Button
            With btnRecibos
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.recibos64
                AddHandler .Click, AddressOf clicbtnIngresosRecibos
            End With
            tpMecanica.Controls.Add(btnRecibos)
            posx = posx - 75

            Dim btnFacturasMecanica As New Button
            With btnFacturasMecanica
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.facturas_64
                AddHandler .Click, AddressOf clicbtnIngresosFacturasMecanica
            End With
            tpMecanica.Controls.Add(btnFacturasMecanica)
            posx = posx - 75

            Dim btnAlbaranesMecanica As New Button
            With btnAlbaranesMecanica
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.albaranes_64
                AddHandler .Click, AddressOf clicbtnMecanicaAlbaranes
            End With
            tpMecanica.Controls.Add(btnAlbaranesMecanica)
            posx = posx - 75


            Dim btnOrdenesTrabajoMecanica As New Button
            With btnOrdenesTrabajoMecanica
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.ordenesTrabaja_64
                AddHandler .Click, AddressOf clicbtnMecanicaOrdenesTrabajo
            End With
            tpMecanica.Controls.Add(btnOrdenesTrabajoMecanica)
            posx = posx - 75

            Dim btnPresupuestosMecanica As New Button
            With btnPresupuestosMecanica
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.presupuestos_64
                AddHandler .Click, AddressOf clicbtnGestionPresupuestosMecanica
            End With
            tpMecanica.Controls.Add(btnPresupuestosMecanica)
            posx = posx - 75

            Dim btnClientesMecanica As New Button
            With btnClientesMecanica
                .Size = New Size(72, 72)
                .Location = New Point(posx, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.clientes_64
                AddHandler .Click, AddressOf clicbtnIngresosClientesMecanica
            End With
            tpMecanica.Controls.Add(btnClientesMecanica)

        End With
    End Sub

    Private Sub clicbtnIngresosFacturasMecanica(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With frmListadoFacturas

            .udEjercicio.Value = udEjercicio.Value
            ' The month name is formatted in the current culture and proper-cased, then fechasMes
            ' derives the date range from it and the working year.
            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)
            .fechasMes()
            .cargarSeries()
            .cargarActividades()
            .txtSerie.Text = "Todas"





            ' The destination, column title and widths must be set before cargarListado, so the
            ' first listing is drawn in the workshop layout. Column 4 shows the vehicle at 340 px
            ' and column 5 is hidden.
            .lbDestino.Text = "mecanica"

            .lvListado.Columns(4).Text = "Vehiculo"
            .lvListado.Columns(4).Width = 340
            .lvListado.Columns(5).Width = 0

            .cargarListado()


            .txtBuscar.Select()

            .ShowDialog()
            ' Notifications are reloaded after the invoice listing closes.
            Call cargarNotificaciones()
        End With
    End Sub

    Private Sub clicbtnMecanicaAlbaranes(ByVal sender As System.Object, ByVal e As System.EventArgs)

        With frmListadoAlbaranesMecanica
            .cargarActividades()

            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)

            ' FECHASDEMES fills the from and to dates from the month box and the year passed here.
            ' That is why those dates do not depend on the form's own year, which is set on the
            ' next line.
            FECHASDEMES(.txtMes, .txtDesdeFecha, .txtHastaFecha, Convert.ToInt32(udEjercicio.Value))
            .udEjercicio.Value = udEjercicio.Value

            ' The listing loads only once dates and year are in place.
            .cargarListado(0)
            .txtBuscar.Select()

            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnMecanicaOrdenesTrabajo(ByVal sender As System.Object, ByVal e As System.EventArgs)

        With frmListadoOrdenesTrabajo
            .cargarActividades()

            .udEjercicio.Value = udEjercicio.Value

            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)
            ' The date range is computed from the current month name and the main form's working
            ' year.
            FECHASDEMES(.txtMes, .txtDesdeFecha, .txtHastaFecha, Convert.ToInt32(udEjercicio.Value))


            .cargarListado(0)
            .txtBuscar.Select()

            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnGestionPresupuestosMecanica(ByVal sender As System.Object, ByVal e As System.EventArgs)

        With frmListadoPresupuestos
            .cargarActividades()

            .udEjercicio.Value = udEjercicio.Value
            ' The destination and the Vehiculo heading are set before loading, so the budget list
            ' opens in workshop mode.
            .lbDestino.Text = "mecanica"
            .lvListado.Columns(4).Text = "Vehiculo"
            .cargarListado()

            .txtBuscar.Select()
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnIngresosClientesMecanica(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With frmListadoClientesMecanica
            ' The destination is emptied on each opening, so the reused form never keeps a
            ' destination left from an earlier use.
            .lbDestino.Text = ""
            .ShowDialog()
            ' Notifications are reloaded once the client listing is closed.
            Call cargarNotificaciones()
        End With
    End Sub

    Private Sub clicbtnComprasMecanica(sender As Object, e As EventArgs)
        With frmListadoCompras

            .udEjercicio.Value = udEjercicio.Value


            ' Workshop purchases reuse the general purchase listing and are told apart only by
            ' this destination.
            .lbDestino.Text = "mecanica"
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Five fixed buttons at x = 3, 78, 153, 228 and 303, none gated by a permission slot.
    ''' </summary>
    Private Sub controlesProyectos()

        With tpProyectos

            .Controls.Clear()
            tcControles.TabPages.Add(tpProyectos)

            Dim posxGestionEstudio As Integer = 3

            Dim btnEstudios As New Button
            With btnEstudios
                .Size = New Size(72, 72)
                .Location = New Point(posxGestionEstudio, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.Estudios_64
                AddHandler .Click, AddressOf clicbtnProyectosProyectos
            End With
            .Controls.Add(btnEstudios)
            posxGestionEstudio = posxGestionEstudio + 75

            Dim btnPresupuestos As New Button
            With btnPresupuestos
                .Size = New Size(72, 72)
                .Location = New Point(posxGestionEstudio, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.presupuestos_64
                AddHandler .Click, AddressOf clicbtnGestionPresupuestos
            End With
            .Controls.Add(btnPresupuestos)
            posxGestionEstudio = posxGestionEstudio + 75


            Dim btnPedidos As New Button
            With btnPedidos
                .Size = New Size(72, 72)
                .Location = New Point(posxGestionEstudio, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.ejecuciones_64
                AddHandler .Click, AddressOf clicbtnGestionEjecucion
            End With
            .Controls.Add(btnPedidos)
            posxGestionEstudio = posxGestionEstudio + 75

            Dim btnFacturas As New Button
            With btnFacturas
                .Size = New Size(72, 72)
                .Location = New Point(posxGestionEstudio, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.facturas_64
                AddHandler .Click, AddressOf clicbtnIngresosFacturas
            End With
            .Controls.Add(btnFacturas)
            posxGestionEstudio = posxGestionEstudio + 75

            Dim btnInformesProyectos As New Button
            With btnInformesProyectos
                .Size = New Size(72, 72)
                .Location = New Point(posxGestionEstudio, 2)
                .BackColor = SystemColors.Control
                .Image = My.Resources.btnInformes_64
                AddHandler .Click, AddressOf clicbtnProyectosInformes
            End With
            .Controls.Add(btnInformesProyectos)
        End With
    End Sub
    Private Sub clicbtnProyectosInformes(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With frmInformesProyectos
            ' Activities load before the listing, and the listing loads after the year is set.
            .cargarActividades()
            .udEjercicio.Value = udEjercicio.Value
            .cargarListado()
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnGestionEjecucion(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With frmListadoEjecucionProyectos
            ' The year is set before activities and listing load, and the search box gets focus
            ' before the modal dialog opens.
            .udEjercicio.Value = udEjercicio.Value
            .cargarActividades()
            .cargarListado()
            .txtBuscar.Select()
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnProyectosProyectos(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With frmListadoProyectos
            .udEjercicio.Value = udEjercicio.Value
            .cargarActividades()
            .cargarListado()
            .txtBuscar.Select()
            .ShowDialog()
        End With
    End Sub
    Private Sub controlesPersonalizado()

        ' Only these two licence ids get the custom tab. For any other licence the page stays off
        ' tcControles after cargarContoles has removed it.
        If IDLICENCIA = 18 Or IDLICENCIA = 79 Then

            With tpPersonalizado

                .Controls.Clear()
                tcControles.TabPages.Add(tpPersonalizado)
                Dim posx As Integer = 3


                Dim btnParteTrabajoPV As New Button
                With btnParteTrabajoPV
                    .Size = New Size(72, 72)
                    .Location = New Point(posx, 2)
                    .BackColor = SystemColors.Control
                    .Image = My.Resources.partes_trabajo_64
                    AddHandler .Click, AddressOf clicbtnIngresosParteTrabajo
                End With
                .Controls.Add(btnParteTrabajoPV)
                posx = posx + 75


                Dim btnAlbaranPiezas As New Button
                With btnAlbaranPiezas
                    .Size = New Size(72, 72)
                    .Location = New Point(posx, 2)
                    .BackColor = SystemColors.Control
                    .Image = My.Resources.albaranes_64
                    AddHandler .Click, AddressOf clicbtnIngresosAlbaranesPiezas
                End With
                .Controls.Add(btnAlbaranPiezas)
                ' Left-hand buttons land at x = 3, 78 and 153.
                posx = posx + 75

                Dim btnFacturasPiezas As New Button
                With btnFacturasPiezas
                    .Size = New Size(72, 72)
                    .Location = New Point(posx, 2)
                    .BackColor = SystemColors.Control
                    .Image = My.Resources.facturas_64
                    AddHandler .Click, AddressOf clicbtnIngresosFacturasPiezas
                End With
                .Controls.Add(btnFacturasPiezas)
                posx = posx + 75


                ' The report button goes at the right edge, again measured from tpHospedaje's
                ' width.
                posx = tpHospedaje.Width - 75

                Dim btnInformeTrabajadoresPV As New Button
                With btnInformeTrabajadoresPV
                    .Size = New Size(72, 72)
                    .Location = New Point(posx, 2)
                    .BackColor = SystemColors.Control
                    .Image = My.Resources.btnInformeTrabajdroes_64
                    AddHandler .Click, AddressOf clicbtnInformesPiezasFabricadas
                End With
                .Controls.Add(btnInformeTrabajadoresPV)
                posx = posx - 75

            End With


        End If

    End Sub

    Private Sub clicbtnInformesPiezasFabricadas(sender As Object, e As EventArgs)

        With frmPiezasFabricadas

            ' Unlike most handlers, this report uses the calendar year of today rather than the
            ' main form's working year.
            .lbdestino.Text = "principal"

            .udEjercicio.Value = Date.Now.Year

            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnIngresosFacturasPiezas(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With frmListadoFacturasPiezas

            .udEjercicio.Value = udEjercicio.Value
            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)
            ' fechasMes runs after the month and year are set, because it builds the range from
            ' both.
            .fechasMes()

            .cargarActividades()

            .cargarListado()
            .txtBuscar.Select()

            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnIngresosAlbaranesPiezas(ByVal sender As System.Object, ByVal e As System.EventArgs)
        With frmListadoAlbaranesPiezas


            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)

            .udEjercicio.Value = udEjercicio.Value


            .fechasMes()
            .cargarActividades()
            ' States are loaded and the search box focused before the listing is filled, so
            ' cargarListado runs last before the dialog opens.
            .comboEstado()
            .txtBuscar.Select()

            .cargarListado()
            .ShowDialog()

        End With
    End Sub
    ''' <summary>
    ''' Wired with Handles to a menu item, not with AddHandler when the tab is built, so it answers
    ''' clicks whatever the licence.
    ''' </summary>
    Private Sub clicbtnPersonalizadoPiezas(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductosPiezasToolStripMenuItem.Click
        With frmListadoPiezas

            .lbDestino.Text = "principal"

            .cargarListado()

            .ShowDialog()
        End With
    End Sub
End Class
