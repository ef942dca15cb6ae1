' Drives the program's main window end to end through its own menus, buttons and dialogs, against
' the test's database server. Each test goes through EnVentana, which has Preparar set the licence
' globals, the control row, the common database, the company and the login user, answers the login
' form, shows the window, runs the test's action and always leaves through the Exit menu. Inside
' an action, Pasos queues timer-driven steps that wait for a named form, so a test registers its
' steps before the call that opens that form. Ejecutar talks to the server directly, both to seed
' rows and to check what the window wrote.
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

''' <summary>
''' Trabajos de la ventana principal desde sus propios menús y botones, tras la comprobación de la
''' licencia (licencia 18, conexión remota) y entrando por su formulario de acceso, con el usuario de
''' MariaDB de la prueba como usuario del servidor.
''' </summary>
Public Class VentanaPrincipalTests
    Implements IDisposable
    ''' <summary>
    ''' ACCESO is the name of the user row whose id goes into control.idusuario. Only CLAVE_ACCESO
    ''' is typed into the login form.
    ''' </summary>
    Private Const EMPRESA As Integer = 2320, ACCESO As String = "pruebaV", CLAVE_ACCESO As String = "claveV"
    ''' <summary>
    ''' Shared so that the shared Preparar can set globals through it. Dispose calls Devolver on it
    ''' after each test.
    ''' </summary>
    Private Shared ReadOnly globales As New GlobalesPrevias

    Public Sub Dispose() Implements IDisposable.Dispose
        globales.Devolver()
    End Sub


    Private Shared Function Ejecutar(sql As String, ParamArray valores() As Object) As Object
        Using cn As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=" & Usuario & ";Pwd=" & Clave & ";Charset=utf8mb4")
            cn.Open()
            Using cmd As New MySqlCommand(sql, cn)
                For i = 0 To valores.Length - 1
                    ' For example, Ejecutar("... SET modcontabilidad=@p0 WHERE id=@p1",
                    ' contabilidad, EMPRESA) binds contabilidad to @p0 and EMPRESA to @p1.
                    cmd.Parameters.AddWithValue("@p" & i, valores(i))
                Next
                ' ExecuteScalar gives the first column of the first row, or Nothing for a
                ' statement with no result set. COUNT(*) arrives as a 64-bit integer, which is why
                ' the tests compare it with 0L and 1L.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' Lo que deja la comprobación de la licencia, base_app apuntando al servidor, y la empresa y el
    ' usuario de la prueba con todos los permisos.
    Private Shared Sub Preparar(version As String, contabilidad As Boolean)
        ' fechaLicencia is today's date as a short-date string in the current culture, not a Date
        ' value.
        globales.Poner("modLicencia", "IDLICENCIA", 18)
        globales.Poner("modLicencia", "PERMISO_CONEXION_REMOTA", True)
        globales.Poner("modLicencia", "PERMISO_CONEXION_DEMOSTRACION", True)
        globales.Poner("modLicencia", "fechaLicencia", Date.Today.ToShortDateString())
        ' The version comes from the window's own lbVersion label, read by EnVentana before the
        ' window is shown.
        PruebasBd.ConectarBaseApp(version)
        ' The control row names the test company before the server configuration is reset and
        ' reconnected.
        Llamar("modConexionApp", "execSql", "UPDATE control SET idempresa=?", New Object() {EMPRESA})
        Llamar("modConexionServer", "reiniciarConfiguracion")
        Llamar("modConexionServer", "conectar")
        ' The common database is updated before the direct statements below, which work on its
        ' tables.
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 0.0)
        ' The trailing dot lets a table name be appended directly, as in
        ' <user>_god_comun.usuarios.
        Dim comun = Usuario & "_god_comun."
        ' Rows of licence 18 are cleared, along with the test company's id under any licence.
        ' Tasks and WhatsApp messages are cleared so that earlier rows never reach the window's
        ' notifications or chat count.
        Ejecutar("DELETE FROM " & comun & "usuarios WHERE idlicencia=18")
        Ejecutar("DELETE FROM " & comun & "empresas WHERE idlicencia=18 OR id=@p0", EMPRESA)
        Ejecutar("DELETE FROM " & comun & "tareas")
        Ejecutar("DELETE FROM " & comun & "mensajes_whatsapp")
        Ejecutar("INSERT INTO " & comun & "usuarios (idlicencia, nombre, clave) VALUES (18, @p0, @p1)", ACCESO, CLAVE_ACCESO)
        Ejecutar("INSERT INTO " & comun & "empresas (id, idlicencia, nombre, cif) VALUES (@p0, 18, 'Empresa V', 'B23202320')", EMPRESA)
        ' The company ends up with exactly one activity, marked as the main one (principal=1).
        Ejecutar("DELETE FROM " & comun & "empresa_actividades WHERE idempresa=@p0", EMPRESA)
        Ejecutar("INSERT INTO " & comun & "empresa_actividades (idempresa, epigrafe, descripcion, seriefactura, digitosNumFactura, principal) VALUES (@p0, '1', 'Prueba', '', 1, 1)", EMPRESA)
        For Each nombreTabla In {"usuarios", "empresas"}
            Ejecutar("UPDATE " & comun & nombreTabla & " SET " & TodoPermitido(Usuario & "_god_comun", nombreTabla) & " WHERE idlicencia=18")
        Next
        ' This runs after the loop, so the test's choice is what stays in modcontabilidad whatever
        ' that clause wrote.
        Ejecutar("UPDATE " & comun & "empresas SET modcontabilidad=@p0 WHERE id=@p1", contabilidad, EMPRESA)
        ' The id is looked up by the login name, since the insert above gives no id back.
        Llamar("modConexionApp", "execSql", "UPDATE control SET idusuario=?", New Object() {CInt(Ejecutar("SELECT id FROM " & comun & "usuarios WHERE nombre=@p0", ACCESO))})
    End Sub

    ' La ventana principal abierta en un hilo STA tras el acceso; la acción actúa sobre ella y la
    ' ventana se cierra con su propio menú Salir.
    Private Shared Sub EnVentana(accion As Action(Of Form), Optional contabilidad As Boolean = True)
        EnSta(Sub()
                  ' Exceptions on this thread's forms reach the handler below and are printed.
                  ' They do not end the run.
                  Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
                  AddHandler Application.ThreadException, Sub(s, e) Console.WriteLine(e.Exception.Message)
                  ' My.Forms is not public in the program's assembly, so it is reached through
                  ' reflection. Reading frmPrincipal gives its default instance and builds it on
                  ' first access.
                  Dim formularios = Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
                  Dim principal = CType(formularios.GetType().GetProperty("frmPrincipal").GetValue(formularios), Form)
                  ' Preparar needs the label text without its "Version:" prefix. It runs after the
                  ' window object exists but before the window is shown.
                  Preparar(principal.Controls.Find("lbVersion", True)(0).Text.Replace("Version:", "").Trim(), contabilidad)
                  ' The login step is queued before Show, so it is already polling when the login
                  ' form appears.
                  Pasos(("frmlogin", Sub(f)
                                         f.Controls.Find("txtClave", True)(0).Text = CLAVE_ACCESO
                                         CType(f.Controls.Find("btnAceptar", True)(0), Button).PerformClick()
                                     End Sub))
                  principal.Show()
                  Esperar(Function() principal.Visible)
                  Try
                      accion(principal)
                  Finally
                      ' Exit runs even when the action throws, so the window never stays open into
                      ' the next test.
                      Menu(principal, "SalirDeLaAplicaciónToolStripMenuItem")
                      Application.DoEvents()
                      ' Disposing the default instance makes the next access to
                      ' My.Forms.frmPrincipal build a fresh window.
                      principal.Dispose()
                  End Try
              End Sub)
    End Sub

    ' Cada paso espera a que se vea su formulario, ya sin otro diálogo encima, y actúa sobre él en un tick nuevo de un
    ' temporizador, como un clic de una persona.
    Private Shared Sub Pasos(ParamArray pasos() As (formulario As String, accion As Action(Of Form)))
        ' The variable is declared first so that the lambda can call itself for the next step.
        Dim siguiente As Action(Of Integer) = Nothing
        siguiente = Sub(i)
                        If i >= pasos.Length Then Return
                        ' Each step polls with its own timer every 100 ms until its form shows up.
                        Dim t As New Windows.Forms.Timer With {.Interval = 100}
                        AddHandler t.Tick, Sub()
                                               ' Forms match by type name alone, without namespace,
                                               ' so "MessageBoxForm" finds the library's message
                                               ' box. LastOrDefault takes the most recently opened
                                               ' match.
                                               Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible AndAlso x.Enabled AndAlso x.GetType().Name = pasos(i).formulario)
                                               If f Is Nothing Then Return
                                               ' The next step starts polling before this action
                                               ' runs. The action may open a modal dialog and not
                                               ' return until it closes, and the following step
                                               ' must act inside that dialog. In
                                               ' EmpresaNuevaConLocalYSuBase, clicking
                                               ' btnAñadirActividad blocks while the next step
                                               ' fills frmEditarActividadEmpresa.
                                               t.Stop()
                                               siguiente(i + 1)
                                               Try
                                                   pasos(i).accion(f)
                                               Catch ex As Exception
                                                   ' Un paso que falla cierra su diálogo para que la prueba acabe y falle.
                                                   Console.WriteLine(ex.Message)
                                                   f.Close()
                                               End Try
                                           End Sub
                        t.Start()
                    End Sub
        siguiente(0)
    End Sub

    Private Shared Sub Pulsar(f As Form, boton As String)
        ' El programa vuelve a estar ocioso antes del siguiente clic de una persona.
        Application.RaiseIdle(EventArgs.Empty)
        ' Find searches nested controls, and the first match is used. A missing name throws.
        Dim b = CType(f.Controls.Find(boton, True)(0), Button)
        ' Como una persona, abre antes la pestaña en que está el botón.
        If TypeOf b.Parent Is TabPage Then CType(b.Parent.Parent, TabControl).SelectedTab = CType(b.Parent, TabPage)
        b.PerformClick()
    End Sub

    Private Shared Sub Menu(principal As Form, nombre As String)
        Dim buscar As Func(Of ToolStripItemCollection, ToolStripItem) = Nothing
        ' Depth-first search: an item matching by Name is returned, otherwise a drop-down item's
        ' children are searched. Select is lazy, so the search stops at the first hit.
        buscar = Function(items) items.Cast(Of ToolStripItem)().Select(Function(t) If(t.Name = nombre, t, If(TypeOf t Is ToolStripDropDownItem, buscar(CType(t, ToolStripDropDownItem).DropDownItems), Nothing))).FirstOrDefault(Function(t) t IsNot Nothing)
        ' Only the ToolStrips placed directly on the window are searched. First throws when no
        ' item has that name.
        principal.Controls.OfType(Of ToolStrip)().Select(Function(b) buscar(b.Items)).First(Function(t) t IsNot Nothing).PerformClick()
    End Sub

    ''' <summary>
    ''' Every listing form used here names its list lvListado.
    ''' </summary>
    Private Shared Function Lista(f As Form) As ListView
        Return CType(f.Controls.Find("lvListado", True)(0), ListView)
    End Function

    <Fact>
    Public Sub PeriodoDeIvaSeAñadeYSeElimina()
        ' The locals are filled inside the steps and asserted only after EnVentana returns and the
        ' window is gone.
        Dim filas As String() = Nothing, quedan As String() = Nothing, hasta As String = "", ivaAñadido As Object = Nothing, iva As Object = Nothing
        ' This reads the end date of the period starting 2012-09-01, as yyyy-MM-dd.
        Dim hastaPrevio = Function() CDate(Ejecutar("SELECT hasta FROM " & Usuario & "_god_comun.ivas WHERE desde='2012-09-01'")).ToString("yyyy-MM-dd")
        EnVentana(Sub(principal)
                      ' Removes a 2030 period left from an earlier run and reopens the 2012 period
                      ' to 2099-12-31, so the add below has an open period to cut.
                      Ejecutar("DELETE FROM " & Usuario & "_god_comun.ivas WHERE desde='2030-01-01'")
                      Ejecutar("UPDATE " & Usuario & "_god_comun.ivas SET hasta='2099-12-31' WHERE desde='2012-09-01'")
                      ' Each row becomes its start date and normal rate, for example "01/01/2030
                      ' 22,00".
                      Dim listadas = Function(f As Form) Lista(f).Items.Cast(Of ListViewItem)().Select(Function(x) x.SubItems(1).Text & " " & x.SubItems(2).Text).ToArray()
                      Pasos(("frmListadoIvas", Sub(f)
                                                   Pulsar(f, "btnAñadir")
                                                   f.Controls.Find("txtFechaDesde", True)(0).Text = "01/01/2030"
                                                   f.Controls.Find("txtIvaNormal", True)(0).Text = "22"
                                                   ' Adding a period from 01/01/2030 ends the previous
                                                   ' one the day before (2029-12-31). From then on, the
                                                   ' GENERAL rate on 15/06/2030 is 22.
                                                   Pulsar(f, "btnAceptar")
                                                   filas = listadas(f)
                                                   hasta = hastaPrevio()
                                                   ivaAñadido = Llamar("modEjecuciones", "ivaValor", "GENERAL", "15/06/2030")
                                                   Lista(f).SelectedItems.Clear()
                                                   ' The last row is the period just added, as
                                                   ' filas.Last() shows.
                                                   Lista(f).Items.Cast(Of ListViewItem)().Last().Selected = True
                                                   ' The confirmation step is queued before
                                                   ' btnEliminar, whose question would otherwise wait
                                                   ' with no answer.
                                                   Pasos(("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes))
                                                   Pulsar(f, "btnEliminar")
                                                   quedan = listadas(f)
                                                   f.Close()
                                               End Sub))
                      Menu(principal, "IVAToolStripMenuItem")
                      ' Read after the list closes. With the 2030 period deleted, the 2012 period
                      ' runs to 2099-12-31 again and gives 21.
                      iva = Llamar("modEjecuciones", "ivaValor", "GENERAL", "15/06/2030")
                  End Sub)
        Assert.Equal("01/01/2030 22,00", filas.Last())
        Assert.Equal("2029-12-31", hasta)
        Assert.Equal(22D, CDec(ivaAñadido))
        Assert.DoesNotContain("01/01/2030 22,00", quedan)
        Assert.Equal("2099-12-31", hastaPrevio())
        Assert.Equal(21D, CDec(iva))
    End Sub

    <Fact>
    Public Sub PlanContableSeListaAlAbrir()
        Dim filas As Integer
        EnVentana(Sub(principal)
                      Pasos(("frmListadoPlanGeneralContable", Sub(f)
                                                                  filas = Lista(f).Items.Count
                                                                  f.Close()
                                                              End Sub))
                      ' The item is named like a button but lives in a ToolStrip, which is where
                      ' Menu looks.
                      Menu(principal, "btnPlanGeneralContable")
                  End Sub)
        Assert.True(filas > 0)
    End Sub

    <Fact>
    Public Sub OpcionCambiadaSeVeAlReabrir()
        Dim visto As String = ""
        ' Preparar has not run yet at this point, so the app connection is opened here to set
        ' 'Guardar' first. "Abrir" can then only come from what the form saved.
        Llamar("modConexionApp", "conexionBdApp")
        Llamar("modConexionApp", "execSql", "UPDATE control SET opcionespdf='Guardar'", New Object() {})
        EnVentana(Sub(principal)
                      Pasos(("frmOpciones", Sub(f)
                                                f.Controls.Find("txtOpcionesPdf", True)(0).Text = "Abrir"
                                                Pulsar(f, "btnAceptar")
                                            End Sub))
                      Menu(principal, "mnOpciones")
                      ' The second step is queued only after the first opening has returned.
                      Pasos(("frmOpciones", Sub(f)
                                                visto = f.Controls.Find("txtOpcionesPdf", True)(0).Text
                                                f.Close()
                                            End Sub))
                      Menu(principal, "mnOpciones")
                  End Sub)
        Assert.Equal("Abrir", visto)
    End Sub

    <Fact>
    Public Sub DeclaracionResponsableVerifactu()
        Dim texto As String = ""
        EnVentana(Sub(principal)
                      Pasos(("frmDeclaracionResponsable", Sub(f)
                                                              ' The first control holds the declaration's text,
                                                              ' which should carry the name and NIF that Preparar
                                                              ' inserted.
                                                              texto = f.Controls(0).Text
                                                              f.Close()
                                                          End Sub))
                      Menu(principal, "DeclaraciónResposableVerifactuToolStripMenuItem")
                  End Sub)
        Assert.Contains("Sistema informático: ElreLix", texto)
        Assert.Contains("Empresa V, NIF B23202320", texto)
    End Sub

    <Fact>
    Public Sub CertificadosIgualesAlReabrir()
        Dim ruta = IO.Path.GetTempFileName()
        ' Makes a self-signed certificate in DER form and sends its key to /dev/null. Only the
        ' public certificate is needed in the store.
        Process.Start(New ProcessStartInfo("openssl", "req -x509 -newkey rsa:2048 -nodes -keyout /dev/null -subj /C=ES/CN=PRUEBA -outform DER -out " & ruta) With {.UseShellExecute = False, .RedirectStandardError = True}).WaitForExit()
        Dim certificado As New Security.Cryptography.X509Certificates.X509Certificate2(ruta)
        Dim almacen As New Security.Cryptography.X509Certificates.X509Store(Security.Cryptography.X509Certificates.StoreName.My, Security.Cryptography.X509Certificates.StoreLocation.CurrentUser)
        almacen.Open(Security.Cryptography.X509Certificates.OpenFlags.ReadWrite)
        ' Adding it to the user's personal store means the list has at least one entry.
        almacen.Add(certificado)
        Dim vistas As New List(Of Integer)
        Try
            EnVentana(Sub(principal)
                          ' The form is opened twice, and the second count must equal the first.
                          For i = 1 To 2
                              Pasos(("frmCertificadosElectronicos", Sub(f)
                                                                        vistas.Add(Lista(f).Items.Count)
                                                                        f.Close()
                                                                    End Sub))
                              Menu(principal, "CertificadosElectronicosToolStripMenuItem")
                          Next
                      End Sub)
        Finally
            ' The certificate leaves the store even when the window fails.
            almacen.Remove(certificado)
            almacen.Close()
        End Try
        Assert.True(vistas(0) > 0)
        Assert.Equal(vistas(0), vistas(1))
    End Sub

    <Fact>
    Public Sub BotonDeChatsCuentaLosChats()
        Dim texto As String = ""
        EnVentana(Sub(principal)
                      ' Three messages from two wa_id numbers: the button should count two chats,
                      ' not three messages. Preparar emptied the table, so only these rows are
                      ' counted.
                      Ejecutar("INSERT INTO " & Usuario & "_god_comun.mensajes_whatsapp (wa_id, nombre, mensaje, fecha, origen) VALUES ('34600000001', 'Ana', 'Hola', NOW(), 'cliente'), ('34600000001', 'Ana', '¿Sigue?', NOW(), 'cliente'), ('34600000002', 'Luis', 'Buenas', NOW(), 'cliente')")
                      Dim boton = principal.Controls.Find("btnWhatsapp", True)(0)
                      Esperar(Function() boton.Text = "2 chats")
                      texto = boton.Text
                  End Sub)
        Assert.Equal("2 chats", texto)
    End Sub

    ' Sin contabilidad, pues con ella las notificaciones piden el buzón a un servicio web que aquí no hay.
    <Fact>
    Public Sub CitaSeModificaYSeElimina()
        Dim modificada As Object = Nothing, restantes As Object = Nothing
        EnVentana(Sub(principal)
                      ' La base de la empresa activa, tal como la ha abierto la ventana.
                      Dim tareas = Miembro("modConexionServer", "bdEmpresaServer") & ".tareas"
                      ' Emptying the company's tasks leaves the new appointment as the only one.
                      Ejecutar("DELETE FROM " & tareas)
                      Ejecutar("INSERT INTO " & tareas & " (fecha, descripcion, notas, origen, idorigen, realizada) VALUES (CURDATE(), 'Cita de hoy', '', 'tarea', 0, 0)")
                      Dim lv = CType(principal.Controls.Find("lvNotificaciones", True)(0), ListView)
                      ' La cita recién puesta, por su id, no la que pudiera quedar listada de antes.
                      Dim id = Ejecutar("SELECT MAX(id) FROM " & tareas).ToString()
                      ' In the notification list, column 1 holds the relative day, column 2 the
                      ' description and column 3 the task id.
                      Dim cita = Function() lv.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(x) x.SubItems(3).Text = id)
                      ' Las notificaciones se cargan en segundo plano: se piden hasta que la cita sale.
                      Esperar(Function()
                                  Llamar(principal, "cargarNotificaciones")
                                  Return cita() IsNot Nothing
                              End Function)
                      ' The modify and delete buttons act on the selected notification.
                      cita().Selected = True
                      ' The edit form's step is queued before btnModificarCita opens that form.
                      Pasos(("frmEditarTarea", Sub(f)
                                                   f.Controls.Find("txtDescripcion", True)(0).Text = "Cita de hoy cambiada"
                                                   Pulsar(f, "btnAceptar")
                                               End Sub))
                      Pulsar(principal, "btnModificarCita")
                      ' Read through realizada=0, the pending row after the edit.
                      modificada = Ejecutar("SELECT descripcion FROM " & tareas & " WHERE realizada=0")
                      ' The id is read again, so cita() follows whichever row holds the highest id
                      ' after the edit.
                      id = Ejecutar("SELECT MAX(id) FROM " & tareas).ToString()
                      Esperar(Function() cita() IsNot Nothing AndAlso cita().SubItems(2).Text = "Cita de hoy cambiada")
                      cita().Selected = True
                      ' The delete confirmation is answered Yes before it is shown.
                      Pasos(("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes))
                      Pulsar(principal, "btnEliminarCita")
                      restantes = Ejecutar("SELECT COUNT(*) FROM " & tareas)
                  End Sub, contabilidad:=False)
        Assert.Equal("Cita de hoy cambiada", modificada)
        Assert.Equal(0L, restantes)
    End Sub

    ' Una cita pendiente de anteayer se avisa como de hace dos días.
    <Fact>
    Public Sub CitaDeAnteayerDiceHace2Dias()
        Dim dias As String = Nothing
        EnVentana(Sub(principal)
                      Dim tareas = Miembro("modConexionServer", "bdEmpresaServer") & ".tareas"
                      Ejecutar("DELETE FROM " & tareas)
                      ' A pending task dated two days before the server's current date.
                      Ejecutar("INSERT INTO " & tareas & " (fecha, descripcion, notas, origen, idorigen, realizada) VALUES (CURDATE() - INTERVAL 2 DAY, 'Cita de anteayer', '', 'tarea', 0, 0)")
                      Dim lv = CType(principal.Controls.Find("lvNotificaciones", True)(0), ListView)
                      Dim id = Ejecutar("SELECT MAX(id) FROM " & tareas).ToString()
                      Dim cita = Function() lv.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(x) x.SubItems(3).Text = id)
                      Esperar(Function()
                                  Llamar(principal, "cargarNotificaciones")
                                  Return cita() IsNot Nothing
                              End Function)
                      ' If the appointment never appeared, the ?. operator yields Nothing, and the
                      ' assertion fails instead of throwing.
                      dias = cita()?.SubItems(1).Text
                  End Sub, contabilidad:=False)
        Assert.Equal("Hace 2 dias", dias)
    End Sub

    ' La notificación de domiciliaciones abre la remesa con la cuenta por defecto de la empresa,
    ' aunque su banco (9999) no esté en la tabla de bancos.
    <Fact>
    Public Sub RemesaDeDomiciliacionConUnBancoQueNoEstaEnLaTabla()
        Dim cuenta As String = Nothing
        EnVentana(Sub(principal)
                      Dim cuentas = Usuario & "_god_comun.cuentasbancarias"
                      Ejecutar("DELETE FROM " & cuentas & " WHERE idempresa=@p0", EMPRESA)
                      ' The only account for the company, marked as the default. Its bank code
                      ' 9999 sits in positions 5 to 8 of the IBAN.
                      Ejecutar("INSERT INTO " & cuentas & " (idempresa, cuentabanco, sufijo, pordefecto) VALUES (@p0, 'ES7699990001000000000001', '000', '1')", EMPRESA)
                      Dim lv = CType(principal.Controls.Find("lvNotificaciones", True)(0), ListView)
                      lv.Items.Clear()
                      ' A notification is added directly: column 0 holds its kind and column 4
                      ' today's date, and it is selected for the double-click handler called
                      ' below.
                      lv.Items.Add(New ListViewItem({"domiciliacioncliente", "", "", "", Date.Today.ToString("dd/MM/yyyy")})).Selected = True
                      Pasos(("frmEditarRemesa", Sub(f)
                                                   cuenta = f.Controls.Find("txtCuentas", True)(0).Text
                                                   f.Close()
                                               End Sub))
                      Llamar(principal, "lvNotificaciones_DoubleClick", Nothing, EventArgs.Empty)
                  End Sub, contabilidad:=False)
        Assert.Equal("ES7699990001000000000001", cuenta)
    End Sub

    ' Al guardar, la empresa pide al servicio web, que aquí no hay, que quite su certificado: el
    ' programa avisa de que no conecta y sigue.
    <Fact>
    Public Sub EmpresaNuevaConLocalYSuBase()
        Dim listadas As String() = Nothing
        EnVentana(Sub(principal)
                      ' A leftover local named 'Mayor' is removed, so the count checked below is
                      ' exactly one.
                      Ejecutar("DELETE FROM " & Usuario & "_god_comun.empresa_locales WHERE direccion='Mayor'")
                      ' Each frmEditarEmpresa step matches the same form again once the dialog it
                      ' opened has closed and it is enabled once more.
                      Pasos(("frmListadoEmpresas", Sub(f) Pulsar(f, "btnAñadir")),
                            ("frmEditarEmpresa", Sub(f)
                                                     f.Controls.Find("txtCif", True)(0).Text = "B23212321"
                                                     f.Controls.Find("txtNombre", True)(0).Text = "Nueva V"
                                                     Pulsar(f, "btnAñadirActividad")
                                                 End Sub),
                            ("frmEditarActividadEmpresa", Sub(f)
                                                              f.Controls.Find("txtEpigrafe", True)(0).Text = "659"
                                                              Pulsar(f, "btnAceptarPartida")
                                                          End Sub),
                            ("frmEditarEmpresa", Sub(f) Pulsar(f, "btnAñadirReparto")),
                            ("frmEditarLocalEmpresa", Sub(f)
                                                          f.Controls.Find("txtDireccion", True)(0).Text = "Mayor"
                                                          Pulsar(f, "btnAceptar")
                                                      End Sub),
                            ("frmEditarEmpresa", Sub(f) Pulsar(f, "btnAceptar")),
                            ("MessageBoxForm", Sub(f) f.DialogResult = DialogResult.OK),
                            ("frmListadoEmpresas", Sub(f)
                                                       listadas = Lista(f).Items.Cast(Of ListViewItem)().Select(Function(x) x.SubItems(1).Text).ToArray()
                                                       f.Close()
                                                   End Sub))
                      Menu(principal, "EmpresasToolStripMenuItem")
                  End Sub)
        Assert.Contains("Nueva V", listadas)
        ' Besides the listing, saving created the local and a database named <user>_god_emp<id>
        ' for the new company's id.
        Assert.Equal(1L, Ejecutar("SELECT COUNT(*) FROM " & Usuario & "_god_comun.empresa_locales WHERE direccion='Mayor'"))
        Dim id = Ejecutar("SELECT id FROM " & Usuario & "_god_comun.empresas WHERE cif='B23212321'")
        Assert.Equal(1L, Ejecutar("SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME=@p0", Usuario & "_god_emp" & id))
    End Sub
End Class
