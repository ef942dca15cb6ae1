' Tests the local app database and the start-up steps behind the licence check, reaching the
' program's Friend modules and forms by name through Llamar, Miembro and Programa. Each test calls
' Carpeta first so the data files sit in the program's folder, then opens base_app with
' conexionBdApp. Conectar goes on from there: it connects to the server, drops the common database
' and rebuilds it at version 1.0. The login test builds on Conectar, sets two licence globals,
' drives frmlogin and resets those globals at its end.
Imports System.Reflection

' The local app database (base_app, through the Jet stand-in) and the start behind the licence check.
' The program's modules are Friend, so they are called by name. WinForms needs a display (Xvfb).
Public Class BaseAppTests
    ' The program's folder (My.Application.Info.DirectoryPath), with the common data beside it.
    Private Shared Function Carpeta() As String
        ' My.MyProject is Friend, so its Application property is read as a non-public static; app
        ' is late-bound, so Info.DirectoryPath is resolved at run time.
        Dim app As Object = Programa.GetType("ElreLix.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim dir As String = app.Info.DirectoryPath
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory).Where(Function(x) x.EndsWith(".xml") OrElse x.EndsWith(".sql"))
            ' Only missing files are copied, so files already in the folder are kept and repeated
            ' calls do nothing more.
            If Not File.Exists(Path.Combine(dir, Path.GetFileName(f))) Then File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        Return dir
    End Function

    Private Shared Function Control() As DataRow
        ' Rows(0) fails on an empty control table; the tests below expect exactly one row.
        Return DirectCast(Llamar("modConexionApp", "consultar", "SELECT * FROM control"), DataTable).Rows(0)
    End Function

    <Fact>
    Public Sub CreaBaseAppConSusTablasYGuardaControlAlReabrir()
        Dim dir = Carpeta()
        ' Removing base_app makes conexionBdApp create it anew, so the control values asserted
        ' below are the defaults of a new file.
        File.Delete(Path.Combine(dir, "base_app"))
        Llamar("modConexionApp", "conexionBdApp")

        Dim fila = Control()
        Assert.Equal(1, fila.Table.Rows.Count)
        Assert.Equal("1.00", fila("version"))
        Assert.Equal(Date.Today, fila("instalacion"))
        Assert.Equal(3, fila("antelacionnotificaciones"))
        Assert.Equal("Todas", fila("situacionplaning_hpd"))
        Assert.Equal(4, fila("ejercicio"))
        Assert.True(IsDBNull(fila("servidor")))
        ' Column names are joined in table order, so each comparison checks both the names and
        ' their order.
        Dim columnas = Function(t As String) String.Join(",", DirectCast(Llamar("modConexionApp", "consultar", "SELECT * FROM " & t), DataTable).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal("id,año,rutabd", columnas("rutas_externas"))
        Assert.Equal("id,serie", columnas("config_empresa"))

        ' A non-default server and port are set before the upgrade; finding them afterwards shows
        ' the upgrade kept the existing control row and did not add a second one.
        Llamar("modConexionApp", "execSql", "UPDATE control SET servidor='127.0.0.1', puertoservidor=3306", New Object() {})
        ' A version upgrade runs actualizaBaseApp again over the existing file.
        Llamar("modBaseApp", "actualizaBaseApp", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dir & "\base_app;")
        Llamar("modConexionApp", "conexionBdApp")
        fila = Control()
        Assert.Equal(1, fila.Table.Rows.Count)
        Assert.Equal("127.0.0.1", fila("servidor"))
        Assert.Equal(3306, fila("puertoservidor"))
    End Sub

    ' Rutas externas de los recibos (frmRecibosConfiguracionRuta): con una ruta elegida en la lista,
    ' Añadir guarda otra ruta aparte.
    <Fact>
    Public Sub RutaAñadidaTrasElegirOtraSeGuardaAparte()
        Carpeta()
        Llamar("modConexionApp", "conexionBdApp")
        Llamar("modConexionApp", "execSql", "DELETE FROM rutas_externas", New Object() {})
        ' A single stored route gives the list an item 0 to select.
        Llamar("modConexionApp", "execSql", "INSERT INTO rutas_externas (año, rutabd) VALUES (2024, 'C:\rutas\2024.mdb')", New Object() {})
        Using frm As New ElreLix.frmRecibosConfiguracionRuta()
            frm.Show()
            Dim lv = CType(Miembro(frm, "lvListado"), Windows.Forms.ListView)
            ' Selecting item 0 and raising the click handler loads the 2024 route into the form,
            ' so Añadir then has to start a separate route rather than edit this one.
            lv.Items(0).Selected = True
            Llamar(frm, "lvListado_Click", lv, EventArgs.Empty)
            Llamar(frm, "btnAñadirPartida_Click", frm, EventArgs.Empty)
            Miembro(frm, "txtañoPartida").Value = 2025D
            Miembro(frm, "txtRutaPartida").Text = "C:\rutas\2025.mdb"
            Llamar(frm, "gravar")
        End Using
        Dim rutas = DirectCast(Llamar("modConexionApp", "consultar", "SELECT * FROM rutas_externas ORDER BY año"), DataTable)
        ' Ordered by año, the expected rows are 2024 followed by 2025, so the 2024 route must
        ' survive unchanged.
        Assert.Equal({"2024 C:\rutas\2024.mdb", "2025 C:\rutas\2025.mdb"}, rutas.Rows.Cast(Of DataRow).Select(Function(r) r("año") & " " & r("rutabd")))
    End Sub

    ' Behind the licence check: conectar with what frmEditarConexion saves, then frmPrincipal_Load's
    ' upgrade of a new common database with the version stored in control.
    Private Shared Function Conectar() As String
        Carpeta()
        ConectarBaseApp("1.00")
        Llamar("modConexionServer", "conectar")
        Dim comun As String = Programa.GetType("ElreLix.modConexionServer").GetField("bdComunServer").GetValue(Nothing)
        ' Dropping the common database makes actualizaBaseComunServer build it from nothing.
        Llamar("modConexionServer", "execSql", "DROP DATABASE IF EXISTS " & comun, "")
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 1.0)
        Return comun
    End Function

    <Fact>
    Public Sub ConectarYCargarLaVentanaPrincipalCreanLaBaseComun()
        Dim comun = Conectar()
        Assert.Equal(Usuario & "_god_comun", comun)
        Dim contar = Function(sql As String) DirectCast(Llamar("modConexionServer", "consultar", sql, comun), DataTable).Rows(0)(0)
        Assert.Equal(0L, CLng(contar("SELECT COUNT(*) FROM usuarios")))
        ' Reads the VAT row whose desde–hasta range contains today.
        Assert.Equal(21D, CDec(contar("SELECT ivanormal FROM ivas WHERE desde<=CURDATE() AND hasta>=CURDATE()")))
        Assert.Equal("Clientes", CStr(contar("SELECT descripcion FROM pgc2008 WHERE cuenta='430'")))
        Assert.Equal(52L, CLng(contar("SELECT COUNT(*) FROM codigospostales")))
        Assert.NotEqual(DBNull.Value, Control()("numInstalacion"))
    End Sub

    <Fact>
    Public Sub UnUsuarioEntraPorElLoginYQuedaEnControl()
        Dim comun = Conectar()
        Dim licencia = Programa.GetType("ElreLix.modLicencia")
        ' Both licence globals are set by reflection and put back to False and 0 at the end of the
        ' test.
        licencia.GetField("PERMISO_CONEXION_LOCAL").SetValue(Nothing, True)
        licencia.GetField("IDLICENCIA").SetValue(Nothing, 7)
        ' What frmEditarUsuario.gravar saves for a new user of licence 7.
        Llamar("modConexionServer", "execSql", "INSERT INTO usuarios (idlicencia, nombre, clave, idusuario) VALUES (7, 'ana', 'clave1', 0)", comun)

        Dim login As New ElreLix.frmlogin()
        login.Show()
        ' The login form's controls are read as non-public instance properties.
        Dim campo = Function(nombre As String) login.GetType().GetProperty(nombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(login)
        ' Index 0 is the user inserted above, which the next line confirms by its name.
        campo("txtUsuario").SelectedIndex = 0
        Assert.Equal("ana", campo("txtUsuario").Text)
        campo("txtClave").Text = "clave1"
        login.aceptar()

        Dim activo As DataRow = licencia.GetField("RWUSUARIOACTIVO").GetValue(Nothing)
        Assert.Equal("ana", CStr(activo("nombre")))
        ' After login, the id of the active user is also stored in the control row.
        Assert.Equal(CInt(activo("id")), CInt(Control()("idusuario")))
        licencia.GetField("PERMISO_CONEXION_LOCAL").SetValue(Nothing, False)
        licencia.GetField("IDLICENCIA").SetValue(Nothing, 0)
    End Sub
End Class
