' Drives the program's main window on a dedicated STA thread. First, PrepararDatos creates a
' server user, company, user and rows in MariaDB, and sets licence globals. Then a 50 ms WinForms
' timer watches open forms: it answers the login form, records and closes any other window, and
' holds back the first appearance of each listing in Dentro so its inner control can be pressed.
' Recorrer clicks every menu item, button and tab button in turn. After each click it checks that
' the expected form name was recorded. Every problem is collected into one list and reported by a
' single assertion. Globals changed through globales are restored in Dispose.
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

''' <summary>
''' The main window, behind the licence check (licence 18, remote connection), signed in through
''' its login form as a user with every permission, on a company with every module on: each menu
''' item, toolbar button and tab button opens the form it names. The program names its databases
''' after the server user, so this class signs in to MariaDB as a user of its own: the one whose
''' common database the custom tab's parts invoices read.
''' </summary>
Public Class PrincipalTests
    Implements IDisposable
    ''' <summary>
    ''' The company id also appears in the inserted company's CIF (B00000038). USUARIO_SERVIDOR is
    ''' both the server account created in PrepararDatos and the prefix of its database names, e.g.
    ''' drarinor_god_comun.
    ''' </summary>
    Private Const EMPRESA As Integer = 38, USUARIO As String = "pruebaH", CLAVE As String = "claveH", USUARIO_SERVIDOR As String = "drarinor"
    ''' <summary>
    ''' This admin account, read from the environment or its fallback, runs the setup SQL directly
    ''' against MariaDB.
    ''' </summary>
    Private Shared ReadOnly BD_USUARIO As String = If(Environment.GetEnvironmentVariable("ELRELIX_DB_USER"), "elrelix")
    Private Shared ReadOnly BD_CLAVE As String = If(Environment.GetEnvironmentVariable("ELRELIX_DB_PASS"), "elrelix")

    ' Menu items and buttons of the window, by name, and the form each one opens.
    Private Shared ReadOnly Elementos As String(,) = {
        {"DatosComunesToolStripMenuItem", "frmListadoDatos"}, {"ClientesToolStripMenuItem", "frmListadoClientes"},
        {"ProveedoresAcreedoresToolStripMenuItem", "frmListadoProveedores"}, {"TrabajadoresPersonalToolStripMenuItem", "frmListadoObreros"},
        {"ProductosPiezasToolStripMenuItem", "frmListadoPiezas"}, {"EmpresasToolStripMenuItem", "frmListadoEmpresas"},
        {"ImformesToolStripMenuItem", "frmListadoLibros"}, {"tsmiUsuarios", "frmListaUsuarios"},
        {"VideosInteresantesToolStripMenuItem", "frmVideosInteresantes"}, {"PublicacionesToolStripMenuItem", "frmPublicaciones"},
        {"CopiaDeSeguridadToolStripMenuItem", "frmCopiaSeguridad"}, {"btnComprobarImpuestos", "frmComprobarImpuestos"},
        {"IVAToolStripMenuItem", "frmListadoIvas"}, {"mnConexiones", "frmEditarConexion"}, {"mnOpciones", "frmOpciones"},
        {"TutorialesToolStripMenuItem", "frmTutoriales"}, {"LicenciaToolStripMenuItem", "frmLicencia"},
        {"btnEmpresas", "frmEditarEmpresa"}, {"btnProductos", "frmListaProductos"},
        {"btnPlanGeneralContable", "frmListadoPlanGeneralContable"}, {"btnArchivoBuzon", "frmArchivo"},
        {"btnArchivoArchivo", "frmArchivo"}, {"btnAyuda", "frmTutoriales"}, {"btnCambiarEmpresa", "frmListadoEmpresas"},
        {"btnAñadirCita", "frmEditarTarea"}, {"btnWhatsapp", "frmWhatsapp"}, {"CertificadosElectronicosToolStripMenuItem", "frmCertificadosElectronicos"}}

    ' Inside some of the listings that the tabs open: a control of theirs, pressed once with the
    ' listing's first row and the test's activity chosen, and the form that it opens.
    Private Shared ReadOnly Dentro As New Dictionary(Of String, String()) From {
        {"frmHospedajePlaning", {"btnBuscar", "frmBuscarReserva", "dgPlaning", "frmDesbloquearReservas"}},
        {"frmListadoFacturas", {"btnDividir", "frmDividirFacturas"}},
        {"frmListadoJornadasTrabajadores", {"btnCalendario", "frmJornadaTrabajadores"}},
        {"frmListadoSubCuentas", {"btnLiquidar", "frmLiquidarCuenta"}}}

    ' The program's globals as they were before this class set them, restored once it ends.
    Private Shared ReadOnly globales As New GlobalesPrevias

    ''' <summary>
    ''' globales is Shared, so this restores every global that any instance set. Devolver then
    ''' empties the record.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        globales.Devolver()
    End Sub

    ' Each tab's buttons, in the order its builder adds them.
    Private Shared ReadOnly Pestañas As New Dictionary(Of String, String()) From {
        {"tpHospedaje", {"frmHospedajePlaning", "frmListadoPartesViajeros", "frmListadoServicios", "frmHpdConfiguracion"}},
        {"tpProyectos", {"frmListadoProyectos", "frmListadoPresupuestos", "frmListadoEjecucionProyectos", "frmListadoFacturas", "frmInformesProyectos"}},
        {"tpIngresos", {"frmListadoClientes", "frmListadoPresupuestos", "frmListadoPedidos", "frmListadoPartesTrabajo", "frmEditarTpv", "frmListadoAlbaranes", "frmListadoProformas", "frmListadoFacturas", "frmListadoRecibos", "frmListadoRemesas", "frmListadoPendientes"}},
        {"tpMecanica", {"frmListadoProveedores", "frmListadoCompras", "frmListadoAlmacen", "frmListadoRemesas", "frmListadoRecibos", "frmListadoFacturas", "frmListadoAlbaranesMecanica", "frmListadoOrdenesTrabajo", "frmListadoPresupuestos", "frmListadoClientesMecanica"}},
        {"tpVehiculosLogistica", {"frmListadoRutas", "frmEditarPlanificacion"}},
        {"tpExtintores", {"frmListadoContratosMantenimiento", "frmListadoTareas", "frmExtintoresListadoPartesTrabajo", "frmListadoCertificadoOperaciones", "frmListadoInspeccionExtintores", "frmListadoInspeccionBies", "frmListadoInspeccionSeñalizacion", "frmListadoInspeccionAlarmas"}},
        {"tpAcademia", {"frmListadoCursos", "frmAcademiaListadoGrupos"}},
        {"tpGastos", {"frmListadoProveedores", "frmListadoCompras", "frmListadoGastos", "frmListadoRecibosCompra"}},
        {"tpAlmacen", {"frmListadoAlmacen", "frmListadoCompras", "frmListadoAlbaranes"}},
        {"tpRrhh", {"frmListadoObreros", "frmCuadranteJornadas", "frmListadoJornadasTrabajadores", "frmListadoNominasVisor", "frmListadoNominas", "frmListadoRecibosNomina", "frmListadoRemesasNominas", "frmSolicitudContrato",
                    "frmContratosLaborales", "frmCalculoNominas", "frmProcesosIT", "frmConceptosSalariales", "frmConveniosLaborales", "frmParametrosLaborales", "frmFiniquitos", "frmAvisosLaborales", "frmResumenCotizacion", "frmVigilanciaConvenios", "frmResumenAnualLaboral"}},
        {"tpComerciales", {"frmListadoComerciales", "frmListadoComisionesComerciales", "frmListadoFacturaComerciales"}},
        {"tpContabilidad", {"frmListadoSubCuentas", "frmListadoAsientos", "frmInterpreteAsientoNeo", "frmListadoRecibosIngresos_contabilidad", "frmInformePyg", "frmInformeSs", "frmInformBs"}},
        {"tpObligaciones", {"frmMod111_190", "frmMod123_193", "frmMod115_180", "frmMod130", "frmContruccion", "frmMod303_390", "frmMod309", "frmMod349", "frmMod347", "frmLegalizacionNeo", "frmLegalicacion"}},
        {"tpComuncaciones", {"frmSubirDocumento", "frmChatGpt"}},
        {"tpPersonalizado", {"frmListadoParteTrabajoPiezas", "frmListadoAlbaranesPiezas", "frmListadoFacturasPiezas", "frmPiezasFabricadas"}}}

    <Fact>
    Public Sub CadaMenuYBotonAbreSuFormulario()
        ' Written from the STA thread and read only after Join, so there is no concurrent access.
        Dim fallos As New List(Of String)
        Dim hilo As New Thread(Sub()
                                   Try
                                       Recorrer(fallos)
                                   Catch ex As Exception
                                       ' An exception on this thread would otherwise never reach
                                       ' xUnit, so it becomes a failure entry.
                                       fallos.Add(ex.ToString())
                                   End Try
                               End Sub)
        ' WinForms forms and their message loop need a single-threaded apartment.
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        hilo.Join()
        ' One assertion lists every failure at once, separated by line feeds.
        Assert.True(fallos.Count = 0, String.Join(vbLf, fallos))
    End Sub

    Private Shared Sub Recorrer(fallos As List(Of String))
        ' abiertos holds only what appeared since the last click (pulsar clears it). vistos
        ' accumulates every form ever seen plus the "!" errors from listing controls, and is
        ' checked at the end for Dentro.
        Dim abiertos As New List(Of String), vistos As New List(Of String)
        ' With CatchException, an exception thrown in an event handler raises ThreadException
        ' instead of ending the loop. The handler records its message with a "!" prefix, so it
        ' shows in the failure text.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        AddHandler Application.ThreadException, Sub(s, e) abiertos.Add("! " & e.Exception.Message)
        ' A control inside a listing, pressed from the listing's own loop once it shows; the listing
        ' is left open until then.
        Dim enCurso As Form = Nothing
        ' pares alternates a control name and the form it should open, hence Step 2. For
        ' frmHospedajePlaning, i=0 presses btnBuscar and i=2 double-clicks dgPlaning.
        Dim dentroDe = Sub(f As Form)
                           Dim pares = Dentro(f.GetType().Name)
                           For i = 0 To pares.Length - 1 Step 2
                               Try
                                   ' Selects the first item of every lvListado that has items, so
                                   ' actions that need a selected row have one.
                                   For Each lv In f.Controls.Find("lvListado", True).OfType(Of ListView)().Where(Function(l) l.Items.Count > 0)
                                       lv.Items(0).Selected = True
                                   Next
                                   ' Val of an empty or zero SelectedValue is 0, so only combos
                                   ' with no activity chosen are moved to their last item.
                                   For Each cb In f.Controls.Find("txtActividad", True).OfType(Of ComboBox)().Where(Function(c) Val(c.SelectedValue & "") = 0)
                                       cb.SelectedIndex = cb.Items.Count - 1
                                   Next
                                   ' Indexing (0) throws if no control has that name. The Catch
                                   ' below records it.
                                   Dim control = f.Controls.Find(pares(i), True)(0)
                                   If TypeOf control Is Button Then
                                       CType(control, Button).PerformClick()
                                   Else
                                       ' A non-button control is double-clicked at column 0, row 0
                                       ' by calling its protected OnCellDoubleClick through
                                       ' reflection.
                                       control.GetType().GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {New DataGridViewCellEventArgs(0, 0)})
                                   End If
                               Catch ex As Exception
                                   ' Reflection's Invoke wraps the real exception, so its inner
                                   ' exception carries the useful message.
                                   vistos.Add("! " & If(ex.InnerException, ex).Message)
                               End Try
                           Next
                           ' With enCurso cleared, a later tick finds the listing already in
                           ' vistos, closes it through the last branch and notes it in abiertos.
                           enCurso = Nothing
                       End Sub
        Dim principal = CType(Instancia("frmPrincipal"), Form)
        ' The label's text without its "Version:" prefix. PrepararDatos writes it into control and
        ' parses it with the invariant culture, so it must read like "1.23".
        PrepararDatos(principal.Controls.Find("lbVersion", True)(0).Text.Replace("Version:", "").Trim())

        ' Every other window is noted and closed as it appears; the login form is answered.
        Dim vigilante As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler vigilante.Tick, Sub()
                                       ' ToList takes a snapshot because closing forms changes
                                       ' OpenForms during the loop.
                                       For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                           If f Is principal OrElse f Is enCurso OrElse Not f.Visible Then Continue For
                                           If f.GetType().Name = "frmlogin" Then
                                               f.Controls.Find("txtClave", True)(0).Text = CLAVE
                                               CType(f.Controls.Find("btnAceptar", True)(0), Button).PerformClick()
                                           ElseIf Dentro.ContainsKey(f.GetType().Name) AndAlso Not vistos.Contains(f.GetType().Name) Then
                                               vistos.Add(f.GetType().Name)
                                               enCurso = f
                                               f.BeginInvoke(dentroDe, f)
                                           Else
                                               ' Recorded in both lists: abiertos for the current
                                               ' click's check, vistos for the final Dentro check.
                                               abiertos.Add(f.GetType().Name)
                                               vistos.Add(f.GetType().Name)
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
        vigilante.Start()
        principal.Show()
        ' Processes pending messages so the window's startup handlers and any login prompt are
        ' dealt with before the bell is read.
        Application.DoEvents()
        ' Lets handlers attached to Application.Idle run before the bell's count is read.
        Application.RaiseIdle(EventArgs.Empty)
        ' The pending contract request put in for the company shows on the advisory's bell.
        If principal.Controls.OfType(Of Global.ElreLix.BotonCampana)().Single().Pendientes = 0 Then fallos.Add("La campana no cuenta la solicitud pendiente")

        ' Clearing abiertos first means a form counts only if it opened during this click.
        Dim pulsar = Sub(nombre As String, clic As Action, esperado As String)
                         abiertos.Clear()
                         Try
                             clic()
                         Catch ex As Exception
                             abiertos.Add("! " & ex.Message)
                         End Try
                         Application.DoEvents()
                         ' The program is idle again before a person's next click.
                         Application.RaiseIdle(EventArgs.Empty)
                         ' The message lists whatever did open, including "!" errors, to show what
                         ' happened instead.
                         If Not abiertos.Contains(esperado) Then fallos.Add(nombre & ": " & esperado & " no se abrió (" & String.Join(", ", abiertos) & ")")
                     End Sub
        Dim elementosMenu As New List(Of ToolStripItem)
        ' ToolStripItems are not Controls, so Controls.Find cannot see them. This flattens every
        ' item, including nested drop-down items, into one list.
        Dim recoger As Action(Of ToolStripItemCollection) = Sub(items)
                                                                For Each t As ToolStripItem In items
                                                                    elementosMenu.Add(t)
                                                                    If TypeOf t Is ToolStripDropDownItem Then recoger(CType(t, ToolStripDropDownItem).DropDownItems)
                                                                Next
                                                            End Sub
        ' Only direct ToolStrip children of the window are walked. MenuStrip derives from
        ' ToolStrip, so the menu bar is included.
        For Each barra In principal.Controls.OfType(Of ToolStrip)()
            recoger(barra.Items)
        Next
        For i = 0 To Elementos.GetLength(0) - 1
            Dim nombre = Elementos(i, 0)
            Dim item = elementosMenu.FirstOrDefault(Function(t) t.Name = nombre)
            Dim boton = principal.Controls.Find(nombre, True).OfType(Of Button)().FirstOrDefault()
            ' A menu item takes precedence over a button with the same name.
            If item IsNot Nothing Then
                pulsar(nombre, AddressOf item.PerformClick, Elementos(i, 1))
            ElseIf boton IsNot Nothing Then
                pulsar(nombre, AddressOf boton.PerformClick, Elementos(i, 1))
            Else
                fallos.Add(nombre & " no existe")
            End If
        Next

        Dim tc = CType(principal.Controls.Find("tcControles", True)(0), TabControl)
        For Each pestaña In Pestañas
            ' The indexer returns Nothing when no page has that name, i.e. the tab is not shown.
            Dim tp = tc.TabPages(pestaña.Key)
            If tp Is Nothing Then fallos.Add(pestaña.Key & " no se muestra") : Continue For
            ' Selecting the tab and pumping messages lets its page be shown before its buttons are
            ' counted.
            tc.SelectedTab = tp
            Application.DoEvents()
            Dim botones = tp.Controls.OfType(Of Button)().ToList()
            ' A count mismatch is reported, but the buttons present are still pressed, up to the
            ' shorter of the two lengths.
            If botones.Count <> pestaña.Value.Length Then fallos.Add(pestaña.Key & ": " & botones.Count & " botones")
            For i = 0 To Math.Min(botones.Count, pestaña.Value.Length) - 1
                ' Failures are named like "tpIngresos(4)": the tab and the button's position.
                pulsar(pestaña.Key & "(" & i & ")", AddressOf botones(i).PerformClick, pestaña.Value(i))
            Next
        Next

        For Each d In Dentro
            ' Expected forms sit at odd indexes, with the control name just before them. For
            ' frmHospedajePlaning, i=1 checks frmBuscarReserva and i=3 checks
            ' frmDesbloquearReservas.
            For i = 1 To d.Value.Length - 1 Step 2
                If Not vistos.Contains(d.Value(i)) Then fallos.Add(d.Key & "." & d.Value(i - 1) & ": " & d.Value(i) & " no se abrió (" & String.Join(", ", vistos.Where(Function(v) v.StartsWith("!"))) & ")")
            Next
        Next

        ' First throws if the exit item is missing, and the thread's Catch turns that into a
        ' failure.
        elementosMenu.First(Function(t) t.Name = "SalirDeLaAplicaciónToolStripMenuItem").PerformClick()
        Application.DoEvents()
        ' Stopped only after exiting, so the timer can still close any prompt that exiting raises.
        vigilante.Stop()
        If principal.Visible Then fallos.Add("Salir no cerró la ventana")
    End Sub

    ''' <summary>
    ''' Leaves the program where its licence check leaves it, with base_app pointing at MariaDB as
    ''' this class's own user, the common database upgraded, and the test company and user in it.
    ''' </summary>
    Private Shared Sub PrepararDatos(version As String)
        Using cn As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=" & BD_USUARIO & ";Pwd=" & BD_CLAVE)
            cn.Open()
            ' The server user gets its own name as password and every privilege, both from any
            ' host and from localhost. IF NOT EXISTS keeps reruns from failing.
            For Each orden In {"CREATE USER IF NOT EXISTS '{0}'@'%' IDENTIFIED BY '{0}'", "CREATE USER IF NOT EXISTS '{0}'@'localhost' IDENTIFIED BY '{0}'", "GRANT ALL ON *.* TO '{0}'@'%'", "GRANT ALL ON *.* TO '{0}'@'localhost'"}
                Using cmd As New MySqlCommand(String.Format(orden, USUARIO_SERVIDOR), cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' Set through globales so that Dispose restores the earlier values.
        globales.Poner("modLicencia", "IDLICENCIA", 18)
        globales.Poner("modLicencia", "PERMISO_CONEXION_REMOTA", True)
        globales.Poner("modLicencia", "PERMISO_CONEXION_DEMOSTRACION", True)
        globales.Poner("modLicencia", "fechaLicencia", Date.Today.ToShortDateString())
        ' Opens base_app before execSql writes to its control table. The ? placeholders are filled
        ' in order from the array.
        Llamar("modConexionApp", "conexionBdApp")
        Llamar("modConexionApp", "execSql", "UPDATE control SET servidor='127.0.0.1', usuarioservidor=?, contrasenaservidor=?, puertoservidor=3306, idempresa=?, version=?", New Object() {USUARIO_SERVIDOR, USUARIO_SERVIDOR, EMPRESA, version})
        ' Run after control is rewritten, so reconnecting uses the new server settings. The common
        ' database is then brought up to date.
        Llamar("modConexionServer", "reiniciarConfiguracion")
        Llamar("modConexionServer", "conectar")
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 0.0)

        ' A direct connection as the admin account to the server user's common database, e.g.
        ' drarinor_god_comun.
        Using cn As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=" & BD_USUARIO & ";Pwd=" & BD_CLAVE & ";Database=" & USUARIO_SERVIDOR & "_god_comun;Charset=utf8mb4")
            cn.Open()
            ' Every command binds @e, @u and @c whether it uses them or not. ExecuteScalar returns
            ' the first column of the first row, or Nothing when there is none.
            Dim ejecutar = Function(sql As String) As Object
                               Using cmd As New MySqlCommand(sql, cn)
                                   cmd.Parameters.AddWithValue("@e", EMPRESA)
                                   cmd.Parameters.AddWithValue("@u", USUARIO)
                                   cmd.Parameters.AddWithValue("@c", CLAVE)
                                   Return cmd.ExecuteScalar()
                               End Using
                           End Function
            ' Deleting before inserting makes reruns start from the same rows.
            ejecutar("DELETE FROM usuarios WHERE nombre=@u")
            ejecutar("DELETE FROM empresas WHERE id=@e")
            ejecutar("DELETE FROM empresa_obligaciones WHERE idempresa=@e")
            ejecutar("INSERT INTO usuarios (idlicencia, nombre, clave) VALUES (18, @u, @c)")
            ' The user's generated id, stored later in control as the signed-in user.
            Dim idUsuario = ejecutar("SELECT id FROM usuarios WHERE nombre=@u")
            ' The company keeps the fixed id 38 so EMPRESA can address it and its database.
            ejecutar("INSERT INTO empresas (id, idlicencia, nombre, cif) VALUES (@e, 18, 'Empresa de prueba', 'B00000038')")
            ejecutar("INSERT INTO empresa_obligaciones (idempresa, mod_303) VALUES (@e, 'Trimestral')")
            ' The module remembers a table that it checked in another common database.
            globales.Poner("modSolicitudesContrato", "tablaComprobada", False)
            ' With the flag reset above, asegurarTabla checks or creates the table in this common
            ' database.
            Llamar("modSolicitudesContrato", "asegurarTabla")
            ejecutar("DELETE FROM rrhh_solicitudes_contrato WHERE idempresa=@e")
            ' estado 0 is the pending state that the bell check relies on.
            ejecutar("INSERT INTO rrhh_solicitudes_contrato (idempresa, fechaSolicitud, trabajador, estado) VALUES (@e, NOW(), @u, 0)")
            For Each nombreTabla In {"usuarios", "empresas"}
                ejecutar("UPDATE " & nombreTabla & " SET " & TodoPermitido(USUARIO_SERVIDOR & "_god_comun", nombreTabla) & " WHERE " & If(nombreTabla = "usuarios", "nombre=@u", "id=@e"))
            Next
            Llamar("modConexionApp", "execSql", "UPDATE control SET idusuario=?", New Object() {CInt(idUsuario)})
            ' The company's own database, as the program leaves it once the company exists.
            Dim empresas As New DataTable
            ' The company row is passed whole to the database upgrade below.
            Using da As New MySqlDataAdapter("SELECT * FROM empresas WHERE id=@e", cn)
                da.SelectCommand.Parameters.AddWithValue("@e", EMPRESA)
                da.Fill(empresas)
            End Using
            Llamar("modConexionServer", "conectar")
            ' The company database name is the server user, "_god_emp" and the company id, e.g.
            ' drarinor_god_emp38.
            globales.Poner("modConexionServer", "bdEmpresaServer", USUARIO_SERVIDOR & "_god_emp" & EMPRESA)
            ' The version is parsed with the invariant culture, so "1.23" gives 1.23 whatever the
            ' machine's culture.
            Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", USUARIO_SERVIDOR & "_god_emp" & EMPRESA, Double.Parse(version, Globalization.CultureInfo.InvariantCulture), empresas.Rows(0), False)
            ' An activity, a room blocked for tonight and an invoice of today, for the listings' joins.
            Dim bd = USUARIO_SERVIDOR & "_god_emp" & EMPRESA & "."
            ejecutar("DELETE FROM empresa_actividades WHERE idempresa=@e")
            ejecutar("INSERT INTO empresa_actividades (idempresa, epigrafe, descripcion, seriefactura, digitosNumFactura, principal) VALUES (@e, '1', 'Prueba', '', 1, 1)")
            For Each t In {"hpd_tipos", "hpd_habitaciones", "hpd_reservas", "ing_facturas"}
                ejecutar("DELETE FROM " & bd & t)
            Next
            ejecutar("INSERT INTO " & bd & "hpd_tipos (id, tipo) VALUES (1, 'Doble')")
            ejecutar("INSERT INTO " & bd & "hpd_habitaciones (id, nombre, idtipo, adultos) VALUES (1, '101', 1, '2')")
            ' A reservation from today to tomorrow on room 101. The zero datetimes fill the
            ' check-in and check-out columns.
            ejecutar("INSERT INTO " & bd & "hpd_reservas (fecha, entrada, salida, idhabitacion, cliente, idcliente, checkin, checkout, papelera, idvinculo) VALUES (CURDATE(), CURDATE(), CURDATE() + INTERVAL 1 DAY, 1, '', 0, '0001-01-01 00:00:00', '0001-01-01 00:00:00', 0, 0)")
            ' INSERT … SELECT gives the invoice the id of the activity just created, so joins on
            ' idactividad find it.
            ejecutar("INSERT INTO " & bd & "ing_facturas (fecha, numero, serie, idcliente, cif, cliente, obra, idactividad, base, iva, total, papelera) SELECT CURDATE(), '1', '', 1, 'B1', 'Cliente', '', id, 0, 0, 0, 0 FROM empresa_actividades WHERE idempresa=@e")
        End Using
    End Sub

    Private Shared Function Modulo(nombre As String) As Type
        ' True makes GetType throw rather than return Nothing when the name does not exist.
        Return GetType(Global.ElreLix.frmPrincipal).Assembly.GetType("ElreLix." & nombre, True)
    End Function

    ''' <summary>
    ''' The form's default instance (My.Forms), the one the program's own code refers to.
    ''' </summary>
    Private Shared Function Instancia(formulario As String) As Object
        ' My.MyProject.Forms is read through reflection because it is not public.
        Dim formularios = Modulo("My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        ' A property named after the form returns its default instance, creating one when none
        ' exists.
        Return formularios.GetType().GetProperty(formulario).GetValue(formularios)
    End Function
End Class
