Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' The company database: a company created from its card (frmEditarEmpresa) as the program does it,
''' on MariaDB, with the server user's databases renamed «esquema_god_…» so that no other test's
''' databases are touched. WinForms needs a display (Xvfb).
''' </summary>
Public Class EmpresaTests
    Private Const TODO As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance

    Private Shared Function Consultar(sql As String, bd As String) As DataTable
        Return DirectCast(Llamar("modConexionServer", "consultar", sql, bd), DataTable)
    End Function

    ' WinForms work on an STA thread, as the program runs it. Modal windows are closed as they
    ' appear, so the test does not hang; a message box or error dialog is a failure, but for the
    ' box that says the maker's web service (certificates) cannot be reached.
    Private Shared Sub EnSta(prueba As Action)
        Dim fallo As Exception = Nothing, avisos As New List(Of String)
        Dim hilo As New Thread(Sub()
                                   Dim vigilante As New Windows.Forms.Timer With {.Interval = 200}
                                   AddHandler vigilante.Tick, Sub()
                                                                  For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                                                      If Not f.GetType().Namespace.StartsWith("ElreLix") Then avisos.Add(f.Name & " " & f.Text & ": " & String.Join(" ", f.GetType().GetFields(TODO).Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) c.GetValue(f))))
                                                                      f.Close()
                                                                  Next
                                                              End Sub
                                   vigilante.Start()
                                   Try
                                       prueba()
                                   Catch ex As Exception
                                       fallo = ex
                                   End Try
                                   vigilante.Stop()
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        hilo.Join()
        If fallo IsNot Nothing Then Throw New Exception(fallo.ToString())
        Assert.Empty(avisos.Where(Function(a) Not a.Contains("No se ha podido conectar con el servidor")))
    End Sub

    ''' <summary>
    ''' base_app pointing at MariaDB, the common database created as frmPrincipal does it, then a new
    ''' company saved from its card with one activity and one premises. Returns the company's id.
    ''' </summary>
    Private Shared Function CrearEmpresa() As String
        Fijar("modLicencia", "IDLICENCIA", 18)
        ConectarBaseApp("9.30")
        ' A base_app write to control reloads the server settings, and with them the real user's
        ' database names: the installation number that actualizaBaseComunServer draws is set here.
        Llamar("modConexionApp", "execSql", "UPDATE control SET numInstalacion=?", New Object() {1})
        Llamar("modConexionServer", "conectar")
        Fijar("modConexionServer", "USUARIOSERVIDOR", "esquema")
        Fijar("modConexionServer", "bdComunServer", "esquema_god_comun")
        For Each fila As DataRow In Consultar("SHOW DATABASES LIKE 'esquema\_god\_%'", "").Rows
            Llamar("modConexionServer", "execSql", "DROP DATABASE " & fila(0), "")
        Next
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 0.0)
        Fijar("modComunes", "RWCONTROL", DirectCast(Llamar("modConexionApp", "consultar", "SELECT * FROM control"), DataTable).Rows(0))
        ' The user who logs in: every permission at 7 (read and write).
        Dim usuarios = Consultar("SELECT * FROM usuarios WHERE id=0", "esquema_god_comun")
        Dim activo = usuarios.Rows.Add(0)
        For Each c In usuarios.Columns.Cast(Of DataColumn).Where(Function(x) x.ColumnName.StartsWith("permiso"))
            activo(c) = New String("7"c, 25)
        Next
        Fijar("modLicencia", "RWUSUARIOACTIVO", activo)

        Dim id As String = Nothing
        EnSta(Sub()
                  Dim ficha As New ElreLix.frmEditarEmpresa
                  ficha.Show()
                  CType(Miembro(ficha, "txtCif"), TextBox).Text = "B00000038"
                  CType(Miembro(ficha, "txtNombre"), TextBox).Text = "Talleres Ñandú SL"
                  CType(Miembro(ficha, "txtDireccion"), TextBox).Text = "Camí de l'Horta"
                  ' The rows that frmEditarActividadEmpresa and frmEditarLocal add.
                  CType(Miembro(ficha, "lvActividades"), ListView).Items.Add(New ListViewItem({"", "1", "1", "Reparación", "F", "21", "True", "01/01/2024", "", "", "General", "700", "600", "4520", "A", "P", "B", "4", "4", "4", "4", "PF", "4", "A01"}))
                  CType(Miembro(ficha, "lvLocal"), ListView).Items.Add(New ListViewItem(Enumerable.Range(0, 25).Select(Function(i) If(i = 1, "Taller", If(i = 16, "taller@ejemplo.es", If(i = 19, "Almacén", If(i = 20, "0", ""))))).ToArray()))
                  ' Ticking a module is what asks for the company database.
                  Dim ingresos = CType(Miembro(ficha, "cbIngresos"), CheckBox)
                  ingresos.Checked = True
                  Llamar(ficha, "chModulos_Click", ingresos, EventArgs.Empty)
                  Llamar(ficha, "gravarEmpresa")
                  id = Consultar("SELECT MAX(id) FROM empresas", "esquema_god_comun").Rows(0)(0).ToString()
              End Sub)
        Assert.Equal("esquema_god_emp" & id, Miembro("modConexionServer", "bdEmpresaServer"))
        Assert.Equal("Camí de l'Horta", Consultar("SELECT direccion FROM empresas WHERE id=" & id, "esquema_god_comun").Rows(0)(0))
        Assert.Equal("taller@ejemplo.es|", String.Join("|", Consultar("SELECT email, referenciaCatastral FROM empresa_locales WHERE idempresa=" & id, "esquema_god_comun").Rows(0).ItemArray))
        Return id
    End Function

    <Fact>
    Public Sub UnaEmpresaNuevaGuardaYLeeUnaFacturaConSusLineasYCargaSusListados()
        Dim id = CrearEmpresa()
        Dim bd As String = Miembro("modConexionServer", "bdEmpresaServer")
        ' The card loaded with the company, as frmPrincipal's btnEmpresas loads it (its certificate
        ' check asks the web service's stand-in; the save then finds no service, as the creation
        ' does), shows the saved address and saves a new one from its Aceptar button.
        Dim control = DirectCast(Miembro("modComunes", "RWCONTROL"), DataRow), webservice = control("webservice")
        Dim carpeta = Path.Combine(Path.GetTempPath(), "EmpresaTests." & Guid.NewGuid().ToString("N"))
        Using servicio = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("mono", """" & GetType(ServicioWeb.Servicio).Assembly.Location & """ """ & carpeta & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            control("webservice") = servicio.StandardOutput.ReadLine()
            EnSta(Sub()
                      Dim ficha As New ElreLix.frmEditarEmpresa
                      CType(Miembro(ficha, "lbid"), Label).Text = id
                      Llamar(ficha, "cargardatos")
                      control("webservice") = webservice
                      Dim direccion = CType(Miembro(ficha, "txtDireccion"), TextBox)
                      Assert.Equal("Camí de l'Horta", direccion.Text)
                      direccion.Text = "Carrer d'Avall"
                      Llamar(ficha, "btnAceptar_Click", Nothing, EventArgs.Empty)
                  End Sub)
            servicio.Kill()
        End Using
        Directory.Delete(carpeta, True)
        Assert.Equal("Carrer d'Avall", Consultar("SELECT direccion FROM empresas WHERE id=" & id, "esquema_god_comun").Rows(0)(0))
        ' The chart of accounts comes from the common pgc2008.
        Assert.Equal("Clientes", Consultar("SELECT descripcion FROM cont_cuentas WHERE cuenta='430'", bd).Rows(0)(0))
        Fijar("modComunes", "RWEMPRESA", Consultar("SELECT * FROM empresas WHERE id=" & id, "esquema_god_comun").Rows(0))
        Fijar("modComunes", "IDEMPRESAACTIVA", CInt(id))
        Llamar("modConexionServer", "execSql", "INSERT INTO ing_clientes (cif, nombre, apellido1, poblacion) VALUES ('B11111111', 'Ana', 'Peña', 'Soria')", bd)
        EnSta(Sub()
                  ' What frmPrincipal shows of the company that it opens.
                  Dim principal = Miembro(Miembro("My.MyProject", "Forms"), "frmPrincipal")
                  DirectCast(Miembro(principal, "lbId"), Label).Text = id
                  DirectCast(Miembro(principal, "lbTipoIva"), Label).Text = "GENERAL"
                  Dim factura As New ElreLix.frmEditarFactura
                  factura.Show()
                  Llamar(factura, "cargarActividades", CInt(Consultar("SELECT id FROM empresa_actividades WHERE idempresa=" & id, "esquema_god_comun").Rows(0)(0)))
                  For Each c In {"txtFecha|15/03", "lbejercicio|/2025", "txtNumero|7", "txtSerie|F", "txtCif|B11111111", "lbIdVehiculo|0", "lbIdMencion|0"}
                      CType(Miembro(factura, c.Split("|"c)(0)), Control).Text = c.Split("|"c)(1)
                  Next
                  ' The client's CIF typed in the invoice.
                  Llamar(factura, "cargarCliente", False)
                  Llamar(factura, "btnAñadirPartida_Click", Nothing, EventArgs.Empty)
                  For Each c In {"txtReferenciaPartida|R1", "txtConceptoPartida|Cambio de aceite", "txtCantidadPartida|2", "txtPrecioPartida|30,5", "txtSubTotalPartida|61", "txtTotalPartida|61"}
                      CType(Miembro(factura, c.Split("|"c)(0)), Control).Text = c.Split("|"c)(1)
                  Next
                  Llamar(factura, "gravarPartida")
                  Dim idFactura = CType(Miembro(factura, "lbidfactura"), Label).Text
                  factura.Dispose()

                  Dim leida As New ElreLix.frmEditarFactura
                  leida.Show()
                  Llamar(leida, "cargarActividades", 0)
                  CType(Miembro(leida, "lbidfactura"), Label).Text = idFactura
                  Llamar(leida, "cargarfactura", "")
                  Assert.Equal("7|F|15/03|Ana Peña ", String.Join("|", {"txtNumero", "txtSerie", "txtFecha", "txtNombreCliente"}.Select(Function(n) CType(Miembro(leida, n), Control).Text)))
                  Dim linea = CType(Miembro(leida, "lvListado"), ListView).Items.Cast(Of ListViewItem).Single()
                  Assert.Equal({"Cambio de aceite", "2,00", "30,50", "61,00"}, linea.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Take(4).Select(Function(s) s.Text).ToArray())
                  leida.Dispose()
                  Assert.Equal("Cambio de aceite", Consultar("SELECT concepto FROM alm_productos WHERE referencia='R1'", bd).Rows(0)(0))

                  ' The main listings load on the new company's database, opened as frmPrincipal's
                  ' buttons open them (each closes as it appears).
                  DirectCast(Miembro(principal, "udEjercicio"), NumericUpDown).Value = 2025
                  For Each boton In {"clicbtnIngresosClientes", "clicbtnIngresosFacturas", "clicbtnIngresosAlbaranes", "clicbtnGestionPresupuestos", "clicbtnGastosCompras", "clicbtnRrhhObreros",
                                     "clicbtnRrhhNominas", "btnPlanGeneralContable_Click", "clicbtnContabilidadCuentas", "clicbtnContabilidadApuntes", "btnProductos_Click"}
                      Dim metodo = principal.GetType().GetMethod(boton, TODO)
                      metodo.Invoke(principal, If(metodo.GetParameters().Length = 0, Nothing, {Nothing, EventArgs.Empty}))
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub LaBaseDeUnaEmpresaNuevaTieneCadaColumnaQueNombraElSql()
        CrearEmpresa()
        For Each args In {"--comprobar " & Usuario & " " & Clave & " " & Miembro("modConexionServer", "bdEmpresaServer"), "--comun --comprobar " & Usuario & " " & Clave & " esquema_god_comun"}
            Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("python3", """" & Derivar() & """ " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim salida = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                Assert.True(p.ExitCode = 0, salida)
            End Using
        Next
    End Sub

    Private Shared Function Derivar(<CallerFilePath> Optional fuente As String = "") As String
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(fuente), "..", "..", "esquema", "derivar.py"))
    End Function
End Class
