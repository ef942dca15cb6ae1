Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports OfficeOpenXml

' Exportaciones a Excel desde el código de sus formularios sobre datos de MariaDB: el sustituto de
' Office escribe el libro con EPPlus, y aquí se lee de vuelta. WinForms necesita pantalla (Xvfb).
Public Class ExcelTests
    Implements IDisposable
    Private Const Todo As BindingFlags = BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ' El programa trabaja con la cultura del equipo, que es la española (el diario calcula así el fin de mes).
    Private ReadOnly cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    ' Una empresa de prueba con las tablas de contabilidad que leen las exportaciones, y la base
    ' común con sus actividades y operaciones fiscales.
    Private Shared Sub Empresa(ParamArray filas() As String)
        PruebasBd.Empresa("excel")
        ' La base común como la crea el programa: si esta clase corre la primera, las tablas mínimas
        ' de abajo no ocupan el sitio de las suyas en las pruebas que siguen.
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 1.0)
        Dim comun = Usuario & "_god_comun"
        For Each s In {"CREATE TABLE IF NOT EXISTS " & comun & ".empresa_actividades (id INT PRIMARY KEY)",
                       "ALTER TABLE " & comun & ".empresa_actividades ADD COLUMN IF NOT EXISTS epigrafe VARCHAR(6)",
                       "CREATE TABLE IF NOT EXISTS " & comun & ".operaciones_fiscales (id INT PRIMARY KEY)",
                       "ALTER TABLE " & comun & ".operaciones_fiscales ADD COLUMN IF NOT EXISTS tipo VARCHAR(2)",
                       "CREATE TABLE IF NOT EXISTS " & comun & ".empresas (id INT PRIMARY KEY)",
                       "ALTER TABLE " & comun & ".empresas ADD COLUMN IF NOT EXISTS cif VARCHAR(9), ADD COLUMN IF NOT EXISTS nombre VARCHAR(80), ADD COLUMN IF NOT EXISTS apellido1 VARCHAR(50), ADD COLUMN IF NOT EXISTS apellido2 VARCHAR(50)",
                       "REPLACE INTO " & comun & ".empresa_actividades (id, epigrafe) VALUES (9101, '691.2')",
                       "REPLACE INTO " & comun & ".operaciones_fiscales (id, tipo) VALUES (9101, 'S1')",
                       "REPLACE INTO " & comun & ".empresas (id, cif, nombre, apellido1, apellido2) VALUES (9101, 'B12345678', 'Talleres Ñandú SL', '', '')",
                       "CREATE TABLE cont_asientos (id INT PRIMARY KEY, fecha DATE, orden INT, documento VARCHAR(20), idsujeto INT, idactividad INT, origen VARCHAR(30), pdf VARCHAR(100), idorigen INT)",
                       "CREATE TABLE cont_apuntes (id INT AUTO_INCREMENT PRIMARY KEY, idasiento INT, linea INT, concepto VARCHAR(100), importe DECIMAL(12,2), iva DECIMAL(5,2), re DECIMAL(5,2), ret DECIMAL(5,2), modelos VARCHAR(50), idsubcuenta INT, basecalculo TINYINT(1), idtipooperacion INT)",
                       "CREATE TABLE cont_subcuentas (id INT PRIMARY KEY, subcuenta VARCHAR(10), concepto VARCHAR(100))",
                       "CREATE TABLE ing_clientes (id INT PRIMARY KEY, cif VARCHAR(9), nombre VARCHAR(50), apellido1 VARCHAR(50), apellido2 VARCHAR(50), telefono VARCHAR(15), email VARCHAR(50), papelera TINYINT(1) DEFAULT 0)",
                       "CREATE TABLE ing_clientes_locales (id INT PRIMARY KEY, idcliente INT, nombrecomercial VARCHAR(80), via VARCHAR(10), direccion VARCHAR(80), numero VARCHAR(5), escalera VARCHAR(5), piso VARCHAR(5), puerta VARCHAR(5), codigopostal VARCHAR(5), poblacion VARCHAR(50), provincia VARCHAR(50), pais VARCHAR(50))"}.Concat(filas)
            PruebasBd.Sql(s)
        Next
    End Sub

    Private Shared Function Formulario(nombre As String, ParamArray valores() As Object) As Object
        Dim frm As Object = Activator.CreateInstance(Programa.GetType("ElreLix." & nombre))
        For i = 0 To valores.Length - 1 Step 2
            Dim c = frm.GetType().GetProperty(valores(i), Todo).GetValue(frm)
            If TypeOf c Is Windows.Forms.NumericUpDown Then c.Value = valores(i + 1) Else If TypeOf c Is Windows.Forms.TextBox Then c.Text = valores(i + 1) Else c.Checked = valores(i + 1)
        Next
        Return frm
    End Function

    ' El requerimiento de la AEAT del ejercicio 2025, hecho por el trabajo del formulario con las
    ' casillas dadas en una carpeta nueva; devuelve la ruta del libro pedido.
    Private Shared Function Requerimiento(carpeta As String, libro As String, ParamArray casillas() As Object) As String
        Dim ruta = Path.Combine(Path.GetTempPath(), carpeta)
        If Directory.Exists(ruta) Then Directory.Delete(ruta, True)
        Directory.CreateDirectory(ruta)
        Dim frm = Formulario("frmRequerimientoAeat", casillas.Concat({"udEjercicio", 2025D}).ToArray())
        Try
            frm.GetType().InvokeMember("bgwRequerimiento_DoWork", BindingFlags.InvokeMethod Or Todo, Nothing, frm, {Nothing, New ComponentModel.DoWorkEventArgs(ruta)})
        Catch ex As TargetInvocationException When TypeOf ex.InnerException Is ComponentModel.Win32Exception
            ' Al final abre la carpeta con explorer.exe, que aquí no existe.
        End Try
        Return Path.Combine(ruta, Date.Now.ToString("yyyy.MM.dd") & " - Requerimiento AEAT", libro)
    End Function

    ' Requerimiento de la AEAT (frmRequerimientoAeat): el libro de facturas emitidas del ejercicio,
    ' una fila por factura con los importes en positivo y sus cuotas.
    <Fact>
    Public Sub RequerimientoAeatEscribeLasFacturasEmitidas()
        Empresa("INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2) VALUES (1, 'B11111111', 'Recambios', 'del Sur', ''), (2, '12345678Z', 'Ana', 'Gil', 'Sanz')",
                "INSERT INTO cont_subcuentas VALUES (1, '7000001', 'Ventas')",
                "INSERT INTO cont_asientos VALUES (1, '2025-02-10', 1, 'F-001', 1, 9101, 'Fact. Expedida', '', 0), (2, '2025-05-03', 2, 'F-002', 2, 9101, 'Fact. Expedida', '', 0), (3, '2024-12-30', 3, 'F-999', 1, 9101, 'Fact. Expedida', '', 0)",
                "INSERT INTO cont_apuntes (idasiento, importe, iva, re, ret, modelos, idsubcuenta, basecalculo, idtipooperacion) VALUES (1, -100, 21, 0, 0, '303', 1, 1, 9101), (2, -250.50, 10, 0, -15, '303', 1, 1, 9101), (3, -80, 21, 0, 0, '303', 1, 1, 9101)")
        Dim t As New DataTable
        For Each c In {"cif", "nombre", "apellido1", "apellido2"}
            t.Columns.Add(c)
        Next
        Programa.GetType("ElreLix.modComunes").GetField("RWEMPRESA").SetValue(Nothing, t.Rows.Add("B12345678", "Talleres Ñandú SL", "", ""))
        Using libro As New ExcelPackage(New FileInfo(Requerimiento("requerimiento_excel", "emitidas.xlsx", "chLibroRecibidas", False, "chLibroBienesInversion", False, "chSoporteEmitidas", False)))
            Dim hoja = libro.Workbook.Worksheets("EXPEDIDAS_INGRESOS")
            Dim fila = Function(r As Integer) String.Join("|", From c In {"A", "I", "L", "P", "Q", "R", "U", "V", "W", "X", "AE", "AF"} Select Convert.ToString(hoja.Cells(c & r).Value, Globalization.CultureInfo.InvariantCulture))
            Assert.Equal("LIBRO REGISTRO FACTURAS EXPEDIDAS Y LIBRO REGISTRO DE VENTAS E INGRESOS", hoja.Cells("J1").Value)
            Assert.Null(hoja.Cells("K1").Value)
            Assert.Equal("NIF:B12345678", hoja.Cells("I3").Value)
            Assert.Equal("2025|" & New Date(2025, 2, 10).ToShortDateString & "|F-001|B11111111|Recambios del Sur |S1|121|100|21|21||", fila(9))
            Assert.Equal("2025|" & New Date(2025, 5, 3).ToShortDateString & "|F-002|12345678Z|Ana Gil Sanz|S1|237.975|250.5|10|25.05|15|-37.575", fila(10))
            Assert.Equal("|||||||||||", fila(11))
        End Using
    End Sub

    ' El libro de facturas recibidas del requerimiento: el número va en K (Serie-Número) y el total
    ' resta la retención (100 + 21 de IVA - 15 de IRPF).
    <Fact>
    Public Sub RequerimientoAeatEscribeLasFacturasRecibidas()
        Empresa("ALTER TABLE cont_asientos ADD COLUMN revisar TINYINT(1) DEFAULT 0", "ALTER TABLE cont_apuntes ADD COLUMN idcontejo INT", "ALTER TABLE cont_subcuentas ADD COLUMN idcuenta INT",
                "CREATE TABLE cont_cuentas (id INT PRIMARY KEY, codigo VARCHAR(10))",
                "CREATE TABLE gast_proveedores (id INT PRIMARY KEY, cif VARCHAR(9), nombre VARCHAR(50), apellido1 VARCHAR(50), apellido2 VARCHAR(50), codigopostal VARCHAR(5), via VARCHAR(10), direccion VARCHAR(80), numero VARCHAR(5), escalera VARCHAR(5), piso VARCHAR(5), puerta VARCHAR(5), poblacion VARCHAR(50), provincia VARCHAR(50), telefono VARCHAR(15))",
                "INSERT INTO gast_proveedores (id, cif, nombre, apellido1, apellido2) VALUES (1, '12345678Z', 'Ana', 'Gil', 'Sanz')",
                "INSERT INTO cont_cuentas VALUES (1, '623')", "INSERT INTO cont_subcuentas VALUES (1, '6230001', 'Asesoría', 1)",
                "INSERT INTO cont_asientos (id, fecha, orden, documento, idsujeto, idactividad, origen, pdf, idorigen) VALUES (1, '2025-03-04', 1, 'R-7', 1, 9101, 'Fact. Recibida', '', 0)",
                "INSERT INTO cont_apuntes (idasiento, importe, iva, re, ret, modelos, idsubcuenta, basecalculo) VALUES (1, 100, 21, 0, 15, '303', 1, 1)")
        Programa.GetType("ElreLix.modComunes").GetField("RWEMPRESA").SetValue(Nothing, DirectCast(Llamar("modConexionServer", "consultar", "SELECT * FROM empresas WHERE id=9101", Usuario & "_god_comun"), DataTable).Rows(0))
        Using libro As New ExcelPackage(New FileInfo(Requerimiento("requerimiento_recibidas", "recibidas.xlsx", "chLibroEmitidas", False, "chLibroBienesInversion", False, "chSoporteRecibidas", False)))
            Dim hoja = libro.Workbook.Worksheets("RECIBIDAS_GASTOS")
            Assert.Equal("G623|R-7||12345678Z|Ana Gil Sanz|106|100|15", String.Join("|", From c In {"G", "K", "L", "R", "S", "Z", "AA", "AL"} Select Convert.ToString(hoja.Cells(c & 9).Value, Globalization.CultureInfo.InvariantCulture)))
        End Using
    End Sub

    ' Libro de facturas emitidas para Cai (modLibros): un cliente con un NIF de una sola letra
    ' sale entero en F, con el país ES.
    <Fact>
    Public Sub FacturasEmitidasCaiConUnNifDeUnaLetra()
        Dim t As New DataTable
        For Each c In {"numero", "fecha", "cliente", "cif", "tipo", "cp"}
            t.Columns.Add(c)
        Next
        For Each c In {"base", "tipoiva", "cuotaiva", "tipore", "cuotare", "tiporet", "coutaret", "total"}
            t.Columns.Add(c, GetType(Decimal))
        Next
        t.Rows.Add("F-001", "10/02/2025", "Ana Gil", "X", "", "46001", 100D, 21D, 21D, 0D, 0D, 0D, 0D, 121D)
        Dim ruta = Path.Combine(Path.GetTempPath(), "cai_excel_" & Usuario)
        If Directory.Exists(ruta) Then Directory.Delete(ruta, True)
        Dim control As New DataTable
        control.Columns.Add("almacenamiento_archivos")
        control.Rows.Add(ruta)
        Dim campo = Programa.GetType("ElreLix.modComunes").GetField("RWCONTROL")
        Dim antes = campo.GetValue(Nothing)
        campo.SetValue(Nothing, control.Rows(0))
        Programa.GetType("ElreLix.modComunes").GetField("IDEMPRESAACTIVA").SetValue(Nothing, 9101)
        Try
            Llamar("modLibros", "ExportarFacturasEmitidasExcelCai", t, "01/01/2025", "31/12/2025", "", 100.0, 21.0, 0.0, 0.0, 121.0, Activator.CreateInstance(Programa.GetType("ElreLix.frmProgreso")))
        Catch ex As TargetInvocationException When TypeOf ex.InnerException Is ComponentModel.Win32Exception
            ' Al final abre la carpeta con explorer.exe, que aquí no existe.
        Finally
            campo.SetValue(Nothing, antes)
        End Try

        Dim archivo = Directory.GetFiles(Path.Combine(ruta, "archivo", "emp_9101", "2025", "cai"), "*_emitidas.xlsx").Single()
        Using libro As New ExcelPackage(New FileInfo(archivo))
            Dim hoja = libro.Workbook.Worksheets(1)
            Assert.Equal("F-001|ES|X|Ana Gil", String.Join("|", From c In {"B", "E", "F", "G"} Select hoja.Cells(c & "2").Value))
        End Using
    End Sub

    ' Legalización de libros en Excel (frmLegalicacion): el diario, una hoja por mes con sus
    ' apuntes al debe o al haber; la hoja inicial del libro se quita.
    <Fact>
    Public Sub LegalizacionEscribeElDiarioPorMeses()
        Empresa("INSERT INTO cont_subcuentas VALUES (1, '4300001', 'Recambios del Sur'), (2, '7000001', 'Ventas')",
                "INSERT INTO cont_asientos VALUES (1, '2025-03-04', 1, 'F-001', 1, 9101, 'Fact. Expedida', '', 0)",
                "INSERT INTO cont_apuntes (idasiento, linea, concepto, importe, idsubcuenta) VALUES (1, 0, 'Factura F-001', 121, 1), (1, 1, 'Factura F-001', -121, 2)")
        Programa.GetType("ElreLix.modComunes").GetField("IDEMPRESAACTIVA").SetValue(Nothing, 9101)
        Dim ruta = Path.Combine(Path.GetTempPath(), "legalizacion_excel")
        Directory.CreateDirectory(ruta)
        File.Delete(Path.Combine(ruta, "DIARIO_2025.xlsx"))
        Dim frm = Formulario("frmLegalicacion", "cbDiario", True, "cbBalanceSumasySaldos", False, "cbBalanceSituacion", False, "cbPerdidasyGanancias", False, "cpEcpn", False, "udEjercicio", 2025D, "txtRutaFichero", ruta)
        Dim bgw = frm.GetType().GetProperty("bgwLegalizacion", Todo).GetValue(frm)
        frm.GetType().InvokeMember("generarLibrosExcel", BindingFlags.InvokeMethod Or Todo, Nothing, frm, {bgw})

        Using libro As New ExcelPackage(New FileInfo(Path.Combine(ruta, "DIARIO_2025.xlsx")))
            Dim hojas = libro.Workbook.Worksheets
            Assert.Equal(Enumerable.Range(1, 12).Select(Function(m) MonthName(m)), hojas.Select(Function(h) h.Name))
            Dim marzo = hojas(MonthName(3))
            Assert.Equal("B12345678 - Talleres Ñandú SL", marzo.Cells("B2").Value)
            Assert.Equal({New Date(2025, 3, 4).ToOADate(), 1.0, "4300001", "Recambios del Sur", "Factura F-001", 121.0, Nothing}, DirectCast(marzo.Cells("A4:G4").Value, Object(,)).Cast(Of Object)())
            Assert.Equal({Nothing, Nothing, "7000001", "Ventas", "Factura F-001", Nothing, 121.0}, DirectCast(marzo.Cells("A5:G5").Value, Object(,)).Cast(Of Object)())
            Assert.Null(hojas(MonthName(4)).Cells("A4").Value)
        End Using
    End Sub

    ' El depósito de cuentas de 2025 (modLegalizacionCuentas.generar) de una empresa cuyo único
    ' asiento lleva «importe» a la subcuenta «subcuenta» de la cuenta «cuenta».
    Private Shared Function Deposito(cuenta As String, subcuenta As String, concepto As String, importe As Integer) As XDocument
        Empresa("UPDATE " & Usuario & "_god_comun.empresas SET via='', direccion='', numero='', escalera='', piso='', puerta='', poblacion='', codigopostal='', telefono='', email='' WHERE id=9101",
                "CREATE TABLE cont_cuentas (cuenta VARCHAR(10))", "INSERT INTO cont_cuentas VALUES ('" & cuenta & "')", "INSERT INTO cont_subcuentas VALUES (1, '" & subcuenta & "', '" & concepto & "')",
                "INSERT INTO cont_asientos VALUES (1, '2025-03-04', 1, '', 0, 9101, 'Manual', '', 0)", "INSERT INTO cont_apuntes (idasiento, importe, idsubcuenta) VALUES (1, " & importe & ", 1)")
        Fijar("modComunes", "IDEMPRESAACTIVA", 9101)
        Dim ruta = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "deposito_" & Usuario)).FullName
        Llamar("modLegalizacionCuentas", "generar", 2025, ruta, "30/06/2026", New ComponentModel.BackgroundWorker())
        Return XDocument.Load(Path.Combine(ruta, "DEPOSITO.xbrl"))
    End Function

    ' Depósito de cuentas (modLegalizacionCuentas): los importes van en la unidad «euro», que mide euros.
    <Fact>
    Public Sub DepositoDeCuentasConLosImportesEnEuros()
        Dim xbrl = Deposito("200", "2000001", "Gastos de I+D", 500)
        Dim hecho = xbrl.Descendants().Single(Function(e) e.Name.LocalName = "ActivoNoCorrienteInmovilizadoIntangible")
        Dim unidad = xbrl.Descendants().Single(Function(e) e.Name.LocalName = "unit" AndAlso e.Attribute("id").Value = hecho.Attribute("unitRef").Value)
        Assert.Equal("iso4217:EUR", unidad.Value)
    End Sub

    ' Depósito de cuentas (modLegalizacionCuentas): una participación a largo plazo en una empresa
    ' del grupo (2403) entra en su línea del activo.
    <Fact>
    Public Sub DepositoDeCuentasLlevaLasCuentasDeCuatroCifras()
        Dim hechos = Deposito("240", "24030001", "Participaciones", 1000).Descendants().Where(Function(e) e.Name.LocalName = "ActivoNoCorrienteInversionesEmpresasGrupoEmpresasAsociadasLargoPlazo")
        Assert.Equal({"1000.00"}, hechos.Select(Function(e) e.Value))
    End Sub

    ' Registro de jornada de un trabajador (frmRegistroJornadaObrero): empresa y trabajador con sus
    ' dos apellidos.
    <Fact>
    Public Sub RegistroDeJornadaConLosDosApellidos()
        Empresa("CREATE TABLE rrhh_obreros (id INT PRIMARY KEY, cif VARCHAR(9), nombre VARCHAR(50), apellido1 VARCHAR(50), apellido2 VARCHAR(50), nss VARCHAR(15), entradaManana VARCHAR(5), entradaTarde VARCHAR(5))",
                "INSERT INTO rrhh_obreros VALUES (1, '12345678Z', 'Luis', 'Pérez', 'Mora', '281234567890', '', '')")
        Dim t As New DataTable
        For Each c In {"cif", "nombre", "apellido1", "apellido2", "NSS"}
            t.Columns.Add(c)
        Next
        Fijar("modComunes", "RWEMPRESA", t.Rows.Add("23456789D", "Ana", "Gil", "Sanz", "28111"))
        Dim archivo = Path.Combine(Path.GetTempPath(), "Libro1.xlsx")
        File.Delete(archivo)
        Dim frm = Formulario("frmRegistroJornadaObrero", "udEjercicio", 2025D)
        Miembro(frm, "txtMes").Text = "Marzo"
        Miembro(frm, "lbIdObrero").Text = "1"
        Llamar(frm, "generarRegistro")

        Using libro As New ExcelPackage(New FileInfo(archivo))
            Dim hoja = libro.Workbook.Worksheets(1)
            Assert.Equal("Ana Gil Sanz", hoja.Cells("C2").Value)
            Assert.Equal("Luis Pérez Mora", hoja.Cells("C6").Value)
        End Using
    End Sub

    ' Listado de clientes (frmListadoClientes): el libro no se guarda, se muestra; al mostrarse queda
    ' en la carpeta temporal con una fila por cliente.
    <Fact>
    Public Sub ListadoDeClientesMostradoEnExcel()
        Empresa("INSERT INTO ing_clientes VALUES (1, 'B11111111', 'Recambios', 'del Sur', '', '955000111', '', 0), (2, '12345678Z', 'Ana', 'Gil', 'Sanz', '600222333', '', 0)",
                "INSERT INTO ing_clientes_locales VALUES (1, 1, 'Recambios Sur', 'C/', 'Feria', '12', '', '1', 'B', '41003', 'Sevilla', 'Sevilla', 'España'), (2, 2, 'Academia Ana', '', '', '', '', '', '', '', '', '', '')")
        Dim archivo = Path.Combine(Path.GetTempPath(), "Libro1.xlsx")
        File.Delete(archivo)
        Dim frm = Formulario("frmListadoClientes")
        frm.cargarListado(0)
        frm.GetType().InvokeMember("bgwExportacion_DoWork", BindingFlags.InvokeMethod Or Todo, Nothing, frm, {Nothing, Nothing})

        Using libro As New ExcelPackage(New FileInfo(archivo))
            Dim hoja = libro.Workbook.Worksheets(1)
            Dim fila = Function(r As Integer) String.Join("|", From c In "ABCDEFGHIJKLMN" Select Convert.ToString(hoja.Cells(c & r).Value))
            Assert.Equal("Listado de clientes", hoja.Cells("A1").Value)
            Assert.Equal("12345678Z|Ana Gil Sanz|Academia Ana|||||||||||600222333", fila(4))
            Assert.Equal("B11111111|Recambios del Sur|Recambios Sur|C/|Feria|12||1|B|41003|Sevilla|Sevilla|España|955000111", fila(5))
            Assert.Null(hoja.Cells("A6").Value)
        End Using
    End Sub

    ' Comprobar impuestos presentados (frmComprobarImpuestos) con el fichero de la AEAT guardado con
    ' cada fila en la columna A separada por punto y coma: la empresa sale con su 303 presentado.
    <Fact>
    Public Sub ImpuestosPresentadosDeUnFicheroSeparadoPorPuntoYComa()
        Dim comun = Usuario & "_god_comun"
        Empresa("UPDATE " & comun & ".empresa_actividades SET idempresa=9101, alta='2025-01-01' WHERE id=9101",
                "REPLACE INTO " & comun & ".empresa_obligaciones (id, idempresa, mod_303) VALUES (9101, 9101, 'T')")
        Dim ruta = Path.Combine(Path.GetTempPath(), "impuestos_" & Usuario & ".xlsx")
        Using libro As New ExcelPackage()
            Dim hoja = libro.Workbook.Worksheets.Add("Hoja1")
            hoja.Cells("A1").Value = "Titular;Presentador;Fecha;Modelo;Ejercicio;Periodo;Estado;Justificante"
            hoja.Cells("A2").Value = "B12345678 TALLERES ÑANDU SL;;20/04/2025;303;2025;1T;Aceptada;https://www2.agenciatributaria.gob.es/wlpl/inwinvoc/es.aeat.dit.adu.eeca.catalogo.vis.Visualiza?COMPLETA=SI&ORIGEN=J&CSV=ABCD1234"
            libro.SaveAs(New FileInfo(ruta))
        End Using
        Dim frm = Formulario("frmComprobarImpuestos", "udEjercicio", 2025D, "txtRuta", ruta)
        Miembro(frm, "txtPeriodo").Text = "1T"
        SinAvisos(Sub() Llamar(frm, "iniciarComprobacion"))
        Dim fila = CType(Miembro(frm, "lvListado"), Windows.Forms.ListView).Items.Cast(Of Windows.Forms.ListViewItem)().Single(Function(i) i.Text = "9101")
        Assert.Equal("303||ABCD1234", String.Join("|", From i In {2, 3, 4} Select fila.SubItems(i).Text))
        ' Un mes de la lista de periodos no tiene fecha de corte: se avisa, sin que el error se escape.
        Miembro(frm, "txtPeriodo").Text = "5"
        SinAvisos(Sub() Llamar(frm, "iniciarComprobacion"))
        ' Al guardarlo, el código va a la base de la empresa con el nombre que le da el programa.
        PruebasBd.Sql("CREATE DATABASE IF NOT EXISTS " & Usuario & "_god_emp9101")
        PruebasBd.Sql("CREATE OR REPLACE TABLE " & Usuario & "_god_emp9101.modelo303 (ejercicio INT, periodo VARCHAR(150), csv VARCHAR(150))")
        PruebasBd.Sql("INSERT INTO " & Usuario & "_god_emp9101.modelo303 VALUES (2025, '1T', '')")
        Assert.Equal(1, Llamar(frm, "GuardarCsvModelo", 9101, 303, 2025, "1T", "ABCD1234"))
    End Sub
End Class
