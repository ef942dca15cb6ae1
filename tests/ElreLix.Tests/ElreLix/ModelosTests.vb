Imports System.Reflection
Imports MySql.Data.MySqlClient

' Las pruebas comparten las variables globales del programa (base_app, la conexión, la empresa activa): de una en una.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Ficheros de presentación de los modelos informativos generados por los módulos del programa
' (módulos Friend: se llaman por su nombre).
Public Class ModelosTests

    Private Shared Function Llamar(modulo As String, metodo As String, ParamArray args() As Object) As Object
        Return GetType(ElreLix.frmPrincipal).Assembly.GetType("ElreLix." & modulo, True).InvokeMember(metodo, BindingFlags.InvokeMethod Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, Nothing, args)
    End Function

    Private Shared Function empresa() As DataRow
        Dim t As New DataTable
        For Each c In {"cif", "nombre", "apellido1", "apellido2", "telefonoContactoObligaciones", "nombreContactoObligaciones", "apellido1ContactoObligaciones", "apellido2ContactoObligaciones"}
            t.Columns.Add(c)
        Next
        Return t.Rows.Add("B12345678", "Talleres Ñandú SL", "", "", "600111222", "Ana", "Pérez", "Gil")
    End Function

    Private Shared Function tabla(columnas As String, ParamArray filas()() As Object) As DataTable
        Dim t As New DataTable
        For Each c In columnas.Split(","c)
            t.Columns.Add(c)
        Next
        For Each f In filas
            t.Rows.Add(f)
        Next
        Return t
    End Function

    Private Shared Function generar(f As Func(Of String, Boolean)) As String
        Dim ruta = Path.GetTempFileName()
        Assert.True(f(ruta))
        Dim texto = File.ReadAllText(ruta, Text.Encoding.GetEncoding("ISO-8859-1"))
        File.Delete(ruta)
        Return texto
    End Function

    <Fact>
    Public Sub Modelo180SumaBasesYRetenciones()
        Dim t = tabla("cif,nombre,apellido1,apellido2,codProvincia,modalidad,base,ret,referenciaCatastral",
                      {"11111111H", "Luis", "Sanz", "Mora", "28", "1", "12000", "19", "1234567AB1234C0001XY"},
                      {"22222222J", "Eva", "Ruiz", "", "08", "1", "6000", "19", ""})
        Dim f = generar(Function(r) CBool(Llamar("modModelo180", "presentacionTelematica", empresa(), "2025", t, r)))
        Assert.Equal(750, f.Length)
        Assert.Equal("11802025B12345678TALLERES ÑANDÚ SL", f.Substring(0, 34))
        Assert.Equal("000000002" & "000000001800000" & "000000000342000", f.Substring(135, 39))
        Dim r2 = f.Substring(250, 250)
        Assert.Equal("21802025B1234567811111111H", r2.Substring(0, 26))
        Assert.Equal("SANZ MORA LUIS", r2.Substring(35, 40).Trim)
        Assert.Equal("281" & "000000001200000" & "1900" & "000000000228000", r2.Substring(75, 37))
        Assert.Equal("1234567AB1234C0001XY", r2.Substring(117, 20))
    End Sub

    <Fact>
    Public Sub Modelo190OmiteSinPercepcionYAplicaClaves()
        Dim t = tabla("cif,nombre,apellido1,apellido2,provincia,clave,subclave,base,retencion,especie,ingresocuenta,repercutido,fechanacimiento,idtipooperacion,iva,ret",
                      {"11111111H", "Luis", "Sanz", "Mora", "28", "A", "", "20000", "-3000", "0", "0", "0", New Date(1980, 5, 1), "0", "0", "15"},
                      {"B87654321", "Asesores SL", "", "", "46", "G", "01", "1000", "-70", "0", "0", "0", DBNull.Value, "17", "21", "7"},
                      {"33333333P", "Sin", "Cobro", "", "46", "A", "", "0", "0", "0", "0", "0", DBNull.Value, "0", "0", "0"})
        Dim f = generar(Function(r) CBool(Llamar("modModelo190", "presentacionTelematica", empresa(), "2025", t, r)))
        Assert.Equal(1500, f.Length)
        ' 20000 + 1000 con el 21 % de IVA (clave H, subclave 03 por retener menos del 15 %).
        Assert.Equal("000000002 000000002121000000000000307000", f.Substring(135, 40))
        Assert.Equal("28A   000000002000000000000000300000", f.Substring(500 + 75, 36))
        Assert.Equal("1980", f.Substring(500 + 162, 4))
        Assert.Equal("46H03 000000000121000000000000007000", f.Substring(1000 + 75, 36))
    End Sub

    <Fact>
    Public Sub Modelo347ConImportesTrimestrales()
        Dim t = tabla("cif,nombre,apellido1,apellido2,provincia,clave,1t,2t,3t,4t,total",
                      {"B87654321", "Proveedora SA", "", "", "41", "A", "1000", "2000", "0", 1500.5D.ToString(), 4500.5D.ToString()})
        Dim f = generar(Function(r) CBool(Llamar("modModelo347", "presentacionTelematica", empresa(), "2025", t, r)))
        Assert.Equal(1000, f.Length)
        Assert.Equal("000000001 000000000450050", f.Substring(135, 25))
        Dim r2 = f.Substring(500)
        Assert.Equal("2347", r2.Substring(0, 4))
        Assert.Equal("D41   A 000000000450050", r2.Substring(75, 23))
        Assert.Equal(" 000000000100000", r2.Substring(135, 16))
        Assert.Equal(" 000000000150050", r2.Substring(135 + 96, 16))
    End Sub

    <Fact>
    Public Sub Modelo193SumaBasesYRetencionesDeLosPerceptores()
        Dim d As New ElreLix.CapitalMobiliario.Declarante193 With {.Ejercicio = 2025, .Nif = "B12345678", .Nombre = "Talleres Ñandú SL", .NaturalezaS = False}
        Dim p = {New ElreLix.CapitalMobiliario.Perceptor193 With {.Nif = "11111111H", .Nombre = "Sanz Mora Luis", .Provincia = "28", .Clave = "A", .Naturaleza = 1, .Importe = 1000D, .Base = 1000D, .Porcentaje = 19D, .Retencion = 190D, .FechaDevengo = New Date(2025, 6, 30)},
                 New ElreLix.CapitalMobiliario.Perceptor193 With {.Nif = "22222222J", .Nombre = "Ruiz Eva", .Provincia = "08", .Clave = "B", .Importe = 500.5D, .Base = 500.5D, .Porcentaje = 19D, .Retencion = 95.1D}}
        Dim f = ElreLix.CapitalMobiliario.Fichero193.Generar(d, p).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal({500, 500, 500}, f.Select(Function(r) r.Length).ToArray())
        Assert.Equal("11932025B12345678TALLERES ÑANDU SL", f(0).Substring(0, 34))
        ' Nº de perceptores, base y retenciones totales, y retenciones de entidades (claves A y B, pago 1).
        Assert.Equal("000000002" & "000000000150050" & "000000000028510" & "000000000028510", f(0).Substring(135, 54))
        Assert.Equal("2193202511111111H", f(1).Substring(0, 8) & f(1).Substring(17, 9))
        Assert.Equal("A01", f(1).Substring(91, 3))
        Assert.Equal("0000000100000" & "   " & "0000000000000" & "0000000100000" & "1900" & "0000000019000", f(1).Substring(122, 59))
        Assert.Equal("30062025", f(1).Substring(330, 8))
    End Sub

    ' Un formulario del programa con sus cuadros rellenos como los deja su propio cálculo.
    Private Shared Function formulario(nombre As String, valores As String) As Object
        Dim tipo = PruebasBd.Programa.GetType("ElreLix." & nombre)
        Dim frm = Activator.CreateInstance(tipo)
        For Each par In valores.Split("|"c)
            Dim control = tipo.GetProperty(par.Split("="c)(0), BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frm)
            If TypeOf control Is Windows.Forms.RadioButton Then control.Checked = True Else control.Text = par.Split("="c)(1)
        Next
        Return frm
    End Function

    <Fact>
    Public Sub Modelo115DomiciliadoConSusCasillas()
        Dim frm = formulario("frmModelo115", "txtEjercicio=2026|txtPeriodo=2T|txtCifEmpresa=B12345678|txtNombreEmpresa=Talleres Ñandú SL|rbAdeudo|txtIban=ES91 2100 0418 4502 0005 1332|" &
                             "txtCasilla01=2|txtCasilla02=" & FormatNumber(1000) & "|txtCasilla03=" & FormatNumber(190) & "|txtCasilla05=" & FormatNumber(190))
        Dim f = generar(Function(r) CBool(Llamar("modModelo115", "presentacionTelematica", r, frm)))
        frm.Dispose()
        Assert.StartsWith("<T1150" & "20262T0000><AUX>", f)
        Dim p = f.Substring(f.IndexOf("<T11501000>"))
        Assert.Equal(" U" & "B12345678" & "TALLERES ÑANDÚ SL".PadRight(60) & Space(20) & "20262T" & "000000000000002" & "00000000000100000" & "00000000000019000" & New String("0"c, 17) & "00000000000019000" &
                     Space(14) & "ES9121000418450200051332".PadRight(34), p.Substring(11, 228))
        Assert.EndsWith("</T11501000></T115020262T0000>", f)
    End Sub

    <Fact>
    Public Sub Modelo130NegativoSinIban()
        Dim frm = formulario("frmMod130", "txtEjercicio=2026|txtPeriodo=1T|txtCifEmpresa=11111111H|txtApellidos=Sanz  Mora|txtNombre=Luis|txtNegativa=x|txtCasilla01=" & FormatNumber(12000) & "|txtCasilla19=" & FormatNumber(-150))
        Dim f = generar(Function(r) CBool(Llamar("modModelo130", "presentacionTelematica", r, frm)))
        frm.Dispose()
        Dim p = f.Substring(f.IndexOf("<T13001000>"))
        Assert.Equal(" N11111111H" & "SANZ MORA".PadRight(60) & "LUIS".PadRight(20) & "20261T" & "00000000001200000", p.Substring(11, 114))
        Assert.Equal("N0000000000015000", p.Substring(11 + 97 + 18 * 17, 17))
    End Sub

    ' Primer trimestre de 2026: ventas al 21 % y al 10 %, una compra al 21 %, dos nóminas y la
    ' factura de un profesional con retención (la venta de abril queda fuera).
    Private Shared Sub contabilidad()
        PruebasBd.Empresa("modelos")
        For Each orden In {"CREATE TABLE cont_subcuentas (id INT AUTO_INCREMENT PRIMARY KEY, subcuenta VARCHAR(15))",
                         "CREATE TABLE cont_asientos (id INT AUTO_INCREMENT PRIMARY KEY, fecha DATE, origen VARCHAR(30), idsujeto INT)",
                         "CREATE TABLE cont_apuntes (id INT AUTO_INCREMENT PRIMARY KEY, idasiento INT, idsubcuenta INT, importe DECIMAL(12,2), iva DECIMAL(5,2) DEFAULT 0, re DECIMAL(5,2) DEFAULT 0, ret DECIMAL(5,2) DEFAULT 0, basecalculo BOOLEAN DEFAULT 0, modelos VARCHAR(50) DEFAULT '', idtipooperacion INT DEFAULT 0, idinmobilizado INT DEFAULT 0)",
                         "INSERT INTO cont_subcuentas VALUES (1, '70000000'), (2, '60000000'), (3, '64000000'), (4, '47510000'), (5, '62300000')",
                         "INSERT INTO cont_asientos VALUES (1, '2026-02-10', 'Fact. Expedida', 7), (2, '2026-03-05', 'Fact. Recibida', 8), (3, '2026-01-31', 'Nomina', 1), (4, '2026-02-28', 'Nomina', 2), (5, '2026-03-15', 'Fact. Recibida', 9), (6, '2026-04-02', 'Fact. Expedida', 7)",
                         "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, basecalculo, modelos) VALUES (1, 1, -1000, 21, 1, '303,347'), (1, 1, -500, 10, 1, '303'), (2, 2, 400, 21, 1, '303'), " &
                         "(3, 3, 2000, 0, 0, ''), (3, 4, -300, 0, 0, ''), (4, 3, 1800, 0, 0, ''), (4, 4, -180, 0, 0, ''), (5, 5, 1000, 21, 1, '111,303'), (5, 4, -150, 0, 0, '111'), (6, 1, -9999, 21, 1, '303')"}
            PruebasBd.Sql(orden)
        Next
    End Sub

    Private Shared Function casilla(d As Object, n As String) As Decimal
        Return CDec(d.GetType().GetMethod("Valor", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(d, {n}))
    End Function

    <Fact>
    Public Sub Modelo303DesdeLaContabilidadYSuFichero()
        contabilidad()
        Dim d = Llamar("modModelosAeat", "CalcularDesdeContabilidad", "303", 2026, "1T")
        Assert.Equal(1000D, casilla(d, "07"))
        Assert.Equal(210D, casilla(d, "09"))
        Assert.Equal(50D, casilla(d, "06"))
        ' Compras de 400 y 1000 al 21 %: 294 deducibles; 260 - 294 = -34 a compensar.
        Assert.Equal(1400D, casilla(d, "28"))
        Assert.Equal(-34D, casilla(d, "71"))
        Dim f = CStr(Llamar("modModelosAeat", "GenerarFichero", d, "B12345678", "Talleres Ñandú SL", "Talleres Ñandú SL", ""))
        Assert.StartsWith("<T303020261T0000><AUX>", f)
        Assert.EndsWith("</T303020261T0000>", f)
        Dim p1 = f.Substring(f.IndexOf("<T30301000>"), 1009)
        Assert.Equal("CB12345678TALLERES ÑANDU SL ", p1.Substring(12, 28))
        ' [07] base, [08] tipo y [09] cuota del 21 %, desde la posición 216.
        Assert.Equal("00000000000100000" & "02100" & "00000000000021000", p1.Substring(215, 39))
        Assert.Equal("</T30301000>", p1.Substring(997))
    End Sub

    <Fact>
    Public Sub Modelo111DesdeLaContabilidad()
        contabilidad()
        Dim d = Llamar("modModelosAeat", "CalcularDesdeContabilidad", "111", 2026, "1T")
        Assert.Equal({2D, 3800D, 480D, 1D, 1000D, 150D, 630D}, {"01", "02", "03", "07", "08", "09", "30"}.Select(Function(n) casilla(d, n)).ToArray())
    End Sub

    ' La tabla común de operaciones fiscales tal como la carga el programa desde operaciones_fiscales.xml.
    Private Shared Sub cargarOperacionesFiscales()
        PruebasBd.Sql("DROP TABLE IF EXISTS " & PruebasBd.Usuario & "_god_comun.operaciones_fiscales")
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 1.0)
    End Sub

    ' Entregas a un cliente francés y adquisiciones de bienes a un proveedor alemán: el formulario
    ' las suma por operador y clave en el trimestre, y el fichero lleva un registro por operador.
    <Fact>
    Public Sub Modelo349DelTrimestreYSuFichero()
        PruebasBd.Empresa("m349")
        Dim comun = PruebasBd.Usuario & "_god_comun.operaciones_fiscales"
        Dim op = Function(d As String, o As String) "(SELECT id FROM " & comun & " WHERE descripcion='" & d & "' AND origen='" & o & "' LIMIT 1)"
        cargarOperacionesFiscales()
        For Each orden In {"CREATE TABLE ing_clientes (id INT PRIMARY KEY, cif VARCHAR(20), nombre VARCHAR(50), apellido1 VARCHAR(50), apellido2 VARCHAR(50))",
                         "CREATE TABLE gast_proveedores LIKE ing_clientes",
                         "CREATE TABLE cont_asientos (id INT PRIMARY KEY, fecha DATE, origen VARCHAR(30), idsujeto INT)",
                         "CREATE TABLE cont_apuntes (idasiento INT, importe DECIMAL(12,2), basecalculo BOOLEAN, idtipooperacion INT)",
                         "INSERT INTO ing_clientes VALUES (1, 'FR12345678901', 'Vins de Loire', '', '')",
                         "INSERT INTO gast_proveedores VALUES (1, 'DE987654321', 'Werkzeug GmbH', '', '')",
                         "INSERT INTO cont_asientos VALUES (1, '2026-01-20', 'Fact. Expedida', 1), (2, '2026-02-20', 'Fact. Expedida', 1), (3, '2026-03-01', 'Fact. Recibida', 1), (4, '2026-05-01', 'Fact. Expedida', 1)",
                         "INSERT INTO cont_apuntes VALUES (1, -1200, 1, " & op("Entregas intracomunitarias", "Fact. Expedida") & "), (2, -800.5, 1, " & op("Entregas intracomunitarias", "Fact. Expedida") & "), " &
                         "(3, 3000, 1, " & op("Adquisiciones Intracomunitarias de bienes", "Fact. Recibida") & "), (4, -999, 1, " & op("Entregas intracomunitarias", "Fact. Expedida") & ")"}
            PruebasBd.Sql(orden)
        Next
        Dim tipo = PruebasBd.Programa.GetType("ElreLix.frmMod349")
        Dim frm As Object = Activator.CreateInstance(tipo)
        Dim control = Function(nombre As String) tipo.GetProperty(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frm)
        DirectCast(control("udEjercicio"), Windows.Forms.NumericUpDown).Value = 2026
        tipo.InvokeMember("cargarDatos", BindingFlags.InvokeMethod Or BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, frm, {"1T"})
        Assert.Equal("2", control("txtCasilla01").Text)
        Assert.Equal(5000.5D, CDec(control("txtCasilla02").Text))

        Dim t As New DataTable
        For Each c In {"cif", "nombre", "apellido1", "apellido2", "telefonoOblicaciones", "nombreObligaciones", "apellido1Obligaciones", "apellido2Obligaciones"}
            t.Columns.Add(c)
        Next
        PruebasBd.Programa.GetType("ElreLix.modComunes").GetField("RWEMPRESA").SetValue(Nothing, t.Rows.Add("B12345678", "Talleres Ñandú SL", "", "", "600111222", "Ana", "Pérez", "Gil"))
        Dim f = generar(Function(r) CBool(Llamar("modModelo349", "presentacionTelematica", r, frm)))
        frm.Dispose()
        Assert.Equal(1500, f.Length)
        Assert.Equal("13492026B12345678TALLERES ÑANDÚ SL", f.Substring(0, 34))
        Assert.Equal("1T" & "000000002" & "000000000500050", f.Substring(135, 26))
        Assert.Equal("23492026B12345678", f.Substring(500, 17))
        Assert.Equal("DE987654321", f.Substring(575, 17).Trim)
        Assert.Equal("A" & "0000000300000", f.Substring(632, 14))
        Assert.Equal("FR12345678901", f.Substring(1075, 17).Trim)
        Assert.Equal("E" & "0000000200050", f.Substring(1132, 14))
    End Sub

    ' Balance de situación de un ejercicio con caja, capital, proveedores, un gasto, un ingreso y
    ' una cuenta que ningún apartado recoge: activo y pasivo suman lo mismo.
    <Fact>
    Public Sub BalanceDeSituacionCuadraConLasCuentasSinClasificar()
        PruebasBd.Empresa("balance")
        For Each orden In {"CREATE TABLE cont_cuentas (cuenta VARCHAR(3), descripcion VARCHAR(100))",
                           "CREATE TABLE cont_subcuentas (id INT PRIMARY KEY, subcuenta VARCHAR(15))",
                           "CREATE TABLE cont_asientos (id INT PRIMARY KEY, fecha DATE, origen VARCHAR(30), idactividad INT)",
                           "CREATE TABLE cont_apuntes (idasiento INT, idsubcuenta INT, importe DECIMAL(12,2))",
                           "INSERT INTO cont_cuentas VALUES ('572', 'Bancos'), ('100', 'Capital social'), ('400', 'Proveedores')",
                           "INSERT INTO cont_subcuentas VALUES (1, '57200000'), (2, '99900000'), (3, '10000000'), (4, '40000001'), (5, '60000000'), (6, '70000000')",
                           "INSERT INTO cont_asientos VALUES (1, '2026-03-01', 'Apertura', 0), (2, '2026-12-31', 'Cierre', 0)",
                           "INSERT INTO cont_apuntes VALUES (1, 1, 1500), (1, 2, 100), (1, 3, -1000), (1, 4, -400), (1, 5, 200), (1, 6, -400), (2, 1, -1500)"}
            PruebasBd.Sql(orden)
        Next
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Dim frm = formulario("frmInformBs", "txtDesdeFecha=01/01|lbDesdeEjercicio=/2026|txtHastaFecha=31/12|lbHastaEjercicio=/2026")
            frm.cargarListado()
            Dim control = Function(nombre As String) frm.GetType().GetProperty(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
            ' Activo: 1500 en bancos y 100 sin clasificar; pasivo: 1000 de capital, 400 de
            ' proveedores y 200 de resultado (700 menos 600).
            Assert.Equal(FormatNumber(1600), control("lbTotalActivo").Text)
            Assert.Equal(FormatNumber(1600), control("lbTotalPasivo").Text)
            Assert.Contains(DirectCast(control("lvListadoActivo"), Windows.Forms.ListView).Items.Cast(Of Windows.Forms.ListViewItem), Function(i) i.SubItems(1).Text.Contains("(99900000) Sin clasificar"))
            frm.Dispose()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ' Resumen anual del IVA sobre la base común y la de empresa que crea el propio programa, con
    ' una venta de 1000 al 21 %.
    <Fact>
    Public Sub Modelo390DelEjercicioYSuFichero()
        PruebasBd.Empresa("m390")
        Dim comun = PruebasBd.Usuario & "_god_comun", bd = PruebasBd.Usuario & "_god_emp_pruebas_m390"
        cargarOperacionesFiscales()
        Llamar("modConexionServer", "conectar")
        Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", bd, 0.0, Nothing, True)
        PruebasBd.Programa.GetType("ElreLix.modConexionServer").GetField("bdEmpresaServer").SetValue(Nothing, bd)
        PruebasBd.Programa.GetType("ElreLix.modComunes").GetField("IDEMPRESAACTIVA").SetValue(Nothing, 390)
        For Each orden In {"DELETE FROM " & comun & ".empresas WHERE id=390",
                           "INSERT INTO " & comun & ".empresas (id, cif, nombre, apellido1, apellido2) VALUES (390, 'B12345678', 'Talleres Ñandú SL', '', '')",
                           "INSERT INTO cont_subcuentas (id, subcuenta) VALUES (1, '70000000')",
                           "INSERT INTO cont_asientos (id, fecha, origen, idsujeto) VALUES (1, '2026-02-10', 'Fact. Expedida', 7)",
                           "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, basecalculo, modelos, idtipooperacion) VALUES (1, 1, -1000, 21, 1, '303', 1)"}
            PruebasBd.Sql(orden)
        Next
        PruebasBd.Programa.GetType("ElreLix.modComunes").GetField("RWEMPRESA").SetValue(Nothing, DirectCast(Llamar("modConexionServer", "consultar", "SELECT * FROM empresas WHERE id=390", comun), DataTable).Rows(0))
        Dim formularios = PruebasBd.Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim contenedor = formularios.GetType().GetProperty("frmMod303_390").GetValue(formularios)
        DirectCast(contenedor.GetType().GetProperty("udEjercicio", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(contenedor), Windows.Forms.NumericUpDown).Value = 2026
        Dim tipo = PruebasBd.Programa.GetType("ElreLix.frmModelo390")
        Dim frm = Activator.CreateInstance(tipo)
        tipo.InvokeMember("cargarDatos", BindingFlags.InvokeMethod Or BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, frm, Nothing)
        Assert.Equal(1000.0, tipo.GetField("casilla05", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frm))
        Assert.Equal(210.0, tipo.GetField("casilla06", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frm))
        Dim f = generar(Function(r) CBool(Llamar("modMod390", "presentacionTelematica", r, frm, "Trimestral")))
        frm.Dispose()
        Assert.StartsWith("<T390020260A0000><AUX>", f)
        Assert.Contains("<T39001000>  B12345678TALLERES ÑANDÚ SL", f)
        ' Base y cuota del 21 % seguidas en la página 2.
        Assert.Contains("00000000000100000" & "00000000000021000", f.Substring(f.IndexOf("<T39002000>")))
    End Sub

End Class

' Conexión del programa con MariaDB (base_app apuntando al servidor de pruebas) y una base de
' empresa de prueba nueva para cada prueba que la pide.
Friend Module PruebasBd
    Friend ReadOnly Programa As Assembly = GetType(ElreLix.frmPrincipal).Assembly
    Friend ReadOnly Usuario As String = If(Environment.GetEnvironmentVariable("ELRELIX_DB_USER"), "elrelix")
    Friend ReadOnly Clave As String = If(Environment.GetEnvironmentVariable("ELRELIX_DB_PASS"), "elrelix")
    Private bd As String = ""

    ' Crea de nuevo la base «usuario_god_emp_pruebas_nombre» y la deja como la de la empresa activa.
    Friend Sub Empresa(nombre As String)
        Dim llamar = Sub(modulo As String, metodo As String, args() As Object) Programa.GetType("ElreLix." & modulo, True).InvokeMember(metodo, BindingFlags.InvokeMethod Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, Nothing, args)
        llamar("modConexionApp", "conexionBdApp", Nothing)
        llamar("modConexionApp", "execSql", {"UPDATE control SET servidor='127.0.0.1', usuarioservidor='" & Usuario & "', contrasenaservidor='" & Clave & "', puertoservidor=3306"})
        llamar("modConexionServer", "reiniciarConfiguracion", Nothing)
        bd = ""
        Sql("CREATE DATABASE IF NOT EXISTS " & Usuario & "_god_comun")
        Sql("DROP DATABASE IF EXISTS " & Usuario & "_god_emp_pruebas_" & nombre)
        Sql("CREATE DATABASE " & Usuario & "_god_emp_pruebas_" & nombre)
        bd = Usuario & "_god_emp_pruebas_" & nombre
        llamar("modConexionServer", "conectar", Nothing)
        Programa.GetType("ElreLix.modConexionServer").GetField("bdEmpresaServer").SetValue(Nothing, bd)
    End Sub

    Friend Sub Sql(texto As String)
        Using cn As New MySqlConnection("Server=127.0.0.1;Port=3306;Uid=" & Usuario & ";Pwd=" & Clave & ";Charset=utf8mb4" & If(bd = "", "", ";Database=" & bd))
            cn.Open()
            Using cmd As New MySqlCommand(texto, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module
