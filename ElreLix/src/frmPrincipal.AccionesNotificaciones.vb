' Opens the task behind a notification when the user double-clicks it in the notifications list.
' The handler splits the selected item's text on underscores and branches on the first piece. Each
' branch fills a dialog form from the item's sub-items and from this form's state, such as the
' fiscal-year spinner udEjercicio, the company id in lbId and the active user's permission row
' RWUSUARIOACTIVO. It then calls that form's loaders in a fixed order and shows the form modally.
' When the branch finishes, whether it shows a dialog, leaves early or matches nothing,
' cargarNotificaciones reloads the list.
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Private Sub lvNotificaciones_DoubleClick(sender As Object, e As EventArgs) Handles lvNotificaciones.DoubleClick
        Dim accion() As String
        ' The item text has the form prefix or prefix_argument. For example, "ComprasRevision_12"
        ' gives accion(0) = "ComprasRevision" and accion(1) = "12". Only the ComprasRevision
        ' branch reads accion(1); every other branch uses only the prefix.
        accion = lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).Text.Split("_")
        Select Case accion(0)
            Case "domiciliacionproveedor"
                With frmEditarReciboCompra
                    .Text = "Modificar Recibo"
                    ' Column 3 of the notification holds the id of the record to open, here the
                    ' supplier receipt. It is placed in lbidRecibo before cargarRecibo runs, so
                    ' the receipt is loaded after its id is set.
                    .lbidRecibo.Text = lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(3).Text
                    .cargarRecibo()
                    .ShowDialog()
                End With

            Case "hpdReserva"
                With frmEditarReserva
                    .cargarTipos()
                    .lbDestino.Text = ""
                    .cargarActividades()
                    .cargarMediadores()
                    ' The type, activity and mediator lists are filled before this point, and the
                    ' reservation id from column 3 is placed in lbid before cargarDatos runs. The
                    ' Facturar button is shown only on this path.
                    .lbid.Text = lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(3).Text
                    .btnFacturar.Visible = True
                    .cargarDatos()
                    .ShowDialog()
                End With

            Case "hpdGuardiacivil"
                With frmEditarParteViajeros
                    .NuevoFichero()
                    .ShowDialog()
                End With

            Case "hpdMinisterioReservas"
                With frmEditarParteMinisterio
                    .cargarLocales()
                    .lbOperacion.Text = "Alta"
                    .lbComunicacion.Text = "Reserva de hospedaje"
                    ' cargarLocales runs before this line so that the combo box has items to
                    ' select from. The value in column 3 is converted with CInt, so it must be
                    ' numeric text, and it selects the premises by value.
                    .txtLocal.SelectedValue = CInt(lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(3).Text)
                    .cargarDatos()
                    .ShowDialog()
                End With
            Case "hpdMinisterioAnulacionReservas"
                With frmEditarParteMinisterio
                    ' The cancellation variant marks both labels in red and hides the premises
                    ' selector and its caption. It also skips cargarLocales, so no premises is
                    ' chosen before cargarDatos.
                    .lbOperacion.Text = "Anulación"
                    .lbOperacion.ForeColor = Color.Red
                    .lbComunicacion.Text = "Reserva de hospedaje"
                    .lbComunicacion.ForeColor = Color.Red
                    .Label3.Visible = False
                    .txtLocal.Visible = False
                    .cargarDatos()
                    .ShowDialog()
                End With
            Case "hpdEnvioEnlacePrechekin"
                With frmEnvioMasivoAutochekin
                    .cargaDatos()
                    .ShowDialog()
                End With
            Case "hpdMinisterioAnulacionParteViajero"
                With frmEditarParteMinisterio
                    ' This follows the same cancellation setup as above, but the communication is
                    ' a traveller report instead of a lodging reservation.
                    .lbOperacion.Text = "Anulación"
                    .lbOperacion.ForeColor = Color.Red
                    .lbComunicacion.Text = "Parte de viajeros"
                    .lbComunicacion.ForeColor = Color.Red
                    .Label3.Visible = False
                    .txtLocal.Visible = False
                    .cargarDatos()
                    .ShowDialog()
                End With
            Case "hpdMinisterioParteViajero"
                With frmEditarParteMinisterio
                    .cargarLocales()
                    .lbOperacion.Text = "Alta"
                    .lbComunicacion.Text = "Parte de viajeros"
                    ' This mirrors the lodging "Alta" branch: premises are loaded, the value from
                    ' column 3 is selected, and only then is cargarDatos called.
                    .txtLocal.SelectedValue = CInt(lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(3).Text)
                    .cargarDatos()
                    .ShowDialog()
                End With

            Case "contabilizaremitidas"
                With frmContabilizarFactura
                    .cargarListado()
                    .ShowDialog()
                End With

            Case "contabilizarcobros"
                With frmContabilizarCobros
                    .cargarListado()
                    .ShowDialog()
                End With

            Case "recibidasContabilidad"
                With frmEditarAsientoInterprete
                    .cargarActividades(0)
                    .txtTipoDocumento.Text = "Fact. Recibida"
                    ' The accounting date is shown as day/month, and lbejercicio supplies the
                    ' "/year" suffix from the main form's year. Exactly one of the next three
                    ' lines applies. A past year gets "31/12", the current year gets today's day
                    ' and month, and a future year gets "01/01".
                    .lbejercicio.Text = "/" & udEjercicio.Value
                    If udEjercicio.Value < Date.Now.Year Then .txtFecha.Text = "31/12"
                    If udEjercicio.Value = Date.Now.Year Then .txtFecha.Text = Format(Date.Now, "dd/MM")
                    If udEjercicio.Value > Date.Now.Year Then .txtFecha.Text = "01/01"
                    .cargarTipos_operacion()
                    .cargarImpuestos(Date.Now, "")
                    .cargarRevision()
                    ' Opened from this notification, the interpreter form starts with its
                    ' automatic-interpretation button disabled.
                    .btnInterpretarAutomatico.Enabled = False
                    .ShowDialog()
                End With

            Case "emitidasContabilidad"
                With frmEditarAsientoInterprete
                    .cargarActividades(0)
                    .txtTipoDocumento.Text = "Fact. Expedida"
                    ' This uses the same year and default-date rule as the received-invoice
                    ' branch, with the document type set to issued invoice.
                    .lbejercicio.Text = "/" & udEjercicio.Value
                    If udEjercicio.Value < Date.Now.Year Then .txtFecha.Text = "31/12"
                    If udEjercicio.Value = Date.Now.Year Then .txtFecha.Text = Format(Date.Now, "dd/MM")
                    If udEjercicio.Value > Date.Now.Year Then .txtFecha.Text = "01/01"
                    .cargarTipos_operacion()
                    .cargarImpuestos(Date.Now, "")
                    .cargarRevision()
                    .btnInterpretarAutomatico.Enabled = False
                    .ShowDialog()
                End With

            Case "amortizacionesContabilidad"
                With frmEditarAsiento
                    ' The year is handed to the entry form before anything else, ahead of the
                    ' activity load, the "Apunte" form setup and generarAportizaciones. Both extra
                    ' buttons are made visible before that last call.
                    .ejercicio = udEjercicio.Value
                    .cargarActividades(0)
                    .lbDestino.Text = "asientos"
                    .txtTipoDocumento.Text = "Apunte"
                    .cargarFormulario("Apunte")
                    .btnImportarExcel.Visible = True
                    .btnProcesos.Visible = True
                    .generarAportizaciones()
                    .ShowDialog()
                End With

            Case "cuentasContablesRevision"
                'Diccionario/Cuentas contables en revision (notificación)
                With frmListadoSubCuentas
                    .lbdestino.Text = "principal"
                    ' The account listing is set to the main form's year. strCuenta is set to
                    ' empty and ptesRevision to True before cargarListado, so the listing is built
                    ' from those values.
                    .udEjercicio.Value = Me.udEjercicio.Value
                    .txtTipoBusqueda.Text = "contenido"
                    .cargarActividades(True)
                    .strCuenta = ""
                    .ptesRevision = True
                    .cargarListado()
                    .StartPosition = FormStartPosition.CenterParent
                    .ShowDialog()
                End With
            Case "ComprasRevision"
                ' The part after the underscore is converted to Integer and becomes the purchases
                ' listing's year. A notification without a second segment, or with non-numeric
                ' text there, fails at this point.
                Dim id As Integer = accion(1)
                With frmListadoCompras
                    .udEjercicio.Value = id
                    .cargarActividades()
                    .revision = True
                    .ShowDialog()
                End With

            Case "incidenciaContabilidad"
                With frmListadoIncidenciasContables
                    ' One listing form serves both incidence notifications. The Boolean passed to
                    ' cargarListado is False for the open-incidence notice and True for the
                    ' resolved one.
                    .cargarListado(False)
                    .ShowDialog()
                End With
            Case "incidenciaContabilidadResuelta"
                With frmListadoIncidenciasContables
                    .cargarListado(True)
                    .ShowDialog()
                End With

            Case "cuotascliente"
                With frmAutoFacturacion
                    .chAlbaranes.Checked = True
                    .chCuotas.Checked = True
                    .chPendientes.Checked = True
                    ' Column 4 gives the date and column 3 gives the value passed to
                    ' cargarActividades, which runs before cargarListado. All three checkboxes are
                    ' ticked first.
                    .txtFecha.Text = lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(4).Text
                    .cargarActividades(lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(3).Text)
                    .txtCriterio.Text = "contenido"
                    .cargarListado()
                    .ShowDialog()
                End With

            Case "domiciliacioncliente"
                'NOTIFICACIÓN creada por la domiciliación
                Dim RS As DataTable = modConexionServer.consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & Val(lbId.Text) & " AND pordefecto=true", modConexionServer.bdComunServer)
                ' With no default account, Exit Select skips the remittance dialog. The
                ' notification list below is still reloaded.
                If RS.Rows.Count = 0 Then Exit Select
                With frmEditarRemesa
                    .cargarCuentas()
                    ' cargarCuentas runs first, and then the default account number and its suffix
                    ' are written into the remittance form.
                    .txtCuentas.Text = RS.Rows(0)("cuentabanco")
                    .txtSufijo.Text = RS.Rows(0)("sufijo")
                    ' The bank code is the four characters starting at position 5 of the account
                    ' number. Quotes are doubled before the code goes into the SQL literal, and
                    ' the first matching row gives the bank name; with no row the name stays empty.
                    Dim bancos As DataTable = modConexionServer.consultar("SELECT * FROM bancos WHERE codigo='" & Replace(Mid(RS.Rows(0)("cuentabanco"), 5, 4), "'", "''") & "'", modConexionServer.bdComunServer)
                    If bancos.Rows.Count > 0 Then .txtNombreBanco.Text = bancos.Rows(0)("banco")
                    ' The date from column 4 is set before nuevaRemesa, which is the last step
                    ' before the dialog opens.
                    .txtFecha.Text = lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(4).Text
                    .nuevaRemesa()
                    .ShowDialog()
                End With

            Case "escasoAlmacen"
                'NOTIFICACIÓN en stock de producto no alcanzado
                With frmListadoAlmacen
                    .txtEscasos.Text = "Todos"
                    ' The warehouse combo box on the listing form is filled by this form's own
                    ' helper, passed the combo box as an argument.
                    cargarComboAlmacenes(.txtAlmacen)
                    ' The first comma-separated value of permission block 10 in permisoIngresos is
                    ' used as a Boolean. When it is true, the group panel is shown and columns 2
                    ' and 3 get widths 200 and 300. When it is false, column 2 is collapsed to 0
                    ' and column 3 takes 500, so the two columns total 500 either way.
                    If traducirPermiso(RWUSUARIOACTIVO.Item("permisoIngresos"), 10).Split(",")(0) Then
                        .txtbusca.Width = 442
                        .pnGrupo.Visible = True
                        .lvListado.Columns(2).Width = 200
                        .lvListado.Columns(3).Width = 300
                    Else
                        .lvListado.Columns(2).Width = 0
                        .lvListado.Columns(3).Width = 500
                    End If
                    .cargarGrupos()
                    .cargarListado()
                    .ShowDialog()
                End With

            Case "transferencianomina"
                'NOTIFICACIÓN creada por el pago de transferencia con un recibo de la nómina

                With frmEditarReciboNomina
                    .Text = "Modificar Recibo"
                    .lbidRecibo.Text = lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(3).Text
                    .cargarRecibo()
                    .ShowDialog()
                End With

            Case "buzonCompras"
                With frmEditarCompraProductos
                    .Text = "Nueva Compra"
                    .lbejercicio.Text = "/" & udEjercicio.Value
                    ' The spinner value is compared with the year as text produced by Format, and
                    ' that text is converted to a number for the comparison. The effect is the
                    ' same past, current or future choice of default date used elsewhere.
                    If udEjercicio.Value < Format(Date.Now, "yyyy") Then .txtFecha.Text = "31/12"
                    If udEjercicio.Value = Format(Date.Now, "yyyy") Then .txtFecha.Text = Format(Date.Now, "dd/MM")
                    If udEjercicio.Value > Format(Date.Now, "yyyy") Then .txtFecha.Text = "01/01"
                    .cargarActividades(0)
                    ' The interpreter tab is made visible before cargarBuzon loads the inbox into
                    ' the purchase form.
                    .tcInterprete.Visible = True
                    .cargarBuzon()
                    .ShowDialog()
                End With

            Case "buzonGastos"
                With frmEditarAsientoInterprete
                    .cargarActividades(0)
                    .txtTipoDocumento.Text = "Fact. Recibida"
                    .lbejercicio.Text = "/" & udEjercicio.Value
                    If udEjercicio.Value < Date.Now.Year Then .txtFecha.Text = "31/12"
                    If udEjercicio.Value = Date.Now.Year Then .txtFecha.Text = Format(Date.Now, "dd/MM")
                    If udEjercicio.Value > Date.Now.Year Then .txtFecha.Text = "01/01"
                    .cargarTipos_operacion()
                    .cargarImpuestos(Date.Now, "")
                    .cargarBuzon()
                    ' The second comma-separated value of permission block 1 in
                    ' permisoContabilidad is used as a Boolean. When it is false, the editor panel
                    ' is hidden and the interpreter controls are disabled. The interpreter list is
                    ' then moved up to the editor's Top so that it fills the empty space.
                    Dim R() As String = traducirPermiso(RWUSUARIOACTIVO.Item("permisoContabilidad"), 1).Split(",")
                    .pnEditor.Visible = R(1)
                    .pnControlesInterprete.Enabled = R(1)
                    .pbInterprete.Enabled = R(1)
                    If R(1) = False Then
                        .lvInterprete.Top = .pnEditor.Top
                    End If
                    .ShowDialog()
                End With
            Case "buzonCingresos"
                With frmEditarAsientoInterprete
                    .cargarActividades(0)
                    .txtTipoDocumento.Text = "Fact. Expedida"
                    .lbejercicio.Text = "/" & udEjercicio.Value
                    If udEjercicio.Value < Date.Now.Year Then .txtFecha.Text = "31/12"
                    If udEjercicio.Value = Date.Now.Year Then .txtFecha.Text = Format(Date.Now, "dd/MM")
                    If udEjercicio.Value > Date.Now.Year Then .txtFecha.Text = "01/01"
                    .cargarTipos_operacion()
                    .cargarImpuestos(Date.Now, "")
                    .cargarBuzon()
                    ' This is the same permission handling as for received invoices, applied to
                    ' the issued-invoice inbox.
                    Dim R() As String = traducirPermiso(RWUSUARIOACTIVO.Item("permisoContabilidad"), 1).Split(",")
                    .pnEditor.Visible = R(1)
                    .pnControlesInterprete.Enabled = R(1)
                    .pbInterprete.Enabled = R(1)
                    If R(1) = False Then
                        .lvInterprete.Top = .pnEditor.Top
                    End If
                    .ShowDialog()
                End With
            Case "buzonIngresos"
                With frmEditarAsientoInterprete
                    ' This inbox branch loads the issued-invoice interpreter with the usual year
                    ' and date setup. It reads no permission flag before showing the form.
                    .cargarActividades(0)
                    .txtTipoDocumento.Text = "Fact. Expedida"
                    .lbejercicio.Text = "/" & udEjercicio.Value
                    If udEjercicio.Value < Date.Now.Year Then .txtFecha.Text = "31/12"
                    If udEjercicio.Value = Date.Now.Year Then .txtFecha.Text = Format(Date.Now, "dd/MM")
                    If udEjercicio.Value > Date.Now.Year Then .txtFecha.Text = "01/01"
                    .cargarTipos_operacion()
                    .cargarImpuestos(Date.Now, "")
                    .cargarBuzon()
                    .ShowDialog()
                End With
            Case "buzonExtratobanco"
                ' The same accounting permission flag decides whether this branch runs at all.
                ' When the flag is false, Exit Select leaves without opening anything, but the
                ' list below is still refreshed.
                Dim R() As String = traducirPermiso(RWUSUARIOACTIVO.Item("permisoContabilidad"), 1).Split(",")
                'Si no tiene permiso, ignora la acción
                If R(1) = False Then Exit Select
                With frmEditarExtratoBancoInterprete
                    .cargarActividades(0)
                    .cargarBuzon()
                    .ShowDialog()
                End With

            Case "buzonNominas"
                Dim R() As String = traducirPermiso(RWUSUARIOACTIVO.Item("permisoContabilidad"), 1).Split(",")
                ' This applies the same permission gate as the bank-statement inbox before the
                ' payroll interpreter is prepared.
                If R(1) = False Then Exit Select

                With frmEditarNominaInterprete

                    .cargarActividades(0)
                    .lbejercicio.Text = "/" & udEjercicio.Value
                    If udEjercicio.Value < Date.Now.Year Then .txtFecha.Text = "31/12"
                    If udEjercicio.Value = Date.Now.Year Then .txtFecha.Text = Format(Date.Now, "dd/MM")
                    If udEjercicio.Value > Date.Now.Year Then .txtFecha.Text = "01/01"
                    .cargarBuzon()
                    .ShowDialog()
                End With
            Case "noficacionescliente"
                'NOTIFICACIONES DE CLIENTES
                With frmListaNotificaciones
                    ' The date from column 4 is stored in the list form's fecha before
                    ' cargarNotificaciones, which runs after it.
                    .fecha = lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(4).Text
                    .cargarNotificaciones()
                    .ShowDialog()
                End With

            Case "tarea"
                'NOTIFICACIONES DE TAREAS
                With frmEditarTarea
                    .Text = "Modificar tarea"
                    .chRealizada.Visible = True
                    ' lbOrigen tells the task form which source the task came from. This branch
                    ' uses "empresa" and loads with cargarTareaEmpresa; the common-node branch
                    ' below uses "comum" and cargarTareaComun. In both cases column 3 gives the
                    ' task id.
                    .lbOrigen.Text = "empresa"
                    .cargarTareaEmpresa(lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(3).Text)
                    .ShowDialog()
                End With

            Case "tareacomun"
                'NOTIFICACIONES DE TAREAS EN EL NODO COMÚN (DE OTROS USUARIOS DE LA EMPRESA)
                With frmEditarTarea
                    .Text = "Modificar tarea"
                    .chRealizada.Visible = True
                    .lbOrigen.Text = "comum"
                    .cargarTareaComun(lvNotificaciones.Items(lvNotificaciones.SelectedIndices(0)).SubItems(3).Text)
                    .ShowDialog()
                End With

            Case "solicitudesContrato"
                abrirSolicitudesAsesoria()

            Case "solicitudesContratoCliente"
                abrirSolicitudesCliente()

            Case "notificacionesDespacho"
                ' After this dialog closes, a licence id of 18 also triggers notificarIncidencias.
                ' Then the first row of the control table is reloaded into RWCONTROL and
                ' cargarEmpresa runs again, so that changes made in the dialog are picked up.
                frmNotificacionesDespacho.ShowDialog()
                If IDLICENCIA = 18 Then
                    notificarIncidencias()
                End If
                RWCONTROL = modConexionApp.consultar("SELECT * FROM control").Rows(0)
                cargarEmpresa()
        End Select

        ' This runs after every branch, including those that leave through Exit Select and
        ' prefixes with no matching Case. The list is rebuilt after any double-click.
        cargarNotificaciones()
    End Sub

End Class
