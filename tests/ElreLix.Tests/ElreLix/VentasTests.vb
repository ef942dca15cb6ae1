' Drives the sales screens of the program end to end against a local MySQL server. Each test seeds
' rows, lets Usar run the real main window, and then checks the messages seen and the rows left in
' the company database through Dato. Usar starts an STA thread that calls Preparar to rebuild the
' company database, then runs the main window with a 100 ms watcher timer: when the type name of
' the top visible form matches the next name in the step list, the watcher runs the paired action
' from a one-shot timer. Message boxes are recorded and closed, and once the steps run out or 60
' seconds pass, the watcher closes the windows one per tick. The licence values are kept in
' globales and put back by Dispose, and a shared flag lets only the first test of the process
' upgrade the common database.
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

''' <summary>
''' The sales tab (Ingresos) used as a person uses it: the main window behind the licence check
''' (licence 18), signed in as a user with every permission, on company 38 with every module on and
''' one activity, in this class's own server user's databases. Each job starts from the tab's own
''' button; each step runs from a fresh timer tick once its form is the window on top.
''' </summary>
Public Class VentasTests
    Implements IDisposable
    ''' <summary>
    ''' EMPRESA is both the company's id in the common database and the suffix of BD. The seed SQL
    ''' of the tests writes 38, 'B00000038' and idempresa=38 literally, so those texts must change
    ''' together with it. USUARIO_APP is the application user that Preparar recreates; CLAVE_APP is
    ''' its password, which the watcher also types on the login form.
    ''' </summary>
    Private Const EMPRESA As Integer = 38, USUARIO_APP As String = "pruebaV", CLAVE_APP As String = "claveV"
    ''' <summary>
    ''' Built once, when the class is first used: the server user's name followed by _god_emp and
    ''' the company id, so with a user u the name is u_god_emp38. Each test drops and rebuilds this
    ''' database in Preparar.
    ''' </summary>
    Private Shared ReadOnly BD As String = Usuario & "_god_emp" & EMPRESA
    ''' <summary>
    ''' Holds the licence values that Preparar sets through Poner. xUnit disposes each test class
    ''' instance after its test, so Dispose calls Devolver on it once per test.
    ''' </summary>
    Private Shared ReadOnly globales As New GlobalesPrevias
    ''' <summary>
    ''' Shared and never reset, so only the first Preparar of the process runs the common database
    ''' upgrade. Later tests only rewrite their own user, company and activity rows there.
    ''' </summary>
    Private Shared comunPreparada As Boolean

    ''' <summary>
    ''' Runs after every test, passed or failed, because xUnit disposes the test class instance
    ''' either way.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        globales.Devolver()
    End Sub


    ''' <summary>
    ''' Runs the query on the company database and returns the first column of the first row as an
    ''' Object. A result with no rows makes Rows(0) throw, and an SQL NULL comes back as DBNull.
    ''' That is why the assertions use GROUP_CONCAT, COUNT or IFNULL to get one value to compare
    ''' with a string.
    ''' </summary>
    Private Shared Function Dato(sql As String) As Object
        Return Llamar("modConexionServer", "consultar", sql, BD).Rows(0)(0)
    End Function

    ' Where the licence check leaves the program; the common database, the user, the company and
    ' its activity, and a fresh company database with two clients and the given rows.
    Private Shared Sub Preparar(version As String, ParamArray filas() As String)
        ' Dropping first leaves nothing from an earlier test. The INSERTs at the end only work
        ' because the call to actualizaBaseEmpresaServer further down builds this database again.
        Sql("DROP DATABASE IF EXISTS " & BD)
        ' The licence id and both permission flags are set in modLicencia as the licence check
        ' would leave them. fechaLicencia is today's date as a short date string of the current
        ' culture.
        globales.Poner("modLicencia", "IDLICENCIA", 18)
        globales.Poner("modLicencia", "PERMISO_CONEXION_REMOTA", True)
        globales.Poner("modLicencia", "PERMISO_CONEXION_DEMOSTRACION", True)
        globales.Poner("modLicencia", "fechaLicencia", Date.Today.ToShortDateString())
        ' The application's own connection is opened before the control row is rewritten through
        ' it.
        Llamar("modConexionApp", "conexionBdApp")
        ' The ? placeholders bind in order: the server user and password, the company, the version
        ' read from the main window's label and the current year as ejercicio. The server, port
        ' and company that the program connects to all come from this one control row.
        Llamar("modConexionApp", "execSql", "UPDATE control SET servidor='127.0.0.1', usuarioservidor=?, contrasenaservidor=?, puertoservidor=3306, idempresa=?, version=?, ejercicio=?", New Object() {Usuario, Clave, EMPRESA, version, Date.Today.Year})
        ' Reset and connect run only after control has been rewritten, so the server connection is
        ' opened with the values written just above.
        Llamar("modConexionServer", "reiniciarConfiguracion")
        Llamar("modConexionServer", "conectar")
        ' The colon keeps both statements under the same single-line If. The flag is therefore set
        ' only after the upgrade call has returned without throwing, and a failed upgrade is tried
        ' again by the next test.
        If Not comunPreparada Then Llamar("modBaseServerComun", "actualizaBaseComunServer", 0.0) : comunPreparada = True
        ' A direct connection to the common database, outside the program's modules, rewrites the
        ' user, company and activity rows. It stays open until the company database has been built
        ' below.
        Using cn As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=" & Usuario & ";Pwd=" & Clave & ";Database=" & Usuario & "_god_comun;Charset=utf8mb4")
            cn.Open()
            ' Every command gets all three parameters, @e, @u and @c, whether it uses them or not.
            ' It returns ExecuteScalar's value: Nothing for the DELETE, INSERT and UPDATE
            ' statements, and the id for the SELECT on the user.
            Dim ejecutar = Function(sql As String) As Object
                               Using cmd As New MySqlCommand(sql, cn)
                                   cmd.Parameters.AddWithValue("@e", EMPRESA)
                                   cmd.Parameters.AddWithValue("@u", USUARIO_APP)
                                   cmd.Parameters.AddWithValue("@c", CLAVE_APP)
                                   Return cmd.ExecuteScalar()
                               End Using
                           End Function
            ' Deleting before inserting lets every test run again on the same common database
            ' without duplicate rows. The company gets the fixed id @e, and its single activity is
            ' the principal one, with an empty invoice series and 1 as digitosNumFactura. Tests
            ' that need a second activity add it in their own seed rows.
            For Each orden In {"DELETE FROM usuarios WHERE nombre=@u", "DELETE FROM empresas WHERE id=@e", "DELETE FROM empresa_actividades WHERE idempresa=@e",
                               "INSERT INTO usuarios (idlicencia, nombre, clave) VALUES (18, @u, @c)", "INSERT INTO empresas (id, idlicencia, nombre, cif) VALUES (@e, 18, 'Empresa de prueba', 'B00000038')",
                               "INSERT INTO empresa_actividades (idempresa, epigrafe, descripcion, seriefactura, digitosNumFactura, principal) VALUES (@e, '1', 'Ventas', '', 1, 1)"}
                ejecutar(orden)
            Next
            For Each t In {"usuarios", "empresas"}
                ejecutar("UPDATE " & t & " SET " & TodoPermitido(Usuario & "_god_comun", t) & " WHERE " & If(t = "usuarios", "nombre=@u", "id=@e"))
            Next
            ' The new user's id is read back by name and written to control.idusuario through the
            ' program's own connection. The control row thus names the user just created before
            ' the login form appears.
            Llamar("modConexionApp", "execSql", "UPDATE control SET idusuario=?", New Object() {CInt(ejecutar("SELECT id FROM usuarios WHERE nombre=@u"))})
            ' actualizaBaseEmpresaServer takes the company row as a DataRow, so the row just
            ' written is loaded into a DataTable. Rows(0) in that call relies on the INSERT above
            ' having created it.
            Dim empresas As New DataTable
            Using da As New MySqlDataAdapter("SELECT * FROM empresas WHERE id=" & EMPRESA, cn)
                da.Fill(empresas)
            End Using
            ' The program connects again and is pointed at BD before the company database is
            ' built. The version text is parsed with the invariant culture, so a dot in it is read
            ' as the decimal point whatever the machine's culture is.
            Llamar("modConexionServer", "conectar")
            Fijar("modConexionServer", "bdEmpresaServer", BD)
            Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", BD, Double.Parse(version, Globalization.CultureInfo.InvariantCulture), empresas.Rows(0), False)
        End Using
        ' Clients 2 and 3 get one local each in ing_clientes_locales. A client that a test inserts
        ' itself, such as 4, has none; that is what the tests call a client with no local. The
        ' test's own rows run after these, in the order given, so they can update or refer to
        ' these clients.
        For Each orden In {"INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2, formapago) VALUES (2, 'B11111111', 'Alfa', '', '', 'CONTADO'), (3, 'B22222222', 'Beta', '', '', 'CONTADO')",
                          "INSERT INTO ing_clientes_locales (idcliente, nombrecomercial) VALUES (2, 'Alfa'), (3, 'Beta')"}.Concat(filas)
            ' Each statement runs on the company database. Statements that qualify a table with
            ' the common database's name reach that database through the same call.
            Llamar("modConexionServer", "execSql", orden, BD)
        Next
    End Sub

    ''' <summary>
    ''' Looks up a member of a form through Miembro and hands it back untyped, so callers cast it or
    ''' use it late bound.
    ''' </summary>
    Private Shared Function Ctl(f As Object, nombre As String) As Object
        Return Miembro(f, nombre)
    End Function

    ''' <summary>
    ''' PerformClick on a Button raises Click only when the button can be selected, that is, visible
    ''' and enabled. A hidden or disabled button does nothing here, which is why Boton calls OnClick
    ''' instead.
    ''' </summary>
    Private Shared Sub Clic(f As Object, nombre As String)
        Miembro(f, nombre).PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the main window, signs in, and does the steps (pairs of form name and action): each
    ''' from a fresh one-shot timer tick once that form is on top. Then it closes every window as a
    ''' person would and returns the errors and messages seen ("! " for an error).
    ''' </summary>
    Private Shared Function Usar(ParamArray pasos() As Object) As List(Of String)
        ' Filled from the UI thread and read here only after Join, once that thread has ended.
        Dim vistos As New List(Of String)
        ' Anything that escapes the inner Usar, such as a failing seed statement in Preparar, ends
        ' up as a "! " entry instead of being lost with the thread.
        Dim hilo As New Thread(Sub()
                                   Try
                                       Usar(vistos, pasos)
                                   Catch ex As Exception
                                       vistos.Add("! " & ex.ToString())
                                   End Try
                               End Sub)
        ' Windows Forms needs a single-threaded apartment on the thread that creates and runs the
        ' windows, and the state must be set before Start.
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        ' Blocks the test until Application.Run returns on that thread, which happens once the
        ' main window has closed.
        hilo.Join()
        Return vistos
    End Function

    Private Shared Sub Usar(vistos As List(Of String), pasos() As Object)
        Try
            ' SetUnhandledExceptionMode throws once the process has created windows, which is the
            ' case from the second test on; the empty Catch lets those tests go on with the mode
            ' already set. With CatchException, exceptions in event handlers reach ThreadException
            ' below instead of ending Application.Run.
            Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        Catch
        End Try
        ' Mono's WindowsFormsSynchronizationContext posts to a control of the first UI
        ' thread of the process, gone once an earlier test ended: the program's
        ' BackgroundWorkers report back to this thread, as to the program's only one.
        Dim aqui As New Control
        ' CreateControl gives the control a handle on this thread, so calls posted through it run
        ' on this thread's message loop.
        aqui.CreateControl()
        ' The ?. leaves things as they are when the runtime has no such field.
        GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.Static Or BindingFlags.NonPublic)?.SetValue(Nothing, aqui)
        ' Every exception raised in an event handler while the windows run is recorded as a "! "
        ' entry. The test's vistos.Count check then fails, with the stack trace as its message.
        AddHandler Application.ThreadException, Sub(s, e) vistos.Add("! " & e.Exception.ToString())
        ' The main window is the default instance from My.Forms, taken through Instancia. It
        ' exists with its labels filled before Preparar reads the version from it.
        Dim principal = CType(Instancia("frmPrincipal"), Form)
        ' The version is the lbVersion label's text without the "Version:" prefix and surrounding
        ' spaces. pasos(0) must be the String array of seed rows, so every call to Usar passes
        ' that array first, even when it holds a single statement.
        Preparar(principal.Controls.Find("lbVersion", True)(0).Text.Replace("Version:", "").Trim(), CType(pasos(0), String()))
        ' i points at the next form name in pasos, starting just after the seed rows. limite
        ' bounds the run at 60 seconds from here, with setup already done. cerrando makes the
        ' missing-step entry be written once, even though closing takes several ticks.
        Dim i = 1, limite = Date.Now.AddSeconds(60), cerrando = False
        ' A Windows Forms timer ticks on this thread through the message loop, so every check and
        ' every step runs on the UI thread between the program's own messages. It keeps ticking
        ' inside the modal loops of dialogs.
        Dim vigilante As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler vigilante.Tick,
            Sub()
                ' The program is idle between a person's clicks.
                Application.RaiseIdle(EventArgs.Empty)
                ' OpenForms lists forms in the order they were opened, so the last visible,
                ' undisposed one is taken as the one on top; this holds for the modal dialogs
                ' these tests open. A tick that finds no such form does nothing.
                Dim arriba = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso Not f.IsDisposed)
                If arriba Is Nothing Then Exit Sub
                Dim nombre = arriba.GetType().Name
                ' The login form is answered whenever it appears, without using up a step: the
                ' password is typed and Aceptar clicked.
                If nombre = "frmlogin" Then
                    arriba.Controls.Find("txtClave", True)(0).Text = CLAVE_APP
                    CType(arriba.Controls.Find("btnAceptar", True)(0), Button).PerformClick()
                ElseIf nombre.Contains("MessageBox") Then
                    ' The private string fields of a form whose type name contains MessageBox are
                    ' joined with spaces. The entry holds the message among other strings, so
                    ' tests look for it with Contains. These entries have no "! " prefix but still
                    ' count in vistos, which is why a test that expects one notice checks for a
                    ' Count of 1.
                    vistos.Add(String.Join(" ", arriba.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) c.GetValue(arriba))))
                    arriba.Close()
                ElseIf Date.Now > limite OrElse i >= pasos.Length Then
                    ' Logged once, and only when steps remain. It gives the step index, the form
                    ' name that never came to the top and every open form, with (oculto) after
                    ' hidden ones. For example, a run stuck at i = 3 reports paso 3 and the name
                    ' held in pasos(3).
                    If i < pasos.Length AndAlso Not cerrando Then vistos.Add("! paso " & i & " (" & pasos(i) & ") no llegó: " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name & If(f.Visible, "", "(oculto)"))))
                    cerrando = True
                    ' Windows close one per tick, the top one first, so each form's closing code
                    ' runs and whatever it shows next is handled on later ticks. The watcher stops
                    ' only when the main window is on top, and closing that window ends
                    ' Application.Run.
                    If arriba Is principal Then vigilante.Stop()
                    arriba.Close()
                ElseIf nombre = pasos(i) Then
                    ' The action is the entry after the matched name. i moves past the pair before
                    ' the action runs, so on the next tick the same form is compared with the
                    ' following name instead of running its action twice. With pasos = {rows,
                    ' "frmPrincipal", a, "frmListadoPedidos", b}, the first match runs a and
                    ' leaves i = 3.
                    Dim paso = CType(pasos(i + 1), [Delegate])
                    i += 2
                    ' The action runs from its own one-shot timer, so the watcher's tick ends
                    ' first. An action that opens a form modally stays inside its own tick, while
                    ' the watcher, still ticking in the modal loop, handles the forms that come on
                    ' top.
                    Dim una As New Windows.Forms.Timer With {.Interval = 10}
                    AddHandler una.Tick, Sub()
                                             una.Stop()
                                             Try
                                                 paso.DynamicInvoke(arriba)
                                             Catch ex As Exception
                                                 ' DynamicInvoke wraps the action's exception in a
                                                 ' TargetInvocationException, so the inner exception
                                                 ' is recorded when there is one. An exception caught
                                                 ' here never reaches ThreadException.
                                                 vistos.Add("! " & If(ex.InnerException, ex).ToString())
                                             End Try
                                         End Sub
                    una.Start()
                End If
            End Sub
        vigilante.Start()
        ' Run shows the main window and pumps messages until that window closes. The login, the
        ' steps and the closing all happen inside this call, through the timers.
        Application.Run(principal)
        ' Disposing the main window makes the next test's Instancia call get a new default
        ' instance from My.Forms.
        principal.Dispose()
    End Sub

    ' The listing's first row, opened as a person does: a click, then a double-click.
    Private Shared Function PrimeraFila() As Action(Of Object)
        ' Setting Selected does not call the listing's click handlers, so both are called
        ' directly, in the order a person's clicks raise them. The listing must have at least one
        ' row.
        Return Sub(f)
                   Dim lv = CType(Ctl(f, "lvListado"), ListView)
                   lv.Items(0).Selected = True
                   Llamar(f, "lvListado_Click", lv, EventArgs.Empty)
                   Llamar(f, "lvListado_DoubleClick", lv, EventArgs.Empty)
               End Sub
    End Function

    ' At the point of sale: client 2, the code "TORN", and "Cobrar" pressed.
    Private Shared Function VentaTpv() As Action(Of Object)
        ' Client 2 comes from Preparar, but the test's seed rows must hold a product with code
        ' TORN for addProducto to find it. Each test follows this action with a frmCobrarTpv pair.
        Return Sub(f)
                   Llamar(f, "cargarCliente", 2)
                   Llamar(f, "addProducto", "TORN")
                   Clic(f, "btnCobrar")
               End Sub
    End Function

    ' In a new order or delivery note: client 4 by its CIF, a date that is no date typed and left,
    ' then the date back and a line "Portes" of 1 × 12 saved; the editor closed.
    Private Shared Function FechaNoValidaYPortes() As Action(Of Object)
        Return Sub(f)
                   ' The date box's text is kept so it can be put back after the invalid one. The
                   ' LostFocus handler is called directly because setting Text moves no focus;
                   ' this is what raises the one notice the tests using this action expect. Client
                   ' 4, with tax id B44444444, must be in the test's seed rows.
                   Dim fecha = CType(Ctl(f, "txtFecha"), Control).Text
                   Escribir(f, "txtCif", "B44444444")
                   Llamar(f, "cargarCliente")
                   Escribir(f, "txtFecha", "99/99")
                   Llamar(f, "txtFecha_LostFocus", f, EventArgs.Empty)
                   Escribir(f, "txtFecha", fecha)
                   Escribir(f, "txtConceptoPartida", "Portes")
                   Escribir(f, "txtCantidadPartida", "1")
                   Escribir(f, "txtPrecioPartida", "12")
                   Llamar(f, "gravarPartida")
                   f.Close()
               End Sub
    End Function

    ' Two delivery notes (ids 1 and 2, numbers 7 and 8) of client 2, with no lines.
    Private Shared Function DosAlbaranes() As String
        ' The derived table of ids 1 and 2 is crossed with the company's activities. With the
        ' single activity that Preparar creates, it gives exactly two notes: id 1 numbered 7 and
        ' id 2 numbered 8 (n.id + 6). A second activity added before this row would double the
        ' rows and repeat the ids.
        Return "INSERT INTO ing_albaranes (id, fecha, numero, serie, cif, cliente, idcliente, idclientelocal, obra, estado, idactividad, papelera) SELECT n.id, CURDATE(), n.id + 6, '', 'B11111111', 'Alfa', 2, 2, '', '', a.id, 0 FROM (SELECT 1 id UNION SELECT 2) n, " & Usuario & "_god_comun.empresa_actividades a WHERE a.idempresa=38"
    End Function

    ' The delivery-note listing with every row ticked, and "Facturación" pressed.
    Private Shared Function TodosAFacturar() As Action(Of Object)
        Return Sub(f)
                   ' Every row of the listing is ticked before Facturación is clicked, so both
                   ' seeded notes are taken. The frmFacturarAlbaranes pair that follows in each
                   ' test starts the invoicing itself.
                   Dim lv = CType(Ctl(f, "lvListado"), ListView)
                   lv.Focus()
                   For Each fila As ListViewItem In lv.Items
                       fila.Checked = True
                   Next
                   Clic(f, "btnFacturacionAlbaranes")
               End Sub
    End Function

    ' The tab's button of the given form, pressed on the main window.
    Private Shared Function Boton(indice As Integer) As Action(Of Object)
        Return Sub(p)
                   ' The Ingresos page is selected first, then the button at the given position in
                   ' that page's Controls collection. Going by the forms that follow in these
                   ' tests: 1 budgets, 2 orders, 3 work reports, 4 point of sale, 5 delivery
                   ' notes, 6 pro formas, 7 invoices, 9 remittances and 10 pending charges.
                   Dim tc = CType(p.Controls.Find("tcControles", True)(0), TabControl)
                   tc.SelectedTab = tc.TabPages("tpIngresos")
                   Dim b = tc.SelectedTab.Controls.OfType(Of Button)().ElementAt(indice)
                   ' OnClick is called by reflection instead of PerformClick, which skips
                   ' PerformClick's checks that the button can be selected and that the active
                   ' control validates.
                   GetType(Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(b, {EventArgs.Empty})
               End Sub
    End Function

    Private Shared Function Instancia(formulario As String) As Object
        ' Reads the Forms property of the program's My.MyProject by reflection, then the property
        ' named after the form. My.Forms creates the default instance on first access, and again
        ' after it has been disposed, so the name must match the form's class name exactly.
        Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        Return formularios.GetType().GetProperty(formulario).GetValue(formularios)
    End Function

    ' Budgets, proformas and orders: a new one opened from its listing takes the next number of its
    ' year (the order, its date, so that a free-text line is saved).
    <Fact>
    Public Sub PresupuestoProformaYPedidoNumerados()
        ' Each editor's number box is read as it opens. The budget and the pro forma seeded with
        ' number 1 make 2 the expected number for the new ones, and the absence of seeded orders
        ' makes 1 expected for the order.
        Dim numeros As New List(Of String)
        Dim leer = Sub(f As Object) numeros.Add(CType(Ctl(f, "txtNumero"), Control).Text)
        Dim leerYCerrar = Sub(f As Object)
                              leer(f)
                              f.Close()
                          End Sub
        ' Each listing is closed as its own step, which brings the main window back on top for the
        ' next Boton call.
        Dim vistos = Usar({"INSERT INTO ing_presupuestos (fecha, numero, serie, idcliente, idactividad, papelera) SELECT CURDATE(), '1', '', 1, id, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38",
                           "INSERT INTO ing_proformas (fecha, numero, serie, idcliente, idactividad, papelera) SELECT CURDATE(), '1', '', 1, id, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38"},
                          "frmPrincipal", Boton(1), "frmListadoPresupuestos", Sub(f) Clic(f, "btnAñadir"), "frmEditarPresupuesto", leerYCerrar,
                          "frmListadoPresupuestos", Sub(f) f.Close(),
                          "frmPrincipal", Boton(6), "frmListadoProformas", Sub(f) Clic(f, "btnAñadir"), "frmEditarProforma", leerYCerrar,
                          "frmListadoProformas", Sub(f) f.Close(),
                          "frmPrincipal", Boton(2), "frmListadoPedidos", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarPedido", Sub(f)
                                                 leer(f)
                                                 ' Text is set on the boxes directly here, not
                                                 ' through Escribir, so a combo box would only get
                                                 ' its Text, not a chosen item.
                                                 CType(Ctl(f, "txtCif"), Control).Text = "B22222222"
                                                 Llamar(f, "cargarCliente")
                                                 CType(Ctl(f, "txtConceptoPartida"), Control).Text = "Portes"
                                                 CType(Ctl(f, "txtCantidadPartida"), Control).Text = "1"
                                                 CType(Ctl(f, "txtPrecioPartida"), Control).Text = "12"
                                                 Llamar(f, "gravarPartida")
                                                 f.Close()
                                             End Sub)
        ' An empty vistos means no error and no message box at all during the run.
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        Assert.Equal({"2", "2", "1"}, numeros.ToArray())
        ' The line's concept is joined with its order's number, so Portes|1 also shows that the
        ' saved order kept the number read when it opened.
        Assert.Equal("Portes|1", Dato("SELECT CONCAT(p.concepto, '|', o.numero) FROM ing_pedidospartidas p JOIN ing_pedidos o ON o.id=p.idpedido"))
    End Sub

    ' A new order for a client with no local: a date that is no date typed and left (the box is
    ' cleared with a notice), then a valid date and a line: the order is saved for that client,
    ' with no local.
    <Fact>
    Public Sub PedidoConFechaNoValidaYClienteSinLocal()
        ' Client 4 has no row in ing_clientes_locales, unlike clients 2 and 3.
        Dim vistos = Usar({"INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2, formapago) VALUES (4, 'B44444444', 'Gamma', '', '', 'CONTADO')"},
                          "frmPrincipal", Boton(2), "frmListadoPedidos", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarPedido", FechaNoValidaYPortes(),
                          "frmListadoPedidos", Sub(f) f.Close())
        ' Exactly one entry is allowed, the notice about the date; any error or other message box
        ' fails the test.
        Assert.True(vistos.Count = 1 AndAlso vistos(0).Contains("La fecha introducida no es valida"), String.Join(vbLf, vistos))
        ' idclientelocal must be 0 for a client with no local.
        Assert.Equal("4|0|Portes", Dato("SELECT CONCAT_WS('|', o.idcliente, o.idclientelocal, p.concepto) FROM ing_pedidos o JOIN ing_pedidospartidas p ON p.idpedido=o.id"))
    End Sub

    ' A new maintenance contract, from its listing, for a client with no local: saved on closing,
    ' with no local.
    <Fact>
    Public Sub ContratoDeMantenimientoDeClienteSinLocal()
        ' The maintenance contract listing is not reached through a tab button. The step opens it
        ' modally, so that action stays inside its tick until the listing closes in the last pair.
        Dim vistos = Usar({"INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2, formapago) VALUES (4, 'B44444444', 'Gamma', '', '', 'CONTADO')"},
                          "frmPrincipal", Sub(p) CType(Instancia("frmListadoContratosMantenimiento"), Form).ShowDialog(),
                          "frmListadoContratosMantenimiento", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarContratoMantenimiento", Sub(f)
                                                                Escribir(f, "txtCif", "B44444444")
                                                                Llamar(f, "cargarCliente")
                                                                f.Close()
                                                            End Sub,
                          "frmListadoContratosMantenimiento", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        Assert.Equal("4|0", Dato("SELECT CONCAT_WS('|', idcliente, idclientelocal) FROM extintor_contratomantenimiento"))
    End Sub

    ' A pro forma with no lines opened in the extended editor and made into an invoice: the invoice
    ' dialog closed with nothing to save leaves no invoice, and the pro forma not invoiced.
    <Fact>
    Public Sub ProformaExtConvertidaSinGuardarLaFacturaNoQuedaFacturada()
        ' The pro forma is inserted with id 1, no lines and facturado 0.
        Dim vistos = Usar({"INSERT INTO ing_proformas (id, fecha, numero, serie, idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idExencionIva, idactividad, facturado, papelera) " &
                           "SELECT 1, CURDATE(), '1', '', 2, 'B11111111', 'Alfa', '', 'CONTADO', 0, '', '', '', '', '', 0, 0, id, 0, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38"},
                          "frmPrincipal", Sub(p)
                                              Dim fp = CType(Instancia("frmEditarProformaExt"), Form)
                                              ' The extended editor is prepared by hand before
                                              ' ShowDialog: its id label gets 1, then its
                                              ' activities, series and the pro forma are loaded in
                                              ' that order, and the lock box is unticked.
                                              CType(Ctl(fp, "lbId"), Control).Text = "1"
                                              ' cargarActividades gets the id of the company's
                                              ' only activity, read from the common database with
                                              ' Dato.
                                              Llamar(fp, "cargarActividades", CInt(Dato("SELECT id FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38")))
                                              Llamar(fp, "cargarSeries")
                                              Llamar(fp, "cargarproforma")
                                              CType(Ctl(fp, "chBloqueo"), CheckBox).Checked = False
                                              fp.ShowDialog()
                                          End Sub,
                          "frmEditarProformaExt", Sub(f) Clic(f, "btnConvertirFactura"),
                          "frmEditarFacturaExt", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' Both parts must be 0: no invoice at all, and the pro forma's facturado flag left as
        ' seeded.
        Assert.Equal("0|0", Dato("SELECT CONCAT_WS('|', (SELECT COUNT(*) FROM ing_facturas), facturado) FROM ing_proformas WHERE id=1"))
    End Sub

    ' A budget opened from its listing and printed, for a company with an address and, as
    ' frmEditarEmpresa leaves it, no budget legend: the address prints with its parts apart.
    <Fact>
    Public Sub PresupuestoImpresoConLaDireccionDeLaEmpresa()
        ' desde is taken before the run, so only report files written by this test are read from
        ' the folder under the temp path.
        Dim carpeta = Path.Combine(Path.GetTempPath(), "ElreLix.Informes"), desde = Date.Now
        ' The company row gets the address parts that the report is expected to join, and
        ' escificacionpresupuesto is set to NULL.
        Dim vistos = Usar({"UPDATE " & Usuario & "_god_comun.empresas SET via='CL', direccion='Mayor', numero='5', escalera='', piso='', puerta='', codigopostal='28001', poblacion='Madrid', provincia='Madrid', pais='', " &
                           "telefono='', telefono2='', fax='', email='', provinciaregistro='', reg_industrial='', escificacionpresupuesto=NULL WHERE id=38",
                           "INSERT INTO ing_presupuestos (fecha, numero, serie, idcliente, idclientelocal, cliente, total, idactividad, papelera) SELECT CURDATE(), '1', '', 2, 0, 'Alfa', 0, id, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38"},
                          "frmPrincipal", Boton(1), "frmListadoPresupuestos", Sub(f)
                                                                                ' btnModificar opens the selected row, so the seeded
                                                                                ' budget must be the listing's first row.
                                                                                CType(Ctl(f, "lvListado"), ListView).Items(0).Selected = True
                                                                                Clic(f, "btnModificar")
                                                                            End Sub,
                          "frmEditarPresupuesto", Sub(f)
                                                      ' btmImprimir, spelled as the form names it, prints
                                                      ' the budget; the printed parameters are read back
                                                      ' from the report folder after the run.
                                                      Clic(f, "btmImprimir")
                                                      f.Close()
                                                  End Sub,
                          "frmListadoPresupuestos", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' Each rptPresupuesto.*.impresion.txt file written since desde is read whole, and the
        ' texts are joined so that one Contains covers them all.
        Dim impresos = New DirectoryInfo(carpeta).GetFiles("rptPresupuesto.*.impresion.txt").Where(Function(a) a.LastWriteTime >= desde).Select(Function(a) File.ReadAllText(a.FullName))
        ' The expected text follows from the seed: CL, Mayor and number 5, then postcode 28001,
        ' Madrid, and the province Madrid in brackets. The empty staircase, floor and door add
        ' nothing between the parts.
        Assert.Contains("prmDireccionEmpresa = CL Mayor, 5 - 28001 Madrid (Madrid) - ", String.Join(vbLf, impresos))
    End Sub

    ' A pro forma reopened from its listing: one line opened and its editing cancelled, then a
    ' text-only line (no quantity, no price) opened and accepted keeps no quantity and no price.
    <Fact>
    Public Sub ProformaLineaSinImporteTrasCancelarOtra()
        Dim abrir = Sub(f As Object, fila As Integer)
                        Dim lv = CType(Ctl(f, "lvListado"), ListView)
                        ' Clearing the selection first leaves only the given row selected when the
                        ' click handler runs, so the line panel opens that row and not the one
                        ' opened before.
                        lv.SelectedItems.Clear()
                        lv.Items(fila).Selected = True
                        Llamar(f, "lvListado_Click", lv, EventArgs.Empty)
                        Clic(f, "btnModificarPartida")
                    End Sub
        ' Two lines: Arena, 2 × 10 = 20 with 4,20 of VAT, and Nota, a text-only line with quantity
        ' and price 0.
        Dim vistos = Usar({"INSERT INTO ing_proformas (id, fecha, numero, serie, idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idExencionIva, idactividad, papelera) " &
                           "SELECT 1, CURDATE(), '1', '', 2, 'B11111111', 'Alfa', '', 'CONTADO', 0, '', '', '', '', '', 0, 0, id, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38",
                           "INSERT INTO ing_proformapartidas (idproforma, orden, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES " &
                           "(1, 0, '', 'Arena', 2, 10, 20, 0, 20, 21, 4.2, 0, 0), (1, 1, '', 'Nota', 0, 0, 0, 0, 0, 21, 0, 0, 0)"},
                          "frmPrincipal", Boton(6), "frmListadoProformas", Sub(f)
                                                                              CType(Ctl(f, "lvListado"), ListView).Items(0).Selected = True
                                                                              Clic(f, "btnModificar")
                                                                          End Sub,
                          "frmEditarProforma", Sub(f)
                                                   ' The first line is opened and its editing
                                                   ' cancelled, then the text-only line is opened and
                                                   ' accepted, and closing the editor saves the pro
                                                   ' forma.
                                                   abrir(f, 0)
                                                   Clic(f, "btnCancelarPartida")
                                                   abrir(f, 1)
                                                   Clic(f, "btnAceptarPartida")
                                                   f.Close()
                                               End Sub,
                          "frmListadoProformas", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' Each line's quantity times price is rounded to two decimals and ordered by concept: 2 ×
        ' 10 gives Arena 20.00, and Nota must still give 0.00 after being accepted.
        Assert.Equal("Arena 20.00|Nota 0.00", Dato("SELECT GROUP_CONCAT(CONCAT(concepto, ' ', ROUND(cantidad * precio, 2)) ORDER BY concepto SEPARATOR '|') FROM ing_proformapartidas"))
    End Sub

    ' A pro forma of two lines with a VAT exemption mention, opened from its listing and made into
    ' an invoice: the invoice carries the mention's text and the two lines.
    <Fact>
    Public Sub ProformaExentaConvertidaEnFactura()
        ' The pro forma carries exemption 3 with its text and two lines at 0 % VAT: 1 × 100 and 2
        ' × 10.
        Dim vistos = Usar({"INSERT INTO ing_proformas (id, fecha, numero, serie, idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idExencionIva, exencionIva, idactividad, papelera) " &
                           "SELECT 1, CURDATE(), '1', '', 2, 'B11111111', 'Alfa', '', 'CONTADO', 0, '', '', '', '', '', 0, 3, 'Exenta por el artículo 20', id, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38",
                           "INSERT INTO ing_proformapartidas (idproforma, orden, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES " &
                           "(1, 0, '', 'Curso', 1, 100, 100, 0, 100, 0, 0, 0, 0), (1, 1, '', 'Libro', 2, 10, 20, 0, 20, 0, 0, 0, 0)"},
                          "frmPrincipal", Boton(6), "frmListadoProformas", Sub(f)
                                                                              CType(Ctl(f, "lvListado"), ListView).Items(0).Selected = True
                                                                              Clic(f, "btnModificar")
                                                                          End Sub,
                          "frmEditarProforma", Sub(f) Clic(f, "btnConvertirFactura"),
                          "frmEditarFactura", Sub(f) f.Close(),
                          "frmListadoProformas", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' The inner join and GROUP BY give one row per invoice that has lines, and 2 counts the
        ' converted lines. With no invoice, or one with no lines, the query returns no row and
        ' Dato throws.
        Assert.Equal("3|Exenta por el artículo 20|2", Dato("SELECT CONCAT_WS('|', f.idExencionIva, f.exencionIva, COUNT(p.id)) FROM ing_facturas f JOIN ing_facturaspartidas p ON p.idfactura=f.id GROUP BY f.id"))
    End Sub

    ' A new delivery note, in the plain editor, for client 2 takes a budget's line of 1,5 × 12,34
    ' through "importar presupuesto": the note keeps the quantity, the price and the total.
    <Fact>
    Public Sub AlbaranConPresupuestoImportadoConDecimales()
        ' modIngAlbaranExt = 0 makes the listing open frmEditarAlbaran, as the next pair expects,
        ' instead of frmEditarAlbaranExt, which other tests get with the module on.
        Dim vistos = Usar({"UPDATE " & Usuario & "_god_comun.empresas SET modIngAlbaranExt=0 WHERE id=38",
                           "INSERT INTO ing_presupuestos (id, fecha, numero, serie, idcliente, cliente, idactividad, papelera) SELECT 1, CURDATE(), '1', '', 2, 'Alfa', id, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38",
                           "INSERT INTO ing_presupuestospartidas (idpresupuesto, orden, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (1, 0, '', 'Arena', 1.5, 12.34, 18.51, 0, 18.51, 21, 3.89, 0, 0)"},
                          "frmPrincipal", Boton(5), "frmListadoAlbaranes", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarAlbaran", Sub(f)
                                                  Escribir(f, "txtCif", "B11111111")
                                                  Llamar(f, "cargarCliente")
                                                  ' Importing brings the budget listing on top. The
                                                  ' next pair selects its first row, the seeded
                                                  ' budget, and confirms it with btnModificar.
                                                  Clic(f, "btnImportarPresupuesto")
                                              End Sub,
                          "frmListadoPresupuestos", Sub(f)
                                                        CType(Ctl(f, "lvListado"), ListView).Items(0).Selected = True
                                                        Clic(f, "btnModificar")
                                                    End Sub,
                          "frmEditarAlbaran", Sub(f) f.Close(),
                          "frmListadoAlbaranes", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' The quantity and price with four decimals and the total and VAT with two are those of
        ' the seeded line: 1,5 × 12,34 = 18,51, and 21 % of 18,51 is 3,8871, kept as 3.89.
        Assert.Equal("1.5000|12.3400|18.51|3.89", Dato("SELECT CONCAT_WS('|', cantidad, precio, total, cuotaiva) FROM ing_albaranespartidas WHERE concepto='Arena'"))
    End Sub

    ' A new delivery note, in the plain editor, for a client with no local: a date that is no date
    ' typed and left (cleared with a notice), then a valid date and a line: saved with no local.
    <Fact>
    Public Sub AlbaranConFechaNoValidaYClienteSinLocal()
        ' The plain editor again, and client 4 without a local, for the shared invalid-date
        ' action.
        Dim vistos = Usar({"UPDATE " & Usuario & "_god_comun.empresas SET modIngAlbaranExt=0 WHERE id=38",
                           "INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2, formapago) VALUES (4, 'B44444444', 'Gamma', '', '', 'CONTADO')"},
                          "frmPrincipal", Boton(5), "frmListadoAlbaranes", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarAlbaran", FechaNoValidaYPortes(),
                          "frmListadoAlbaranes", Sub(f) f.Close())
        Assert.True(vistos.Count = 1 AndAlso vistos(0).Contains("La fecha introducida no es valida"), String.Join(vbLf, vistos))
        ' The note and its line are joined, so the saved note must have its Portes line, client 4
        ' and idclientelocal 0.
        Assert.Equal("4|0|Portes", Dato("SELECT CONCAT_WS('|', a.idcliente, a.idclientelocal, p.concepto) FROM ing_albaranes a JOIN ing_albaranespartidas p ON p.idalbaran=a.id"))
    End Sub

    ' A box typed in, or a rate chosen from the list of the rates in force.
    Private Shared Sub Escribir(f As Object, nombre As String, valor As String)
        Dim c = Ctl(f, nombre)
        ' For a ComboBox, the first item is chosen whose text equals the value, or which is
        ' numeric and equal to the value as a Double. For example, 21 matches an item shown as
        ' 21,00 in a culture with a decimal comma. IsNumeric and CDbl follow the current culture.
        ' With no match, or for any other control, the text is set directly.
        Dim i = If(TypeOf c Is ComboBox, CType(c, ComboBox).Items.Cast(Of Object)().ToList().FindIndex(Function(x) x.ToString() = valor OrElse (IsNumeric(x) AndAlso IsNumeric(valor) AndAlso CDbl(x) = CDbl(valor))), -1)
        If i >= 0 Then
            CType(c, ComboBox).SelectedIndex = i
        Else
            c.Text = valor
        End If
    End Sub

    ' A line typed in the invoice editor's line panel and accepted.
    Private Shared Sub Linea(f As Object, concepto As String, cantidad As String, precio As String, dto As String, ret As String)
        ' The line panel is opened with Añadir, the six boxes are filled in name–value pairs
        ' through Escribir with the VAT always 21, and Aceptar saves the line. An empty discount
        ' or withholding leaves its box empty.
        Clic(f, "btnAñadirPartida")
        Dim valores = {"txtConceptoPartida", concepto, "txtCantidadPartida", cantidad, "txtPrecioPartida", precio, "txtDtoPartida", dto, "txtIvaPartida", "21", "txtRetPartida", ret}
        ' Step 2 walks the pairs: n = 0 writes the concept and n = 10 the withholding.
        For n = 0 To valores.Length - 1 Step 2
            Escribir(f, valores(n), valores(n + 1))
        Next
        Clic(f, "btnAceptarPartida")
    End Sub

    ' The invoice: 10 × 2,50 at 21 % and 3 × 40 less 10 % at 21 % with 15 % withholding: base
    ' 25 + 108 = 133, VAT 27,93, withholding 15 % of 108 = -16,20, total 144,73. Sent by e-mail to
    ' a local SMTP sink (port 587, as modEmail sends), its PDF attached; the receipt, once paid,
    ' stays paid when the invoice is opened again from the listing. The work, the specifications
    ' and the client's town have an apostrophe; before closing, a tax id that no client has is
    ' typed and its creation declined: the receipt keeps the invoice's client.
    <Fact>
    Public Sub FacturaConRetencionEnviadaYReciboCobradoQueSigueCobrado()
        ' A listener on the loopback address at port 587 answers as a mail server for this one
        ' message, and correo collects every line the program sends.
        Dim buzon As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 587), correo As New Text.StringBuilder
        buzon.Start()
        ' The thread accepts one connection and greets with 220. It answers 250 to each command,
        ' 354 to DATA, 250 to the lone dot that ends the message and 221 to QUIT, then closes. It
        ' is a background thread, so it cannot keep the test process alive if no connection ever
        ' comes.
        Dim sumidero As New Thread(Sub()
                                       Using c = buzon.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                                           w.WriteLine("220 sumidero")
                                           Dim linea = r.ReadLine(), datos = False
                                           While linea IsNot Nothing
                                               correo.AppendLine(linea)
                                               If datos Then
                                                   If linea = "." Then datos = False : w.WriteLine("250 ok")
                                               ElseIf linea.StartsWith("DATA") Then
                                                   datos = True : w.WriteLine("354 sigue")
                                               ElseIf linea.StartsWith("QUIT") Then
                                                   w.WriteLine("221 adios") : Exit While
                                               Else
                                                   w.WriteLine("250 ok")
                                               End If
                                               linea = r.ReadLine()
                                           End While
                                       End Using
                                   End Sub) With {.IsBackground = True}
        ' Started before Usar, so the listener is waiting by the time the e-mail is sent.
        sumidero.Start()
        Dim totales As String = Nothing
        ' L''Hospitalet is SQL's way of writing the town with its apostrophe. The company gets a
        ' sender address, the local mail server and no SSL.
        Dim vistos = Usar({"UPDATE ing_clientes SET email='alfa@cliente.test', poblacion='L''Hospitalet' WHERE id=2",
                           "UPDATE " & Usuario & "_god_comun.empresas SET email='ventas@empresa.test', emailservidor='127.0.0.1', emailservidorImap='', emailclave='x', emailSsl=0 WHERE id=38"},
                          "frmPrincipal", Boton(7), "frmListadoFacturas", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarFactura", Sub(f)
                                                  CType(Ctl(f, "txtCif"), Control).Text = "B11111111"
                                                  Llamar(f, "cargarCliente", False)
                                                  Escribir(f, "txtObra", "Nave d'Ana")
                                                  ' The specifications box is reached through its
                                                  ' button before typing.
                                                  Clic(f, "btnModificarEspecificaciones")
                                                  Escribir(f, "txtEspecificaciones", "Portes a cargo de l'empresa")
                                                  Linea(f, "Tornillos", "10", "2,50", "", "")
                                                  Linea(f, "Montaje", "3", "40", "10", "15")
                                                  ' The mail is sent while the editor is still open,
                                                  ' before the tax id is changed.
                                                  Clic(f, "btnEnviarEmail")
                                                  ' B99999999 belongs to no client. The message box it
                                                  ' brings is the one entry the test allows, and
                                                  ' closing that box declines the creation.
                                                  Escribir(f, "txtCif", "B99999999")
                                                  Llamar(f, "cargarCliente", False)
                                                  f.Close()
                                              End Sub,
                          "frmListadoFacturas", Sub(f)
                                                    ' Read in the listing's step, after the editor has
                                                    ' closed. enviado 1 in the expected text shows that
                                                    ' the sending was recorded on the invoice.
                                                    totales = Dato("SELECT CONCAT_WS('|', numero, base, iva, retencion, total, enviado, obra) FROM ing_facturas")
                                                    ' The receipt is paid.
                                                    Llamar("modConexionServer", "execSql", "UPDATE ing_recibos SET situacion='Cobrado'", BD)
                                                    ' cargarListado reloads the rows, so the invoice
                                                    ' opened next is read after the update to the
                                                    ' receipt.
                                                    Llamar(f, "cargarListado")
                                                    CType(Ctl(f, "lvListado"), ListView).Items(0).Selected = True
                                                    ' Opening the invoice again and closing it must not
                                                    ' undo the receipt's paid state.
                                                    Clic(f, "btnModificar")
                                                End Sub,
                          "frmEditarFactura", Sub(f) f.Close())
        Assert.True(vistos.Count = 1 AndAlso vistos(0).Contains("Cliente no encontrado"), String.Join(vbLf, vistos))
        Assert.Equal("1|133.00|27.93|-16.20|144.73|1|Nave d'Ana", totales)
        ' One receipt, paid, with the client's town and still client 2, not the unknown tax id
        ' typed last.
        Assert.Equal("Cobrado|L'Hospitalet|2", Dato("SELECT GROUP_CONCAT(CONCAT_WS('|', situacion, localidad, idcliente)) FROM ing_recibos"))
        Assert.Equal("Portes a cargo de l'empresa", Dato("SELECT escificacionfactura FROM " & Usuario & "_god_comun.empresas WHERE id=38"))
        ' The SMTP envelope names the client's address as recipient, and the attachment named
        ' after invoice 1 appears in the message body.
        Assert.Contains("RCPT TO:<alfa@cliente.test>", correo.ToString())
        Assert.Contains("Fact. 1.pdf", correo.ToString())
        ' Stopping the listener frees port 587 for later runs.
        buzon.Stop()
    End Sub

    ' A direct-debit remittance, new from its listing, dated five days ahead: the bank file asks
    ' for the collection on that date.
    <Fact>
    Public Sub RemesaConFechaPedidaParaElCobro()
        ' fecha is five days from today. xml is filled in the listing's step, once the remittance
        ' editor has closed.
        Dim fecha = Date.Today.AddDays(5), xml As String = Nothing
        ' The company's default bank account goes in the common database. The receipt of 50 is
        ' pending and paid by direct debit, so it can enter a remittance.
        Dim vistos = Usar({"INSERT INTO " & Usuario & "_god_comun.cuentasbancarias (idempresa, cuentabanco, sufijo, pordefecto) VALUES (38, 'ES9121000418450200051332', '000', 1)",
                           "INSERT INTO ing_recibos (id, numero, idcliente, fecha, vencimiento, importe, iban, concepto, situacion, formapago) VALUES (1, '1', 2, CURDATE(), CURDATE(), 50, 'ES7921000813610123456789', 'Cuota', 'Pte de cobro', 'DOMICILIACION')"},
                          "frmPrincipal", Boton(9), "frmListadoRemesas", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarRemesa", Sub(f)
                                                 ' The date is typed as dd/MM/yyyy and the LostFocus
                                                 ' handler called directly, as focus never moves
                                                 ' here.
                                                 CType(Ctl(f, "txtFecha"), Control).Text = Format(fecha, "dd/MM/yyyy")
                                                 Llamar(f, "txtFecha_LostFocus", f, EventArgs.Empty)
                                                 CType(Ctl(f, "chTodos"), CheckBox).Checked = True
                                                 ' The temp path loses its trailing slash in the box,
                                                 ' and the file is read back from the temp folder
                                                 ' under the typed name plus .xml.
                                                 CType(Ctl(f, "txtRutaFichero"), Control).Text = Path.GetTempPath().TrimEnd("/"c)
                                                 CType(Ctl(f, "txtNombreFichero"), Control).Text = "remesa_" & Usuario
                                                 Clic(f, "btnAceptarPartida")
                                             End Sub,
                          "frmListadoRemesas", Sub(f)
                                                   xml = File.ReadAllText(Path.Combine(Path.GetTempPath(), "remesa_" & Usuario & ".xml"))
                                                   f.Close()
                                               End Sub)
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' The requested collection date in the file must be the typed date written as yyyy-MM-dd.
        Assert.Contains("<ReqdColltnDt>" & Format(fecha, "yyyy-MM-dd") & "</ReqdColltnDt>", xml)
    End Sub

    ' A work report, new from its listing, saved when closed; a pending item saved, and edited
    ' from its listing with its activity kept.
    <Fact>
    Public Sub ParteDeTrabajoGuardadoYPendienteEditado()
        ' A worker with tax id 11111111H is seeded in rrhh_obreros for the work report to look up.
        Dim vistos = Usar({"INSERT INTO rrhh_obreros (cif, nombre, apellido1, apellido2) VALUES ('11111111H', 'Ana', 'Gil', '')"},
                          "frmPrincipal", Boton(3), "frmListadoPartesTrabajo", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarParteTrabajo", Sub(f)
                                                       Escribir(f, "txtCifObrero", "11111111H")
                                                       ' The worker is loaded through the LostFocus
                                                       ' handler, and the client through cargarCliente;
                                                       ' closing the editor saves the report.
                                                       Llamar(f, "txtCifObrero_LostFocus", f, EventArgs.Empty)
                                                       Escribir(f, "txtCif", "B22222222")
                                                       Llamar(f, "cargarCliente")
                                                       f.Close()
                                                   End Sub,
                          "frmListadoPartesTrabajo", Sub(f) f.Close(),
                          "frmPrincipal", Boton(10), "frmListadoPendientes", Sub(f) Clic(f, "btnAñadirPartida"),
                          "frmEditarPendiente", Sub(f)
                                                    ' The pending charge is 2 × 30 with VAT typed as 21.
                                                    ' The second editor step opens it from the listing
                                                    ' and changes the quantity.
                                                    Escribir(f, "txtCif", "B11111111")
                                                    Escribir(f, "txtConcepto", "Revisión")
                                                    Escribir(f, "txtCantidad", "2")
                                                    Escribir(f, "txtPrecio", "30")
                                                    Escribir(f, "txtIva", "21")
                                                    Clic(f, "btnAceptarPartida")
                                                End Sub,
                          "frmListadoPendientes", Sub(f)
                                                      Dim lv = CType(Ctl(f, "lvListado"), ListView)
                                                      lv.Items(0).Selected = True
                                                      Llamar(f, "lvListado_Click", lv, EventArgs.Empty)
                                                      Clic(f, "btnModificarPartida")
                                                  End Sub,
                          "frmEditarPendiente", Sub(f)
                                                    ' Raising the quantity to 3 makes the total 3 × 30 =
                                                    ' 90.
                                                    Escribir(f, "txtCantidad", "3")
                                                    Clic(f, "btnAceptarPartida")
                                                End Sub)
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' The id of the company's only activity, which both rows must carry.
        Dim actividad = Dato("SELECT id FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38")
        ' The report must be number 1, for the seeded worker, with that activity.
        Assert.Equal("1|11111111H|" & actividad, Dato("SELECT CONCAT_WS('|', p.numero, o.cif, p.idactividad) FROM ing_partestrabajo p JOIN rrhh_obreros o ON o.id=p.idobrero"))
        ' 3.0000 and 90.00 come from the edit. The VAT is expected as the GENERAL type although 21
        ' was typed, and the activity must survive the edit.
        Assert.Equal("3.0000|90.00|GENERAL|" & actividad, Dato("SELECT CONCAT_WS('|', cantidad, total, iva, idactividad) FROM ing_clientes_pendientes"))
    End Sub

    ' An invoice of three lines (100 with 15 % withholding, 50 and 500, all at 21 %) split with a
    ' limit of 50 that each line passes: three invoices of one line each, with the same totals.
    ' Then a new invoice takes a delivery note of 2,5 × 12 through "importar partidas".
    <Fact>
    Public Sub FacturaDivididaYAlbaranImportado()
        ' The FROM-clause tail shared by the seed statements, so each one picks the company's
        ' activity.
        Dim actividades = Usuario & "_god_comun.empresa_actividades WHERE idempresa=38"
        ' Invoice 1, number 5, of client 3: lines of 100, 50 and 500 give base 650. VAT is 21 +
        ' 10,50 + 105 = 136,50, withholding is -15 on the first line, and the total is 650 +
        ' 136,50 - 15 = 771,50.
        Dim vistos = Usar({"INSERT INTO ing_facturas (id, fecha, numero, serie, idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idExencionIva, idactividad, base, iva, retencion, total, papelera) " &
                           "SELECT 1, CURDATE(), '5', '', 3, 'B22222222', 'Beta', '', 'CONTADO', 0, '', '', '', '', '', 0, 0, id, 650, 136.5, -15, 771.5, 0 FROM " & actividades,
                           "INSERT INTO ing_facturaspartidas (idfactura, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES " &
                           "(1, 'A', 1, 100, 100, 0, 100, 21, 21, 15, -15), (1, 'B', 1, 50, 50, 0, 50, 21, 10.5, 0, 0), (1, 'C', 1, 500, 500, 0, 500, 21, 105, 0, 0)",
                           "INSERT INTO ing_albaranes (id, fecha, numero, serie, cif, cliente, idcliente, idclientelocal, obra, estado, idactividad, papelera) SELECT 1, CURDATE(), '7', '', 'B11111111', 'Alfa', 2, 2, '', '', id, 0 FROM " & actividades,
                           "INSERT INTO ing_albaranespartidas (idalbaran, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (1, '', 'Arena', 2.5, 12, 30, 0, 30, 21, 6.3, 0, 0)"},
                          "frmPrincipal", Boton(7), "frmListadoFacturas", Sub(f)
                                                                              CType(Ctl(f, "lvListado"), ListView).Items(0).Selected = True
                                                                              ' The listing's first row must be invoice 1 for the
                                                                              ' split to take it.
                                                                              Clic(f, "btnDividir")
                                                                          End Sub,
                          "frmDividirFacturas", Sub(f)
                                                    ' A limit of 50, which even the smallest line, 50,
                                                    ' reaches.
                                                    Escribir(f, "txtImporte", "50")
                                                    Clic(f, "btnAceptar")
                                                End Sub,
                          "frmListadoFacturas", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarFactura", Sub(f)
                                                  Escribir(f, "txtCif", "B11111111")
                                                  Llamar(f, "cargarCliente", False)
                                                  ' Importing lines brings the delivery-note listing
                                                  ' on top, where the next pair chooses and accepts
                                                  ' the seeded note.
                                                  Clic(f, "btnImportarPartidas")
                                              End Sub,
                          "frmListadoAlbaranes", Sub(f)
                                                     Dim lv = CType(Ctl(f, "lvListado"), ListView)
                                                     lv.Items(0).Selected = True
                                                     Llamar(f, "lvListado_Click", lv, EventArgs.Empty)
                                                     Clic(f, "btnAceptar")
                                                 End Sub,
                          "frmEditarFactura", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' The new invoices of client 3 (id above 1): three of them, the smallest base 50, and sums
        ' equal to the original's 650, 136,50, -15 and 771,50.
        Assert.Equal("3|50.00|650.00|136.50|-15.00|771.50", Dato("SELECT CONCAT_WS('|', COUNT(*), MIN(base), SUM(base), SUM(iva), SUM(retencion), SUM(total)) FROM ing_facturas WHERE idcliente=3 AND id>1"))
        ' The imported line must keep 2,5 × 12 = 30, and the note must be marked FACTURADO. The
        ' comma join with ing_albaranes gives one row because there is one note.
        Assert.Equal("2.5000|30.00|FACTURADO", Dato("SELECT CONCAT_WS('|', p.cantidad, p.total, a.estado) FROM ing_facturaspartidas p JOIN ing_facturas f ON f.id=p.idfactura, ing_albaranes a WHERE f.idcliente=2 AND p.concepto='Arena'"))
    End Sub

    ' Veri*factu pressed on an invoice with no lines, then again once it has one: the second send
    ' writes its file (here no certificate is found) and chains the previous record, of another
    ' activity (series "B_" in front, 4 digits), with the number as that activity sent it.
    <Fact>
    Public Sub VerifactuTrasFacturaSinBasesEncadenaLaDeOtraActividad()
        ' Clic raises the click synchronously, so an exception in the btnVerifactu handler comes
        ' back here. Its base message is kept in errores, and nothing reaches vistos.
        Dim errores As New List(Of String)
        Dim remitir = Sub(f As Object)
                          Try
                              Clic(f, "btnVerifactu")
                          Catch ex As Exception
                              errores.Add(ex.GetBaseException().Message)
                          End Try
                      End Sub
        ' A second activity, not principal, with series B_ and four digits. The invoice rows are
        ' one per activity. The principal one gets id 2 - 1 = 1, number 8 and an empty series. The
        ' other gets id 2, number 7, series B, a huellaVerifactu of 64 A's and
        ' fechaHoraGenRegistro set to now.
        Dim vistos = Usar({"INSERT INTO " & Usuario & "_god_comun.empresa_actividades (idempresa, epigrafe, descripcion, seriefactura, digitosNumFactura, principal) VALUES (38, '2', 'Taller', 'B_', 4, 0)",
                           "INSERT INTO ing_facturas (id, fecha, numero, serie, idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idExencionIva, idactividad, papelera, huellaVerifactu, fechaHoraGenRegistro) " &
                           "SELECT 2 - principal, CURDATE(), 7 + principal, IF(principal, '', 'B'), 2, 'B11111111', 'Alfa', '', 'CONTADO', 0, '', '', '', '', '', 0, 0, id, 0, IF(principal, '', REPEAT('A', 64)), IF(principal, NULL, NOW()) FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38"},
                          "frmPrincipal", Boton(7), "frmListadoFacturas", Sub(f)
                                                                              Dim lv = CType(Ctl(f, "lvListado"), ListView)
                                                                              ' The last row of the listing is the invoice that is
                                                                              ' opened.
                                                                              lv.Items(lv.Items.Count - 1).Selected = True
                                                                              Clic(f, "btnModificar")
                                                                          End Sub,
                          "frmEditarFactura", Sub(f)
                                                  CType(Ctl(f, "chBloqueo"), CheckBox).Checked = False
                                                  ' First send with no lines; then a line of 1 × 100
                                                  ' is added and a second send follows.
                                                  remitir(f)
                                                  Linea(f, "Arena", "1", "100", "", "")
                                                  remitir(f)
                                                  f.Close()
                                              End Sub,
                          "frmListadoFacturas", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' Two failures are expected, in order: no taxable bases, then no certificate on this
        ' machine, which comes after the file has been written.
        Assert.Equal(2, errores.Count)
        Assert.StartsWith("La factura no contiene bases imponibles", errores(0))
        Assert.StartsWith("No se ha encontrado en este equipo un certificado", errores(1))
        ' The earlier record's number, as the other activity sent it: the stored series B followed
        ' by 7 in that activity's four digits, B0007.
        Assert.Contains("<sum1:NumSerieFactura>B0007</sum1:NumSerieFactura>", File.ReadAllText(Llamar("modProcesos", "CarpetaDatos") & "\verifactu.xml"))
    End Sub

    ' Two delivery notes of 100 at 21 % of a client with surcharge, invoiced from their listing
    ' one invoice per note: each invoice carries only its own surcharge, 5,20, and totals 126,20.
    <Fact>
    Public Sub AlbaranesFacturadosUnoPorUnoConRecargo()
        ' Client 2 gets recargo 1. The two notes come from DosAlbaranes, and the line rows here
        ' give each one 100 at 21 %.
        Dim vistos = Usar({"UPDATE ing_clientes SET recargo=1 WHERE id=2",
                           DosAlbaranes(), "INSERT INTO ing_albaranespartidas (idalbaran, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (1, '', 'Arena', 1, 100, 100, 0, 100, 21, 21, 0, 0), (2, '', 'Grava', 1, 100, 100, 0, 100, 21, 21, 0, 0)"},
                          "frmPrincipal", Boton(5), "frmListadoAlbaranes", TodosAFacturar(),
                          "frmFacturarAlbaranes", Sub(f)
                                                      ' What "Yes" to one invoice per note starts.
                                                      CType(Instancia("frmProgreso"), Form).Show()
                                                      ' The worker's progress and completion are posted
                                                      ' back through the control that Usar set up on this
                                                      ' thread.
                                                      CType(Ctl(f, "bwfacturarAlbaranes"), System.ComponentModel.BackgroundWorker).RunWorkerAsync()
                                                  End Sub,
                          "frmListadoAlbaranes", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' One row per invoice, in id order, joined by a comma. Each is 100 + 21 + 5,20 = 126,20; a
        ' surcharge carried over from the other note would show as 10.40.
        Assert.Equal("5.20|126.20,5.20|126.20", Dato("SELECT GROUP_CONCAT(CONCAT_WS('|', recargo, total) ORDER BY id) FROM ing_facturas"))
    End Sub

    ' Two delivery notes of a client who groups by product, invoiced together to that client: the
    ' same line of both notes becomes one line with the quantities added, and both notes are billed.
    <Fact>
    Public Sub AlbaranesFacturadosAgrupadosPorProducto()
        ' Client 2 groups its lines, and both notes hold the same line, Arena, 1 × 100.
        Dim vistos = Usar({"UPDATE ing_clientes SET agruparpartidas=1 WHERE id=2",
                           DosAlbaranes(), "INSERT INTO ing_albaranespartidas (idalbaran, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (1, '', 'Arena', 1, 100, 100, 0, 100, 21, 21, 0, 0), (2, '', 'Arena', 1, 100, 100, 0, 100, 21, 21, 0, 0)"},
                          "frmPrincipal", Boton(5), "frmListadoAlbaranes", TodosAFacturar(),
                          "frmFacturarAlbaranes", Sub(f)
                                                      ' What Aceptar starts once a client is chosen.
                                                      CType(Ctl(f, "lbidcliente"), Control).Text = "2"
                                                      CType(Instancia("frmProgreso"), Form).Show()
                                                      ' The client label is filled as choosing the client
                                                      ' would fill it, and the progress form is shown
                                                      ' before the worker starts.
                                                      CType(Ctl(f, "bwFacturarAgrupado"), System.ComponentModel.BackgroundWorker).RunWorkerAsync()
                                                  End Sub,
                          "frmListadoAlbaranes", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' Arena|2.0000|200.00 means the two 1 × 100 lines were merged into one line of 2 × 100.
        ' IFNULL turns an empty table into -, so a missing line fails with a readable value
        ' instead of DBNull.
        Assert.Equal("Arena|2.0000|200.00", Dato("SELECT IFNULL(GROUP_CONCAT(CONCAT_WS('|', concepto, cantidad, total) ORDER BY id), '-') FROM ing_facturaspartidas"))
        ' Both notes, ordered by id, must be FACTURADO.
        Assert.Equal("FACTURADO,FACTURADO", Dato("SELECT GROUP_CONCAT(estado ORDER BY id) FROM ing_albaranes"))
    End Sub

    ' A saved delivery note reopened from its listing; at the point of sale, a ticket of the note
    ' printed ("Cobrar") and an invoice made ("Facturar y cobrar") for a client.
    <Fact>
    Public Sub AlbaranReabiertoYTicketYFacturaDelTpv()
        ' Ticket files are looked for in the same report folder, by write time since desde.
        Dim carpeta = Path.Combine(Path.GetTempPath(), "ElreLix.Informes"), desde = Date.Now
        Dim numero As String = Nothing
        ' The seeded note gets number 7. The product TORN at 2,50 with general VAT serves both
        ' point-of-sale sales.
        Dim vistos = Usar({"INSERT INTO ing_albaranes (fecha, numero, serie, cif, cliente, idcliente, idclientelocal, obra, estado, idactividad, papelera) SELECT CURDATE(), '7', '', 'B11111111', 'Alfa', 2, 2, '', '', id, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38",
                           "INSERT INTO alm_productos (referencia, concepto, precio, dto, tipoiva, tiporetencion, peso, papelera) VALUES ('TORN', 'Tornillos', 2.5, 0, 'GENERAL', '', 0, 0)"},
                          "frmPrincipal", Boton(5), "frmListadoAlbaranes", PrimeraFila(),
                          "frmEditarAlbaranExt", Sub(f)
                                                     ' The number of the reopened note, expected to be
                                                     ' the seeded 7.
                                                     numero = CType(Ctl(f, "txtNumero"), Control).Text
                                                     f.Close()
                                                 End Sub,
                          "frmListadoAlbaranes", Sub(f) f.Close(),
                          "frmPrincipal", Boton(4), "frmEditarTpv", VentaTpv(), "frmCobrarTpv", Sub(f) Clic(f, "btnCobrar"),
                          "frmEditarTpv", VentaTpv(), "frmCobrarTpv", Sub(f) Clic(f, "btnFacturarCobrar"))
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        Assert.Equal("7", numero)
        ' The invoice from the second sale: client 2, and 1 × 2,50 plus 21 % = 3,025, stored as
        ' 3.03.
        Assert.Equal("2|3.03", Dato("SELECT CONCAT_WS('|', idcliente, total) FROM ing_facturas"))
        ' The part of each file name before the first dot is the report name, so a file named
        ' rptTiketAlbaran80Barras followed by further parts and .impresion.txt counts as
        ' rptTiketAlbaran80Barras.
        Dim impresos = Directory.GetFiles(carpeta, "*.impresion.txt").Where(Function(a) File.GetLastWriteTime(a) >= desde).Select(Function(a) Path.GetFileName(a).Split("."c)(0)).ToList()
        Assert.Contains("rptTiketAlbaran80Barras", impresos)
    End Sub

    ' A new delivery note: a line of a product looked up by its reference, then a line typed with
    ' no reference, which carries no product.
    <Fact>
    Public Sub AlbaranConProductoYLineaSinReferencia()
        ' modIngAlbaranExt stays as Preparar left it, so the extended editor and its separate line
        ' form open.
        Dim vistos = Usar({"INSERT INTO alm_productos (referencia, concepto, precio, dto, tipoiva, tiporetencion, peso, papelera) VALUES ('TORN', 'Tornillos', 2.5, 0, 'GENERAL', '', 0, 0)"},
                          "frmPrincipal", Boton(5), "frmListadoAlbaranes", Sub(f) Clic(f, "btnAñadir"),
                          "frmEditarAlbaranExt", Sub(f)
                                                     Escribir(f, "txtCif", "B11111111")
                                                     Llamar(f, "cargarCliente")
                                                     Clic(f, "btnAñadirPartida")
                                                 End Sub,
                          "frmEditarPartidasalbaranExt", Sub(f)
                                                             ' The product is loaded by reference TORN and
                                                             ' accepted. The same form then takes a typed line
                                                             ' with no reference and is closed.
                                                             Llamar(f, "productoReferencia", "TORN")
                                                             Clic(f, "btnAceptar")
                                                             Escribir(f, "txtConcepto", "Portes")
                                                             Escribir(f, "txtCantidad", "1")
                                                             Escribir(f, "txtPrecio", "5")
                                                             Clic(f, "btnAceptar")
                                                             f.Close()
                                                         End Sub,
                          "frmEditarAlbaranExt", Sub(f) f.Close(),
                          "frmListadoAlbaranes", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' The LEFT JOIN keeps the line with no product, and IFNULL shows its reference as -.
        ' Ordered by concept, Portes comes before Tornillos.
        Assert.Equal("Portes -,Tornillos TORN", Dato("SELECT GROUP_CONCAT(p.concepto, ' ', IFNULL(a.referencia, '-') ORDER BY p.concepto) FROM ing_albaranespartidas p LEFT JOIN alm_productos a ON a.id=p.idproducto"))
    End Sub

    ' Two delivery notes; the second opened from its listing and closed, then "modify" pressed
    ' again on the row still highlighted opens that same note again.
    <Fact>
    Public Sub AlbaranReabiertoDosVecesDesdeLaMismaFila()
        Dim numeros As New List(Of String)
        Dim leerYCerrar = Sub(f As Object)
                              numeros.Add(CType(Ctl(f, "txtNumero"), Control).Text)
                              f.Close()
                          End Sub
        ' Notes 7 and 8 are seeded in one statement, and the listing's row 1 is expected to be
        ' number 8.
        Dim vistos = Usar({"INSERT INTO ing_albaranes (fecha, numero, serie, cif, cliente, idcliente, idclientelocal, obra, estado, idactividad, papelera) SELECT CURDATE(), n.numero, '', 'B11111111', 'Alfa', 2, 2, '', '', a.id, 0 FROM (SELECT '7' numero UNION SELECT '8') n, " & Usuario & "_god_comun.empresa_actividades a WHERE a.idempresa=38"},
                          "frmPrincipal", Boton(5), "frmListadoAlbaranes", Sub(f)
                                                                               Dim lv = CType(Ctl(f, "lvListado"), ListView)
                                                                               ' The second row is selected and opened through its
                                                                               ' click and double-click handlers.
                                                                               lv.Items(1).Selected = True
                                                                               Llamar(f, "lvListado_Click", lv, EventArgs.Empty)
                                                                               Llamar(f, "lvListado_DoubleClick", lv, EventArgs.Empty)
                                                                           End Sub,
                          "frmEditarAlbaranExt", leerYCerrar,
                          "frmListadoAlbaranes", Sub(f) Clic(f, "btnModificar"),
                          "frmEditarAlbaranExt", leerYCerrar,
                          "frmListadoAlbaranes", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' Both openings must show 8: the button opens the row still highlighted, not the first
        ' one.
        Assert.Equal({"8", "8"}, numeros.ToArray())
    End Sub

    ' A new invoice in the extended editor, opened as the pro forma conversion opens it, for a
    ' client in L'Hospitalet, with a work, a line and specifications typed with an apostrophe, in
    ' the series "R_" picked from the list (invoice 5 already in it): numbered 6, printed (saved),
    ' then closed (saved again), it keeps the texts, its line and its receipt.
    <Fact>
    Public Sub FacturaExtConApostrofosGuardadaDosVeces()
        ' Client 2's town gets an apostrophe, and invoice R_ 5 of client 3 is seeded so the series
        ' exists with 5 as its last number.
        Dim vistos = Usar({"UPDATE ing_clientes SET poblacion='L''Hospitalet' WHERE id=2",
                           "INSERT INTO ing_facturas (fecha, numero, serie, idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idExencionIva, idactividad, papelera) " &
                           "SELECT CURDATE(), '5', 'R_', 3, 'B22222222', 'Beta', '', 'CONTADO', 0, '', '', '', '', '', 0, 0, id, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38"},
                          "frmPrincipal", Sub(p)
                                              Dim fe = CType(Instancia("frmEditarFacturaExt"), Form)
                                              ' Set up as the conversion sets it before
                                              ' ShowDialog: the year label /year, the date as
                                              ' dd/MM, the activity, the series and a first
                                              ' number.
                                              CType(Ctl(fe, "lbejercicio"), Control).Text = "/" & Date.Today.Year
                                              CType(Ctl(fe, "txtFecha"), Control).Text = Format(Date.Today, "dd/MM")
                                              Llamar(fe, "cargarActividades", CInt(Dato("SELECT id FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38")))
                                              Llamar(fe, "cargarSeries")
                                              Llamar(fe, "numeroFactura")
                                              fe.ShowDialog()
                                          End Sub,
                          "frmEditarFacturaExt", Sub(f)
                                                     ' Index 0 of the series list is expected to be R_.
                                                     ' The number is worked out again for that series: 5
                                                     ' + 1 = 6.
                                                     CType(Ctl(f, "txtSerie"), ComboBox).SelectedIndex = 0
                                                     Llamar(f, "numeroFactura")
                                                     Escribir(f, "txtCif", "B11111111")
                                                     Llamar(f, "cargarCliente")
                                                     Escribir(f, "txtObra", "Obra de O'Brien")
                                                     Escribir(f, "txtEspecificaciones", "Portes d'envío incluidos")
                                                     Clic(f, "btnAñadirPartida")
                                                 End Sub,
                          "frmEditarPartidasFacturaExt", Sub(f)
                                                             Escribir(f, "txtConcepto", "Tornillos d'acero")
                                                             Escribir(f, "txtCantidad", "1")
                                                             Escribir(f, "txtPrecio", "100")
                                                             Clic(f, "btnAceptar")
                                                             f.Close()
                                                         End Sub,
                          "frmEditarFacturaExt", Sub(f)
                                                     ' Printing saves once and closing saves again.
                                                     Clic(f, "btmImprimir")
                                                     f.Close()
                                                 End Sub)
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' GROUP_CONCAT joins every invoice–line–receipt row, so the single expected group shows
        ' that neither save duplicated the line or the receipt.
        Assert.Equal("R_6|Obra de O'Brien|Tornillos d'acero|L'Hospitalet", Dato("SELECT GROUP_CONCAT(CONCAT_WS('|', CONCAT(f.serie, f.numero), f.obra, p.concepto, r.localidad)) FROM ing_facturas f JOIN ing_facturaspartidas p ON p.idfactura=f.id JOIN ing_recibos r ON r.idfactura=f.id"))
        ' The specifications are stored on the company row, as in the other invoice test.
        Assert.Equal("Portes d'envío incluidos", Dato("SELECT escificacionfactura FROM " & Usuario & "_god_comun.empresas WHERE id=38"))
    End Sub

    ' At the point of sale, an invoice made ("Facturar y cobrar") for a client with two surnames
    ' carries the client's full name.
    <Fact>
    Public Sub FacturaDelTpvConLosDosApellidos()
        ' D''Ors is SQL's way of writing D'Ors.
        Dim vistos = Usar({"UPDATE ing_clientes SET apellido1='D''Ors', apellido2='Gil' WHERE id=2",
                           "INSERT INTO alm_productos (referencia, concepto, precio, dto, tipoiva, tiporetencion, peso, papelera) VALUES ('TORN', 'Tornillos', 2.5, 0, 'GENERAL', '', 0, 0)"},
                          "frmPrincipal", Boton(4), "frmEditarTpv", VentaTpv(),
                          "frmCobrarTpv", Sub(f) Clic(f, "btnFacturarCobrar"))
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' The invoice's client text is the name and both surnames; 1 × 2,50 plus 21 % gives 3.03.
        Assert.Equal("Alfa D'Ors Gil|3.03", Dato("SELECT CONCAT_WS('|', cliente, total) FROM ing_facturas"))
    End Sub

    ' At the point of sale, a code that is also part of another product's reference adds the
    ' product whose reference is that code.
    <Fact>
    Public Sub TpvAñadeElProductoDeReferenciaIgualAlCodigo()
        ' TORN8 is inserted before TORN, and its reference also contains the code.
        Dim vistos = Usar({"INSERT INTO alm_productos (referencia, concepto, precio, dto, tipoiva, tiporetencion, peso, papelera) VALUES ('TORN8', 'Tornillos de 8', 9, 0, 'GENERAL', '', 0, 0), ('TORN', 'Tornillos', 2.5, 0, 'GENERAL', '', 0, 0)"},
                          "frmPrincipal", Boton(4), "frmEditarTpv", VentaTpv(),
                          "frmCobrarTpv", Sub(f) Clic(f, "btnFacturarCobrar"))
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' Tornillos at 3.03 is the product TORN; TORN8 at 9 would give 9 × 1,21 = 10,89.
        Assert.Equal("Tornillos|3.03", Dato("SELECT CONCAT_WS('|', p.concepto, f.total) FROM ing_facturas f JOIN ing_facturaspartidas p ON p.idfactura=f.id"))
    End Sub

    ' At the point of sale with stock on, a product in the recycle bin makes no group; a group
    ' opened frees the group buttons that it replaces.
    <Fact>
    Public Sub TpvSinGrupoDePapeleraYBotonesLiberados()
        ' grupos and liberado are read inside the editor step and checked after the run.
        Dim grupos As String = Nothing, liberado As Boolean
        ' Product 1, group Ferreteria, has 10 bought. Product 2, group Viejos, is in the recycle
        ' bin with papelera 1.
        Dim vistos = Usar({"INSERT INTO alm_productos (id, referencia, concepto, grupo, tipo, avisoEscaso, precio, dto, tipoiva, tiporetencion, peso, papelera) VALUES (1, 'TORN', 'Tornillos', 'Ferreteria', 'Material', 0, 2.5, 0, 'GENERAL', '', 0, 0), (2, 'CLAV', 'Clavos', 'Viejos', 'Material', 5, 1, 0, 'GENERAL', '', 0, 1)",
                           "INSERT INTO alm_inventario (idproducto, compras, ventas) VALUES (1, 10, 0), (2, 0, 0)"},
                          "frmPrincipal", Boton(4), "frmEditarTpv", Sub(f)
                                                                    ' Each control in pnProductos is a group button
                                                                    ' whose first Label holds the group name. The first
                                                                    ' button is kept so it can be checked after the
                                                                    ' click.
                                                                    Dim pn = CType(Ctl(f, "pnProductos"), Panel), boton = pn.Controls(0)
                                                                    grupos = String.Join(",", pn.Controls.Cast(Of Control)().Select(Function(c) c.Controls.OfType(Of Label)().First().Text))
                                                                    ' A Label has no PerformClick, so its protected
                                                                    ' OnClick is called by reflection, as a click on the
                                                                    ' group's text would call it.
                                                                    GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(boton.Controls.OfType(Of Label)().First(), {EventArgs.Empty})
                                                                    ' True when opening the group disposed the button it
                                                                    ' replaced.
                                                                    liberado = boton.IsDisposed
                                                                End Sub)
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        Assert.Equal("Ferreteria", grupos)
        Assert.True(liberado)
    End Sub

    ' Automatic invoicing (frmAutoFacturacion) of client 2 with one kind of charge ticked, after the
    ' given rows; returns the errors and messages seen, and the total that the list showed.
    Private Shared Function AutoFacturar(casilla As String, ByRef previo As String, ParamArray filas() As String) As List(Of String)
        ' VB does not allow a ByRef parameter inside a lambda, so the step writes to the local
        ' visto and previo is set once Usar has returned.
        Dim visto As String = Nothing
        Dim vistos = Usar(filas,
                          "frmPrincipal", Sub(p)
                                              ' The form is set up before ShowDialog: the given
                                              ' charge type ticked, today's date, the search text
                                              ' contenido and the company's activity, with the
                                              ' list loaded. The next pair then runs inside the
                                              ' dialog.
                                              Dim a = CType(Instancia("frmAutoFacturacion"), Form)
                                              CType(Ctl(a, casilla), CheckBox).Checked = True
                                              CType(Ctl(a, "txtFecha"), Control).Text = Date.Today.ToShortDateString()
                                              CType(Ctl(a, "txtCriterio"), Control).Text = "contenido"
                                              Llamar(a, "cargarActividades", CInt(Dato("SELECT id FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38")))
                                              Llamar(a, "cargarListado")
                                              a.ShowDialog()
                                          End Sub,
                          "frmAutoFacturacion", Sub(f)
                                                    ' Subitem 2 of the first row is the total the list
                                                    ' shows, read before Aceptar makes the invoice.
                                                    visto = CType(Ctl(f, "lvListado"), ListView).Items(0).SubItems(2).Text
                                                    Clic(f, "btnAceptar")
                                                End Sub)
        previo = visto
        Return vistos
    End Function

    ' Automatic invoicing of a client's pending charges: one with general VAT, then one with no VAT
    ' type, which takes no VAT in the preview and in the invoice.
    <Fact>
    Public Sub FacturacionAutomaticaDePendientesSinIvaTrasUnoConIva()
        Dim previo As String = Nothing
        ' In the template, {0} is the concept, {1} the amount used as price, subtotal and total,
        ' and {2} the VAT type.
        Dim pendiente = "INSERT INTO ing_clientes_pendientes (idcliente, idactividad, fecha, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, retencion) SELECT 2, id, CURDATE(), '', '{0}', 1, {1}, {1}, 0, {1}, '{2}', '' FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38"
        ' Obra for 100 with GENERAL VAT, then Tasas for 50 with an empty VAT type.
        Dim vistos = AutoFacturar("chPendientes", previo, String.Format(pendiente, "Obra", 100, "GENERAL"), String.Format(pendiente, "Tasas", 50, ""))
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' 100 × 1,21 + 50 = 171, formatted by FormatNumber in the current culture, to match the
        ' list.
        Assert.Equal(FormatNumber(171), previo)
        ' Base 150, VAT 21 on the 100 only, total 171.
        Assert.Equal("150.00|21.00|171.00", Dato("SELECT CONCAT_WS('|', base, iva, total) FROM ing_facturas"))
    End Sub

    ' Automatic invoicing of a monthly fee due today with a 10 % discount and no VAT type: the list
    ' shows the discounted total that the invoice gets, one line of 90.
    <Fact>
    Public Sub FacturacionAutomaticaDeCuotaConDescuento()
        Dim previo As String = Nothing
        ' A monthly fee of 1 × 100 with a 10 % discount, due today, with no VAT type.
        Dim vistos = AutoFacturar("chCuotas", previo, "INSERT INTO ing_clientes_cuotas (idcliente, idactividad, referencia, concepto, cantidad, precio, dto, iva, retencion, periodicidad, proximo) SELECT 2, id, '', 'Cuota', 1, 100, 10, '', '', 'MENSUAL', CURDATE() FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38")
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' 100 less 10 % is 90, as the list must show.
        Assert.Equal(FormatNumber(90), previo)
        ' One line, base 90, no VAT and a total of 90.
        Assert.Equal("1|90.00|0.00|90.00", Dato("SELECT CONCAT_WS('|', (SELECT COUNT(*) FROM ing_facturaspartidas), base, iva, total) FROM ing_facturas"))
    End Sub

    ' An invoiced delivery note reopened from its listing, unlocked and closed keeps its invoiced
    ' state.
    <Fact>
    Public Sub AlbaranFacturadoReabiertoYGuardadoSigueFacturado()
        ' The note is already FACTURADO, with one line of 2 × 10 = 20.
        Dim vistos = Usar({"INSERT INTO ing_albaranes (id, fecha, numero, serie, cif, cliente, idcliente, idclientelocal, obra, estado, idactividad, papelera) SELECT 1, CURDATE(), '7', '', 'B11111111', 'Alfa', 2, 2, '', 'FACTURADO', id, 0 FROM " & Usuario & "_god_comun.empresa_actividades WHERE idempresa=38",
                           "INSERT INTO ing_albaranespartidas (idalbaran, referencia, concepto, cantidad, precio, subtotal, dto, total, iva, cuotaiva, retencion, cuotaretencion) VALUES (1, '', 'Arena', 2, 10, 20, 0, 20, 21, 4.2, 0, 0)"},
                          "frmPrincipal", Boton(5), "frmListadoAlbaranes", PrimeraFila(),
                          "frmEditarAlbaranExt", Sub(f)
                                                     ' The lock box is cleared, then the editor is
                                                     ' closed.
                                                     CType(Ctl(f, "chBloqueo"), CheckBox).Checked = False
                                                     f.Close()
                                                 End Sub,
                          "frmListadoAlbaranes", Sub(f) f.Close())
        Assert.True(vistos.Count = 0, String.Join(vbLf, vistos))
        ' The state must stay FACTURADO, and the base must be the line's 20.
        Assert.Equal("FACTURADO|20.00", Dato("SELECT CONCAT_WS('|', estado, base) FROM ing_albaranes WHERE id=1"))
    End Sub
End Class
