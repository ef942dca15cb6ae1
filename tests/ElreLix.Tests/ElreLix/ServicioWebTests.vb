Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' The jobs that talk to the program's web service, with its stand-in (stubs/ServicioWeb) started
''' on a folder of the test and the control row's webservice pointing at it, behind the licence
''' check with a remote connection (licence 18), on a company of the test's own. The folder is
''' «httpdocs/archivo» under a home of its own, which the archive's SFTP test gives to the system
''' user of the control row.
''' </summary>
Public Class ServicioWebTests
    Implements IDisposable
    Private Const EMPRESA As Integer = 1717, TODO As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    Private ReadOnly raiz As String = Path.Combine(Path.GetTempPath(), "ElreLix.ServicioWeb." & Guid.NewGuid().ToString("N"))
    Private ReadOnly archivo As String = Path.Combine(raiz, "httpdocs", "archivo")
    Private ReadOnly servicio As Process, direccion As String
    Private ReadOnly globales As New GlobalesPrevias
    Private ReadOnly controlPrevio As DataRow
    Private sshd As Process

    Public Sub New()
        ' The stand-in as a program of its own, as it runs by hand; it writes its address.
        servicio = Process.Start(New ProcessStartInfo("mono", """" & GetType(ServicioWeb.Servicio).Assembly.Location & """ """ & archivo & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        direccion = servicio.StandardOutput.ReadLine()
        ConectarBaseApp()
        controlPrevio = Consultar("SELECT * FROM control").Rows(0)
        Llamar("modConexionServer", "conectar")
        ' The company's database by the program's own name for it.
        globales.Poner("modConexionServer", "bdEmpresaServer", Usuario & "_god_emp" & EMPRESA)
        For Each orden In {"CREATE DATABASE IF NOT EXISTS " & Usuario & "_god_comun", "DROP DATABASE IF EXISTS " & Usuario & "_god_emp" & EMPRESA, "CREATE DATABASE " & Usuario & "_god_emp" & EMPRESA}
            Servidor(orden, "")
        Next
        globales.Poner("modLicencia", "IDLICENCIA", 18)
        globales.Poner("modLicencia", "PERMISO_CONEXION_REMOTA", True)
        globales.Poner("modLicencia", "PERMISO_CONEXION_LOCAL", False)
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 0.0)
        Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", Miembro("modConexionServer", "bdEmpresaServer"), 0.0, Nothing, True)
        ' The company (every module off but accounting, no other null) with one main activity.
        Dim comun = Miembro("modConexionServer", "bdComunServer")
        Servidor("DELETE FROM empresas WHERE id=" & EMPRESA, comun)
        Servidor("DELETE FROM empresa_actividades WHERE idempresa=" & EMPRESA, comun)
        Servidor("INSERT INTO empresas (id, idlicencia, nombre, nombrecomercial, cif) VALUES (" & EMPRESA & ", 18, 'Servicio', 'Servicio SL', 'B17171717')", comun)
        Servidor("INSERT INTO empresa_actividades (idempresa, epigrafe, descripcion, seriefactura, digitosNumFactura, principal) VALUES (" & EMPRESA & ", '1', 'Prueba', '', 1, 1)", comun)
        Dim columnas = Servidor("SELECT COLUMN_NAME, DATA_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA='" & comun & "' AND TABLE_NAME='empresas'", comun).Rows.Cast(Of DataRow)
        Servidor("UPDATE empresas SET " & String.Join(", ", columnas.Where(Function(c) c(1).ToString().Contains("char") OrElse c(1).ToString().Contains("text") OrElse c(1).ToString().Contains("int") OrElse c(1).ToString() = "decimal" OrElse c(1).ToString() = "double").Select(
            Function(c) "`" & c(0) & "`=" & If(c(0) = "modcontabilidad", "1", If(c(1).ToString().Contains("int") AndAlso c(0).ToString().StartsWith("mod"), "0", "COALESCE(`" & c(0) & "`, " & If(c(1).ToString().Contains("char") OrElse c(1).ToString().Contains("text"), "''", "0") & ")")))) & " WHERE id=" & EMPRESA, comun)
        Llamar("modConexionApp", "execSql", "UPDATE control SET webservice=?, idempresa=?", New Object() {direccion, EMPRESA})
        globales.Poner("modComunes", "RWCONTROL", Consultar("SELECT * FROM control").Rows(0))
        globales.Poner("modComunes", "IDEMPRESAACTIVA", EMPRESA)
        globales.Poner("modComunes", "RWEMPRESA", Servidor("SELECT * FROM empresas WHERE id=" & EMPRESA, comun).Rows(0))
        ' The user signed in: every permission at 7 (read and write).
        Dim usuarios = Servidor("SELECT * FROM usuarios WHERE id=0", comun)
        Dim activo = usuarios.Rows.Add(0)
        activo("nombre") = "usr"
        For Each c In usuarios.Columns.Cast(Of DataColumn).Where(Function(x) x.ColumnName.StartsWith("permiso"))
            activo(c) = New String("7"c, 25)
        Next
        globales.Poner("modLicencia", "RWUSUARIOACTIVO", activo)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If sshd IsNot Nothing AndAlso Not sshd.HasExited Then sshd.Kill()
        servicio.Kill()
        Llamar("modConexionApp", "execSql", "UPDATE control SET webservice=?, idempresa=?", New Object() {controlPrevio("webservice"), controlPrevio("idempresa")})
        globales.Devolver()
        If Directory.Exists(raiz) Then Directory.Delete(raiz, True)
    End Sub

    ' The main window's communications tab: a purchase invoice (a scan) uploaded as an expense
    ' through frmSubirDocumento reaches the mailbox, and the window's notifications count it.
    <Fact>
    Public Sub LaVentanaPrincipalCuentaLaFacturaSubidaAlBuzon()
        Dim factura = Copia("factura_ocr.png")
        Dim avisos = EnSta(Sub(notas)
                               Despues(Sub()
                                           Dim subir = Application.OpenForms.OfType(Of ElreLix.frmSubirDocumento).Single()
                                           CType(Miembro(subir, "pnTipoDocumentacion"), Panel).Controls.OfType(Of Button).Single(Function(b) b.Text = "Gastos").PerformClick()
                                           Llamar(subir, "lvListado_DragDrop", Nothing, New DragEventArgs(New DataObject(DataFormats.FileDrop, {factura}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                                           Despues(Sub() CType(Miembro(subir, "btnAceptar"), Button).PerformClick())
                                       End Sub)
                               Dim principal = VentanaPrincipal()
                               Llamar(principal, "clicbtnComunicacionesDocumento", Nothing, EventArgs.Empty)
                               ' The window's notifications worker, started once the dialog closes.
                               Dim trabajador = CType(Miembro(principal, "bgwNotificaciones"), System.ComponentModel.BackgroundWorker)
                               While trabajador.IsBusy
                                   Application.DoEvents()
                               End While
                               Dim lista = CType(Miembro(principal, "lvNotificaciones"), ListView)
                               notas.AddRange(lista.Items.Cast(Of ListViewItem).Where(Function(i) i.Text = "buzonGastos").Select(Function(i) i.SubItems(2).Text))
                           End Sub)
        Assert.Equal({"1 facturas de gastos recibidas"}, avisos)
        Assert.Matches("^Gastos_\w*PC\d+facturaocr_\d+\.pdf$", Path.GetFileName(Directory.GetFiles(Path.Combine(archivo, "emp_" & EMPRESA, "buzon")).Single()))
    End Sub

    ' The new purchase form, opened as the main window's mailbox notice opens it: a purchase invoice
    ' dropped on its mailbox list goes to the mailbox, and the form lists it, with its scan, when it
    ' opens again.
    <Fact>
    Public Sub LaNuevaCompraListaLaFacturaDelBuzon()
        Dim factura = CStr(Llamar("modFunciones_comunes", "convertirImagenPdf", Copia("factura_ocr.png")))
        Dim vistos = EnSta(Sub(notas)
                               VentanaPrincipal()
                               For vez = 1 To 2
                                   Dim compra As New ElreLix.frmEditarCompraProductos
                                   compra.Text = "Nueva Compra"
                                   compra.lbejercicio.Text = "/" & Date.Now.Year
                                   compra.txtFecha.Text = Format(Date.Now, "dd/MM")
                                   compra.cargarActividades(0)
                                   compra.tcInterprete.Visible = True
                                   compra.cargarBuzon()
                                   compra.Show()
                                   If vez = 1 Then Llamar(compra, "lvInterprete_DragDrop", Nothing, New DragEventArgs(New DataObject(DataFormats.FileDrop, {factura}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                                   notas.Add(String.Join(" ", compra.lvBuzon.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text)) & " " & (compra.pbInterprete.Image IsNot Nothing))
                                   compra.Dispose()
                               Next
                           End Sub)
        Assert.Equal(2, vistos.Count)
        Assert.Matches("^Compras_\d+facturaocr_\d+\.pdf True$", vistos(0))
        Assert.Equal(vistos(0), vistos(1))
    End Sub

    ' A company's card asks whether the web service keeps its electronic certificate: once the
    ' program has uploaded one, the card shows it as stored.
    <Fact>
    Public Sub LaFichaDeLaEmpresaVeSuCertificadoGuardado()
        Dim certificado = Copia("factura_ocr.png")
        File.Move(certificado, certificado & ".p12")
        Dim vistos = EnSta(Sub(notas)
                               notas.Add(CStr(Task.Run(Function() CType(Llamar("modComunes", "subirCertificadoElectronico", EMPRESA, certificado & ".p12"), Task(Of Boolean))).Result))
                               Dim ficha As New ElreLix.frmEditarEmpresa
                               ficha.lbid.Text = EMPRESA.ToString()
                               ficha.cargardatos()
                               notas.Add(ficha.txtRutaCertificadoElectronico.Text)
                               ficha.Dispose()
                           End Sub)
        Assert.Equal({"True", ">>>CERTIFICADO EXISTENTE<<<"}, vistos)
    End Sub

    ' The archive (frmArchivo, as the main window opens it): a document that the program stored in
    ' the company's archive is listed over SFTP and downloaded from the web service.
    <Fact>
    Public Sub ElArchivoListaYDescargaUnDocumentoGuardado()
        Dim documento = CStr(Llamar("modFunciones_comunes", "convertirImagenPdf", Copia("factura_ocr.png")))
        Assert.True(CBool(Llamar("modComunicaciones", "publicarDocumentacion", documento, EMPRESA, "archivo", "contrato.pdf")))
        IniciarSftp()
        Dim vistos = EnSta(Sub(notas)
                               Dim archivoForm As New ElreLix.frmArchivo
                               archivoForm.txtOrigen.Text = "Archivo"
                               notas.Add(String.Join(" ", archivoForm.lvInterprete.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text)))
                               Despues(Sub()
                                           archivoForm.lvInterprete.Items(0).Selected = True
                                           archivoForm.DescargarToolStripMenuItem.PerformClick()
                                       End Sub)
                               ' The archive closes once the download's message has been seen.
                               Cuando(Function() notas.Any(Function(n) n.Contains("Se descargaron")), AddressOf archivoForm.Close)
                               archivoForm.ShowDialog()
                           End Sub)
        ' The listing, then the program's closing message, which names the folder that it chose.
        Assert.Equal(2, vistos.Count)
        Assert.Equal("contrato.pdf", vistos(0))
        Dim descargado = Path.Combine(vistos(1).Split({vbLf}, StringSplitOptions.None)(1).Trim(), "contrato.pdf")
        Assert.StartsWith("Descarga: Se descargaron 1 de 1 archivo(s) en:", vistos(1))
        Assert.Equal(File.ReadAllBytes(documento), File.ReadAllBytes(descargado))
        File.Delete(descargado)
    End Sub

    ' The communications tab's chat: the answer of the web service's ChatGPT relay shows in the
    ' conversation, and the relay notes the question.
    <Fact>
    Public Sub ElChatMuestraLaRespuestaDelServicio()
        Dim vistos = EnSta(Sub(notas)
                               Dim principal = VentanaPrincipal()
                               Despues(Sub()
                                           Dim chat = Application.OpenForms.OfType(Of ElreLix.frmChatGpt).Single()
                                           chat.txtMensaje.Text = "¿Cuándo vence el 303?"
                                           chat.btnAceptar.PerformClick()
                                           Cuando(Function() chat.dgvChat.Rows.Count = 2, Sub()
                                                                                          notas.AddRange(chat.dgvChat.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
                                                                                          chat.Close()
                                                                                      End Sub)
                                       End Sub)
                               Llamar(principal, "clicbtnComunicacionesChat", Nothing, EventArgs.Empty)
                           End Sub)
        Assert.Equal({"¿Cuándo vence el 303?", "Este servicio no enlaza con ChatGPT: la consulta «¿Cuándo vence el 303?» queda apuntada en registro/chatGpt.php.txt."}, vistos)
        Assert.Contains("texto_usuario=¿Cuándo vence el 303?" & vbLf & "temperature=0.5", File.ReadAllText(Path.Combine(archivo, "registro", "chatGpt.php.txt")))
    End Sub

    ' Debian's openssh-server on port 22, where the archive reaches control.servidor, and the control
    ' row's user and password as a system user whose home holds the stand-in's folder.
    Private Sub IniciarSftp()
        Dim orden = Process.Start("/bin/sh", "-c ""mkdir -p /run/sshd && ssh-keygen -A && (id -u " & Usuario & " >/dev/null 2>&1 || useradd -M -s /bin/sh " & Usuario & ") && usermod -d " & raiz & " " & Usuario & " && echo " & Usuario & ":" & Clave & " | chpasswd""")
        orden.WaitForExit()
        sshd = Process.Start("/usr/sbin/sshd", "-D -o ListenAddress=127.0.0.1:22")
        For i = 1 To 50
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", 22)
                End Using
                Exit For
            Catch
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    ' The main window of this thread (My.Forms is per thread) as it stands once the company is loaded.
    Private Shared Function VentanaPrincipal() As Form
        Dim f = CType(Miembro(Miembro("My.MyProject", "Forms"), "frmPrincipal"), Form)
        CType(Miembro(f, "lbId"), Label).Text = EMPRESA.ToString()
        Return f
    End Function

    ' A small helper of the test's own STA thread: the action, with a watcher that notes and closes
    ' any other dialog (a message box is a failure); returns what the action and the watcher noted.
    Private Shared Function EnSta(prueba As Action(Of List(Of String))) As List(Of String)
        Dim notas As New List(Of String)
        Dim hilo As New Thread(Sub()
                                   Dim vigilante As New Windows.Forms.Timer With {.Interval = 300}
                                   AddHandler vigilante.Tick, Sub()
                                                                  For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso Not x.GetType().Namespace.StartsWith("ElreLix")).ToList()
                                                                      ' The folder dialog is accepted on the folder that the program proposes.
                                                                      If f.GetType().Name = "DialogForm" Then f.AcceptButton.PerformClick() : Continue For
                                                                      notas.Add(f.Text & ": " & String.Join(" ", f.GetType().GetFields(TODO).Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) c.GetValue(f))))
                                                                      f.Close()
                                                                  Next
                                                              End Sub
                                   vigilante.Start()
                                   ' Mono's WinForms context posts to one control of the first thread that used
                                   ' it in the process: here it is this thread's, as the main window's is.
                                   Dim campo = GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.NonPublic Or BindingFlags.Static)
                                   Dim previo = campo.GetValue(Nothing), propio As New Control()
                                   propio.CreateControl()
                                   campo.SetValue(Nothing, propio)
                                   Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
                                   AddHandler Application.ThreadException, Sub(s, e) notas.Add(e.Exception.ToString())
                                   Try
                                       prueba(notas)
                                   Catch ex As Exception
                                       notas.Add(ex.ToString())
                                   End Try
                                   vigilante.Stop()
                                   campo.SetValue(Nothing, previo)
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        hilo.Join()
        Return notas
    End Function

    ' A step run from a fresh one-shot timer tick, as a person's next click.
    Private Shared Sub Despues(paso As Action)
        Dim t As New Windows.Forms.Timer With {.Interval = 500}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               paso()
                           End Sub
        t.Start()
    End Sub

    ' A step run from a timer tick once the condition holds (or a minute has gone by).
    Private Shared Sub Cuando(condicion As Func(Of Boolean), paso As Action)
        Dim t As New Windows.Forms.Timer With {.Interval = 300}, limite = Date.Now.AddMinutes(1)
        AddHandler t.Tick, Sub()
                               If Not condicion() AndAlso Date.Now < limite Then Return
                               t.Stop()
                               paso()
                           End Sub
        t.Start()
    End Sub

    Private Function Copia(dato As String, <Runtime.CompilerServices.CallerFilePath> Optional fuente As String = "") As String
        Dim ruta = Path.Combine(raiz, "local", dato)
        Directory.CreateDirectory(Path.GetDirectoryName(ruta))
        File.Copy(Path.Combine(Path.GetDirectoryName(fuente), "Datos", dato), ruta)
        Return ruta
    End Function

    Private Shared Function Consultar(sql As String) As DataTable
        Return CType(Llamar("modConexionApp", "consultar", sql), DataTable)
    End Function

    Private Shared Function Servidor(sql As String, bd As Object) As DataTable
        If Not sql.StartsWith("SELECT") Then Llamar("modConexionServer", "execSql", sql, bd) : Return Nothing
        Return CType(Llamar("modConexionServer", "consultar", sql, bd), DataTable)
    End Function
End Class
