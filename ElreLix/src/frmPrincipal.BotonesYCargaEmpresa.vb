' Main-form handlers here open modal child forms for tax returns, accounting reports, payroll,
' expenses and income. Most copy the fiscal year selected in udEjercicio into the child form, set
' starting filters such as the current month name or a quarter worked out from the previous month,
' call the child's loading methods in a fixed order, and then show it with ShowDialog. Many call
' cargarNotificaciones after the dialog closes. Forms referenced by class name are Visual Basic
' default instances, so their fields keep their values between openings unless a handler resets
' them. cargarEmpresa loads the company named in the local control row: it reloads the active
' user's permissions, reads the company row, makes sure the company's server database exists and
' is up to date, checks for a matching certificate, and sets visibility and notifications.
Imports System.Security.Cryptography.X509Certificates
Imports System.Globalization

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "Controles"

    ''' <summary>
    ''' Activities are loaded before the dialog opens. ShowDialog blocks until the form closes, so
    ''' notifications are reloaded only after the user has finished with it.
    ''' </summary>
    Private Sub clicbtnComunicacionesDocumento(sender As Object, e As EventArgs)
        With frmSubirDocumento
            .cargarActividades()
            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

    Private Sub clicbtnObligacionesLegalizacion(sender As Object, e As EventArgs)
        ' Only the year is passed in; this form gets no period and no loading call from here.
        With frmLegalizacionNeo
            .udEjercicio.Value = udEjercicio.Value
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnObligaciones349(sender As Object, e As EventArgs)
        ' The quarter comes from the previous month, so February to April give "1T" and
        ' November, December and January give "4T". In January that is 4T of the previous year,
        ' as in frmMod309.
        Dim trimestres = Date.Now.AddMonths(-1).Month

        With frmMod349
            .udEjercicio.Value = udEjercicio.Value
            ' This overrides the year that was just copied from udEjercicio, whatever year the
            ' user had selected.
            If Date.Now.Month = 1 Then .udEjercicio.Value = Date.Now.Year - 1

            ' Select Case True runs the first case whose condition is true. The month is always
            ' between 1 and 12, so exactly one branch runs. Example: any day in July gives June,
            ' month 6, which loads "2T".
            Select Case True
                Case trimestres >= 1 And trimestres <= 3
                    .cargarDatos("1T")
                Case trimestres >= 4 And trimestres <= 6
                    .cargarDatos("2T")
                Case trimestres >= 7 And trimestres <= 9
                    .cargarDatos("3T")
                Case trimestres >= 10 And trimestres <= 12
                    .cargarDatos("4T")
            End Select

            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnObligaciones347(sender As Object, e As EventArgs)
        ' Model 347 gets the year and a plain cargarDatos call, with no quarter.
        With frmMod347
            .udEjercicio.Value = udEjercicio.Value
            .cargarDatos()

            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnObligaciones309(sender As Object, e As EventArgs)

        ' Unlike the other handlers, this one creates a new instance inside Using, so the form is
        ' disposed on close and keeps no state between openings. It also receives no year from
        ' udEjercicio.
        Using formulario309 As New frmMod309
            formulario309.ShowDialog()
        End Using

        cargarNotificaciones()
    End Sub

    ''' <summary>
    ''' The period type comes from the caller as an extra parameter and is stored on the form before
    ''' it is shown, along with the selected year.
    ''' </summary>
    Private Sub clicbtnObligaciones303(sender As Object, e As EventArgs, periodicidad As String)
        With frmMod303_390
            .udEjercicio.Value = udEjercicio.Value
            .periodicidad = periodicidad
            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

    Private Sub clicbtnObligaciones131(sender As Object, e As EventArgs)
        ' Model 131 opens only the frmContruccion form.
        frmContruccion.ShowDialog()
    End Sub

    Private Sub clicbtnObligaciones130(sender As Object, e As EventArgs)
        Dim periodo As Integer

        With frmMod130
            .udEjercicio.Value = udEjercicio.Value

            ' The quarter is chosen from the previous month, as for model 349, but without the
            ' January year change. In January this selects 4T while keeping whatever year is in
            ' udEjercicio.
            Dim trimestres = Date.Now.AddMonths(-1)
            periodo = trimestres.Month

            Select Case True
                Case periodo >= 1 And periodo <= 3
                    ' pnSelecControl is placed 3 pixels left of the chosen quarter's button, and
                    ' periodo is set before cargarModelo so the model loads for that quarter.
                    .pnSelecControl.Left = (.btnTrimestre1.Left - 3)
                    .periodo = "1T"
                    .cargarModelo()
                Case periodo >= 4 And periodo <= 6
                    .pnSelecControl.Left = (.btnTrimestre2.Left - 3)
                    .periodo = "2T"
                    .cargarModelo()
                Case periodo >= 7 And periodo <= 9
                    .pnSelecControl.Left = (.btnTrimestre3.Left - 3)
                    .periodo = "3T"
                    .cargarModelo()
                Case periodo >= 10 And periodo <= 12
                    .pnSelecControl.Left = (.btnTrimestre4.Left - 3)
                    .periodo = "4T"
                    .cargarModelo()
            End Select

            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

    Private Sub clicbtnObligaciones115(sender As Object, e As EventArgs)
        Dim periodo As Integer

        With frmMod115_180
            .udEjercicio.Value = udEjercicio.Value

            ' Same previous-month quarter logic as clicbtnObligaciones130, applied to
            ' frmMod115_180, again without adjusting the year in January.
            Dim trimestres = Date.Now.AddMonths(-1)
            periodo = trimestres.Month

            Select Case True
                Case periodo >= 1 And periodo <= 3
                    .pnSelecControl.Left = (.btnTrimestre1.Left - 3)
                    .periodo = "1T"
                    .cargarModelo()
                Case periodo >= 4 And periodo <= 6
                    .pnSelecControl.Left = (.btnTrimestre2.Left - 3)
                    .periodo = "2T"
                    .cargarModelo()
                Case periodo >= 7 And periodo <= 9
                    .pnSelecControl.Left = (.btnTrimestre3.Left - 3)
                    .periodo = "3T"
                    .cargarModelo()
                Case periodo >= 10 And periodo <= 12
                    .pnSelecControl.Left = (.btnTrimestre4.Left - 3)
                    .periodo = "4T"
                    .cargarModelo()
            End Select

            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

    Private Sub clicbtnObligaciones111(sender As Object, e As EventArgs)
        Dim periodo As Integer

        With frmMod111_190
            .udEjercicio.Value = udEjercicio.Value

            ' Same previous-month quarter logic as clicbtnObligaciones130, applied to
            ' frmMod111_190.
            Dim trimestres = Date.Now.AddMonths(-1)
            periodo = trimestres.Month

            Select Case True
                Case periodo >= 1 And periodo <= 3
                    .pnSelecControl.Left = (.btnTrimestre1.Left - 3)
                    .periodo = "1T"
                    .cargarModelo()
                Case periodo >= 4 And periodo <= 6
                    .pnSelecControl.Left = (.btnTrimestre2.Left - 3)
                    .periodo = "2T"
                    .cargarModelo()
                Case periodo >= 7 And periodo <= 9
                    .pnSelecControl.Left = (.btnTrimestre3.Left - 3)
                    .periodo = "3T"
                    .cargarModelo()
                Case periodo >= 10 And periodo <= 12
                    .pnSelecControl.Left = (.btnTrimestre4.Left - 3)
                    .periodo = "4T"
                    .cargarModelo()
            End Select

            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

    Private Sub clicbtnContabilidadBs(sender As Object, e As EventArgs)
        ' The year is set before cargarActividades and cargarListado, so the listing loads for the
        ' selected year.
        With frmInformBs
            .udEjercicio.Value = udEjercicio.Value
            .cargarActividades()
            .cargarListado()
            .ShowDialog()
        End With

    End Sub

    Private Sub clicbtnContabilidadSs(sender As Object, e As EventArgs)
        With frmInformeSs
            .udEjercicio.Value = udEjercicio.Value
            .cargarActividades()
            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnContabilidadPyg(sender As Object, e As EventArgs)
        With frmInformePyg
            .udEjercicio.Value = udEjercicio.Value
            ' Both range labels get a slash followed by the selected year.
            .lbDesdeEjercicio.Text = "/" & udEjercicio.Value
            .lbHastaEjercicio.Text = "/" & udEjercicio.Value
            .cargarActividades()
            .cargarListado()
            .ShowDialog()
        End With
    End Sub

    Private Sub clicbtnContabilidadApuntes(sender As Object, e As EventArgs)
        With frmListadoAsientos
            .udEjercicio.Value = udEjercicio.Value
            ' Format with "MMMM" gives the full month name in the current culture, and ProperCase
            ' capitalises it. For example, "marzo" becomes "Marzo". The text is set before
            ' seleccionarMes runs.
            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)

            .seleccionarMes()
            .cargarActividades()
            .cargarListado()

            ' Focus goes to the search box before ShowDialog so it is active when the form
            ' appears.
            .txtbusca.Select()
            .ShowDialog()
        End With

    End Sub

    Private Sub clicbtnContabilidadCuentas(sender As Object, e As EventArgs)
        With frmListadoSubCuentas
            ' strCuenta is cleared a few lines down, before cargarListado, so an account left on
            ' this default instance from an earlier opening does not carry over.
            .lbdestino.Text = "principal"
            .udEjercicio.Value = udEjercicio.Value
            .txtTipoBusqueda.Text = "contenido"
            ' This is the only cargarActividades call here that takes an argument.
            .cargarActividades(True)
            .strCuenta = ""
            .cargarListado()
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

    Private Sub clicbtnRrhhRecibos(sender As Object, e As EventArgs)

        frmListadoRecibosNomina.ShowDialog()

        cargarNotificaciones()
    End Sub

    Private Sub clicbtnRrhhNominasVisor(sender As Object, e As EventArgs)

        frmListadoNominasVisor.ShowDialog()
        cargarNotificaciones()
    End Sub

    Private Sub clicbtnRrhhNominas(sender As Object, e As EventArgs)
        With frmListadoNominas
            ' The month name is built the same way as in clicbtnContabilidadApuntes and is set
            ' before the year and loading calls.
            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)
            .udEjercicio.Value = udEjercicio.Value
            .cargarActividades()
            .cargarListado()
            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

    ''' <summary>
    ''' Unlike the other handlers in this file, this one is bound with a Handles clause, to the
    ''' personnel menu item.
    ''' </summary>
    Private Sub clicbtnRrhhObreros(sender As Object, e As EventArgs) Handles TrabajadoresPersonalToolStripMenuItem.Click
        With frmListadoObreros
            .destino.Text = "principal"
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnSoporteContGastosRecibos(sender As Object, e As EventArgs)
        frmContruccion.ShowDialog()
    End Sub

    Private Sub clicbtnGastosFacturas(sender As Object, e As EventArgs)
        frmListadoGastos.ShowDialog()
        cargarNotificaciones()
    End Sub

    Private Sub clicbtnGastosProveedores(sender As Object, e As EventArgs)
        listadoProveedores()
    End Sub

    ''' <summary>
    ''' Holds the body of the suppliers handler; it marks the caller as "principal" through destino
    ''' before showing the list.
    ''' </summary>
    Private Sub listadoProveedores()
        With frmListadoProveedores
            .destino.Text = "principal"
            .ShowDialog()
        End With
    End Sub
    Private Sub clicbtnIngresosParteTrabajo(sender As Object, e As EventArgs)
        With frmListadoParteTrabajoPiezas
            ' The month text and year are set before fechasMes, which runs before the listing is
            ' loaded.
            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)
            .udEjercicio.Value = udEjercicio.Value
            .fechasMes()
            .cargarActividades()
            .cargarListado()
            .ShowDialog()

        End With
    End Sub

    Private Sub clicbtnIngresosAlbaranes(sender As Object, e As EventArgs)
        With frmListadoAlbaranes
            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)
            .udEjercicio.Value = udEjercicio.Value
            .fechasMes()

            .txtTipoBusqueda.Text = "contenido"
            .txtSituacion.Text = "Todos"

            ' Focus is set on the search box while the form is still being prepared; it takes
            ' effect once the dialog is shown.
            .txtBuscar.Select()


            .cargarActividades()
            .cargarSeries()

            .cargarFuentesCobro()

            ' txtFormaPago is set after cargarFuentesCobro, so whatever that method leaves in the
            ' box is replaced with "Todas" before cargarListado.
            .txtFormaPago.Text = "Todas"

            .cargarListado()
            .ShowDialog()

        End With

    End Sub

    Private Sub clicbtnGestionPresupuestos(sender As Object, e As EventArgs)
        With frmListadoPresupuestos
            ' Here activities load before the year is copied; only cargarListado comes after the
            ' year.
            .cargarActividades()
            .udEjercicio.Value = udEjercicio.Value
            .cargarListado()

            .txtBuscar.Select()

            .ShowDialog()

        End With
    End Sub

    ''' <summary>
    ''' Public and without event arguments, so it can be called directly as well as from a menu.
    ''' </summary>
    Public Sub clicbtnIngresosClientes()
        With frmListadoClientes
            .lbDestino.Text = "principal"
            .ShowDialog()
        End With
        cargarNotificaciones()
    End Sub

    Private Sub clicbtnIngresosProforma(sender As Object, e As EventArgs)
        With frmListadoProformas
            .txtTipoBusqueda.Text = "contenido"
            .txtSujeto.Text = "Cliente"

            .udEjercicio.Value = udEjercicio.Value
            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)

            .fechasMes()
            .cargarSeries()


            .cargarActividades()

            ' txtSerie is set after cargarSeries, so the loaded series box ends up showing "Todas"
            ' when cargarListado runs.
            .txtSerie.Text = "Todas"
            .cargarListado()
            .txtBuscar.Select()
            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

    Public Sub clicbtnIngresosFacturas()
        With frmListadoFacturas
            .udEjercicio.Value = udEjercicio.Value
            .txtMes.Text = StrConv(Format(Date.Now, "MMMM"), VbStrConv.ProperCase)

            .fechasMes()
            .cargarSeries()
            .cargarActividades()

            ' As with proformas, "Todas" replaces the series text after cargarSeries and before
            ' the listing loads.
            .txtSerie.Text = "Todas"
            .cargarListado()
            .txtBuscar.Select()

            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

    Public Sub clicbtnIngresosRecibos()
        ' Only the two filter boxes are set; no year, month or loading call is made before the
        ' dialog opens.
        With frmListadoRecibos
            .txtFormaPago.Text = "Todas"
            .txtSituacion.Text = "Todos"

            .ShowDialog()
        End With

        cargarNotificaciones()
    End Sub

#End Region

#Region "Metodos Base"

    Public Sub cargarEmpresa()

        Dim dtUsuario As DataTable

        ' The labels are cleared first, so they stay empty when the control row has no company id.
        lbId.Text = ""
        lbNombre.Text = ""
        lbCif.Text = ""
        lbTipoIva.Text = ""
        lbComunicaciones.Text = comunicacion

        'compruebo si existe la empresa en la base de datos
        If Not IsDBNull(modComunes.RWCONTROL.Item("idempresa")) Then

            ' The company id is read from the local control row and used as text in the SQL
            ' statements that follow.
            lbId.Text = modComunes.RWCONTROL.Item("idempresa")

            'compruebo el usuario activo
            dtUsuario = modConexionServer.consultar("SELECT usuarios.id, usuarios.clave, " _
                                  & "usuariosPermisos.permisoGeneral, usuariosPermisos.permisoIngresos, usuariosPermisos.permisoHospedaje, usuariosPermisos.permisoVehiculosLogistica, usuariosPermisos.permisoAlmacen, usuariosPermisos.permisoExtintores, usuariosPermisos.permisoGastos, usuariosPermisos.permisoAcademia, usuariosPermisos.permisoRrhh, " _
                                  & "usuariosPermisos.permisoContabilidad, usuariosPermisos.permisoSoporteContabilidad, usuariosPermisos.permisoObligaciones, usuariosPermisos.permisoComunicaciones, usuariosPermisos.permisoProyectos, usuarios.empresas, usuarios.nombre " _
                                  & "FROM usuariosPermisos JOIN usuarios ON usuariosPermisos.idusuario = usuarios.id " _
                                  & "WHERE usuariosPermisos.idusuario =" & modLicencia.RWUSUARIOACTIVO.Item("id") & " And usuariosPermisos.idempresa = " & lbId.Text & "", modConexionServer.bdComunServer)

            'actualizo los datos de RWUSUARIOACTIVO
            If dtUsuario.Rows.Count > 0 Then
                ' With licence 18 the current RWUSUARIOACTIVO row is kept. For other licences it
                ' is replaced by the joined user and permission row for this company, but only
                ' when that row exists.
                If modLicencia.IDLICENCIA <> 18 Then
                    modLicencia.RWUSUARIOACTIVO = dtUsuario.Rows(0)
                End If
            End If

            tsmiUsuarios.Visible = True

            IDEMPRESAACTIVA = modComunes.RWCONTROL.Item("idempresa")
            ' The common server's control table is updated with the active company only when the
            ' active user's id is 12.
            If modLicencia.RWUSUARIOACTIVO.Item("id") = 12 Then
                modConexionServer.execSql("UPDATE control SET empresaActiva=" & IDEMPRESAACTIVA & "", modConexionServer.bdComunServer)
            End If


            ' The version is the label text with "Version:" removed and surrounding spaces
            ' trimmed.
            versionAplicacion = Trim(lbVersion.Text.Replace("Version:", ""))

            ' The LEFT JOIN keeps the company row even when it has no obligations row; in that
            ' case the obligations columns are null. Rows(0) throws if no company matches the id.
            RWEMPRESA = modConexionServer.consultar("SELECT empresas.*, empresa_obligaciones.sii, empresa_obligaciones.nombreContacto nombreObligaciones, empresa_obligaciones.apellido1Contacto apellido1Obligaciones, empresa_obligaciones.apellido2Contacto apellido2Obligaciones, empresa_obligaciones.telefono_contacto telefonoOblicaciones FROM empresas LEFT JOIN empresa_obligaciones ON empresas.id=empresa_obligaciones.idempresa WHERE empresas.id=" & lbId.Text & "", modConexionServer.bdComunServer).Rows(0)

            'nombre  cif empresa
            lbCif.Text = RWEMPRESA.Item("cif")

            lbNombre.Text = RWEMPRESA.Item("nombre") & " " & RWEMPRESA.Item("apellido1") & " " & RWEMPRESA.Item("apellido2")
            ' The company database name is USUARIOSERVIDOR, then "_god_emp", then the company id.
            bdEmpresaServer = USUARIOSERVIDOR & "_god_emp" & lbId.Text
            Dim versionActCliente As Double = 1

            ' The local version is parsed with the invariant culture, so a dot is the decimal
            ' separator whatever the machine's regional settings.
            Double.TryParse(modComunes.RWCONTROL.Item("version").ToString.Trim, Globalization.NumberStyles.Any, CultureInfo.InvariantCulture, versionActCliente)
            Dim versionBaseCliente As Double = 1
            Dim RWCONTROLSERVER As DataRow
            ' If the server control table can't be read, actualizaBaseEmpresaServer is called and
            ' the read is retried once; a second failure is not caught here.
            Try
                RWCONTROLSERVER = modConexionServer.consultar("SELECT * FROM control", bdEmpresaServer).Rows(0)
            Catch ex As Exception
                actualizaBaseEmpresaServer(bdEmpresaServer, versionActCliente, RWEMPRESA, False)
                RWCONTROLSERVER = modConexionServer.consultar("SELECT * FROM control", bdEmpresaServer).Rows(0)
            End Try

            Dim my_store_context As System.Security.Cryptography.X509Certificates.X509Store
            Dim fcs As System.Security.Cryptography.X509Certificates.X509Certificate2Collection

            ' ----------------------------------------------------------------------------------------------------------
            ' Abrimos el almacén de certificados de windows(CurrentUser\My) y buscamos el certificado a usar por CIF
            ' ----------------------------------------------------------------------------------------------------------
            my_store_context = New System.Security.Cryptography.X509Certificates.X509Store(System.Security.Cryptography.X509Certificates.StoreName.My, System.Security.Cryptography.X509Certificates.StoreLocation.CurrentUser)
            ' The store is opened read-only and closed as soon as the search is done.
            my_store_context.Open(System.Security.Cryptography.X509Certificates.OpenFlags.ReadOnly)
            ' FindBySubjectName matches the CIF anywhere in a certificate's subject name, and
            ' passing False includes certificates that fail validation, such as expired ones.
            fcs = my_store_context.Certificates.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindBySubjectName, RWEMPRESA.Item("cif"), False)
            my_store_context.Close()

            If fcs.Count > 0 Then
                CERTIFICADOELECTRONICOEMPRESA = True
            Else
                CERTIFICADOELECTRONICOEMPRESA = False
            End If

            ' The server value is turned into a string with the invariant culture before parsing,
            ' so both versions are compared on the same decimal rules.
            Double.TryParse(Convert.ToString(RWCONTROLSERVER.Item("version"), CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, versionBaseCliente)

            ' The update runs only when the local version is strictly higher. Example: a local 2.1
            ' against a server 2.0 updates; equal values leave the database as it is.
            If versionActCliente > versionBaseCliente Then
                actualizaBaseEmpresaServer(bdEmpresaServer, versionActCliente, RWEMPRESA, False)
            End If


            'tipo iva
            lbTipoIva.Text = RWEMPRESA.Item("iva")

            'permisos de empresa
            If RWEMPRESA.Item("almServicios") Then
                ' Any one of the three stock flags is enough to show btnProductos; none of them
                ' hides it.
                btnProductos.Visible = True
            End If

            If RWEMPRESA.Item("almMateriales") Then
                btnProductos.Visible = True
            End If

            If RWEMPRESA.Item("almMaquinaria") Then
                btnProductos.Visible = True
            End If
            ' Licence 18 also shows the WhatsApp button, starts tm500 and calls
            ' iniciarCampanaSolicitudes.
            If modLicencia.IDLICENCIA = 18 Then
                btnWhatsapp.Visible = True
                tm500.Start()
                iniciarCampanaSolicitudes()
            End If


            ' The rest of the control setup is handed the company row loaded above.
            cargarContoles(RWEMPRESA)


            If Not IsDBNull(modComunes.RWCONTROL.Item("antelacionnotificaciones")) Then

                ' The null check uses the cached RWCONTROL, but the value is read through a fresh
                ' query via modConexionApp. Notifications are loaded only when that setting is
                ' present.
                udAntelacionNotificaciones.Value = modConexionApp.consultar("SELECT * FROM control").Rows(0).Item("antelacionnotificaciones")

                cargarNotificaciones()
            End If
        End If

    End Sub

#End Region


End Class
