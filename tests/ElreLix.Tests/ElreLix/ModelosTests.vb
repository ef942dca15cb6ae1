' Tests the program's tax-return forms against MariaDB. empresaDelPrograma builds a company's
' databases through the program's own schema routines and sets the active-company globals; other
' tests create only the tables they read. Each test inserts accounting rows, creates the form from
' PruebasBd.Programa by reflection, sets the year it reads where there is one, and runs its load
' method before checking the summary boxes or the declaration's casillas. Many tests then have the
' form's module write the filing through generar, which reads the file back so fixed-position
' substrings can be compared.
Imports System.Reflection
Imports MySql.Data.MySqlClient

' Las pruebas comparten las variables globales del programa (base_app, la conexión, la empresa activa): de una en una.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Cada modelo lo calcula su propio formulario desde los datos de una empresa en MariaDB, y el
' módulo del modelo escribe con él su fichero de presentación.
Public Class ModelosTests

    ''' <summary>
    ''' The callback gets a fresh temp file path and must return True. The file is read as
    ''' ISO-8859-1, one byte per character, so an Ñ or Ú takes one position and Substring offsets
    ''' match byte offsets in the fixed-width records.
    ''' </summary>
    Private Shared Function generar(f As Func(Of String, Boolean)) As String
        Dim ruta = Path.GetTempFileName()
        Assert.True(f(ruta))
        Dim texto = File.ReadAllText(ruta, Text.Encoding.GetEncoding("ISO-8859-1"))
        File.Delete(ruta)
        Return texto
    End Function

    ' Bases común y de empresa creadas por el programa, con la empresa activa «id» abierta (RWEMPRESA),
    ' su contacto de obligaciones y su cuenta bancaria.
    Private Shared Sub empresaDelPrograma(nombre As String, id As Integer)
        PruebasBd.Empresa(nombre)
        ' comun does not depend on nombre, so every test shares one common database, while each
        ' company name gets its own company database.
        Dim comun = PruebasBd.Usuario & "_god_comun", bd = PruebasBd.Usuario & "_god_emp_pruebas_" & nombre
        cargarOperacionesFiscales()
        Llamar("modConexionServer", "conectar")
        Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", bd, 0.0, Nothing, True)
        Fijar("modConexionServer", "bdEmpresaServer", bd)
        Fijar("modComunes", "IDEMPRESAACTIVA", id)
        ' This id's rows are deleted before the explicit-id inserts, because the common database
        ' is shared and would otherwise keep copies from earlier runs or tests.
        For Each orden In {"DELETE FROM " & comun & ".empresas WHERE id=" & id, "DELETE FROM " & comun & ".empresa_obligaciones WHERE idempresa=" & id, "DELETE FROM " & comun & ".cuentasbancarias WHERE idempresa=" & id,
                           "INSERT INTO " & comun & ".empresas (id, cif, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, telefono) VALUES (" & id & ", 'B12345678', 'Talleres Ñandú SL', '', '', 'CL', 'Mayor', '1', '', '', '', '28001', 'Madrid', 'Madrid', '910000000')",
                           "INSERT INTO " & comun & ".empresa_obligaciones (idempresa, nombreContacto, apellido1Contacto, apellido2Contacto, telefono_contacto, email_contacto) VALUES (" & id & ", 'Ana', 'Pérez', 'Gil', '600111222', '')",
                           "INSERT INTO " & comun & ".cuentasbancarias (idempresa, cuentabanco, pordefecto) VALUES (" & id & ", 'ES9121000418450200051332', 1)"}
            PruebasBd.Sql(orden)
        Next
        ' RWEMPRESA is read back through the program's own consultar from the row just inserted,
        ' so it has exactly the empresas columns. A test that needs another table's column
        ' re-reads it with a join.
        Fijar("modComunes", "RWEMPRESA", DirectCast(Llamar("modConexionServer", "consultar", "SELECT * FROM empresas WHERE id=" & id, comun), DataTable).Rows(0))
    End Sub

    ' El ejercicio en el selector del contenedor (instancia por defecto de My.Forms) que leen los modelos.
    Private Shared Sub ejercicio(contenedor As String, valor As Integer)
        ' My.Forms is non-public in the program, so it and the container's property are both
        ' reached by reflection before the year is written into udEjercicio.
        Dim formularios = PruebasBd.Programa.GetType("ElreLix.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        DirectCast(Miembro(formularios.GetType().GetProperty(contenedor).GetValue(formularios), "udEjercicio"), Windows.Forms.NumericUpDown).Value = valor
    End Sub

    ' Alquileres de 2026 con retención del 19 %: dos arrendadores en el primer trimestre (1000 y
    ' 500), el primero otra vez en mayo (1000), y una compra sin el modelo 115.
    Private Shared Sub arrendamientos()
        empresaDelPrograma("m115", 115)
        ' Subcuenta 62100000 carries each rent as a basecalculo row with ret 19, and 47510000
        ' carries the matching withholding (-190, -95, -190). The 700 on 60000000 is tagged only
        ' '303'. Only provider 1 has a local, with a referencia catastral, for company 115.
        For Each orden In {"INSERT INTO gast_proveedores (id, cif, nombre, apellido1, apellido2, codigopostal) VALUES (1, '11111111H', 'Luis', 'Sanz', 'Mora', '28002'), (2, 'B87654321', 'Inmuebles SL', '', '', '08001')",
                           "DELETE FROM " & PruebasBd.Usuario & "_god_comun.empresa_locales WHERE idempresa=115",
                           "INSERT INTO " & PruebasBd.Usuario & "_god_comun.empresa_locales (idempresa, idArrendador, referenciaCatastral, via, direccion, numero, poblacion, codigopostal) VALUES (115, 1, '1234567AB1234C0001XY', 'CL', 'Mayor', '1', 'Madrid', '28001')",
                           "INSERT INTO cont_subcuentas (id, subcuenta) VALUES (1, '62100000'), (2, '47510000'), (3, '60000000')",
                           "INSERT INTO cont_asientos (id, fecha, origen, idsujeto) VALUES (1, '2026-02-01', 'Fact. Recibida', 1), (2, '2026-03-01', 'Fact. Recibida', 2), (3, '2026-05-01', 'Fact. Recibida', 1), (4, '2026-03-10', 'Fact. Recibida', 2)",
                           "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, ret, basecalculo, modelos) VALUES (1, 1, 1000, 19, 1, '115'), (1, 2, -190, 0, 0, '115'), (2, 1, 500, 19, 1, '115'), (2, 2, -95, 0, 0, '115'), " &
                           "(3, 1, 1000, 19, 1, '115'), (3, 2, -190, 0, 0, '115'), (4, 3, 700, 0, 1, '303')"}
            PruebasBd.Sql(orden)
        Next
        ejercicio("frmMod115_180", 2026)
    End Sub

    <Fact>
    Public Sub Modelo180DesdeSuFormulario()
        arrendamientos()
        ' frm is typed Object, so the Miembro(...).Text reads below are late-bound.
        Dim frm As Object = Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmMod180"))
        Llamar(frm, "cargarDatos")
        ' Annual totals: two arrendadores, base 1000 + 500 + 1000 = 2500, and retentions 190 + 95
        ' + 190 = 475. The March purchase of 700 is not a 115 apunte and stays out.
        Assert.Equal({"2", FormatNumber(2500), FormatNumber(475)}, {"txtCasilla01", "txtCasilla02", "txtCasilla03"}.Select(Function(c) CStr(Miembro(frm, c).Text)).ToArray())
        Dim f = generar(Function(r) CBool(Llamar("modModelo180", "presentacionTelematica", Miembro(frm, "rwEmpresa"), "2026", Miembro(frm, "tbRetenciones"), r)))
        frm.Dispose()
        ' 750 characters make three 250-character records: the declarant, then one per arrendador.
        Assert.Equal(750, f.Length)
        Assert.Equal("11802026B12345678TALLERES ÑANDÚ SL", f.Substring(0, 34))
        ' Amounts are in cents, zero-padded, with no separator. The count 2 takes nine digits,
        ' base 2500.00 becomes 000000000250000, and retentions 475.00 become 000000000047500.
        Assert.Equal("000000002" & "000000000250000" & "000000000047500", f.Substring(135, 39))
        Dim r2 = f.Substring(250, 250)
        ' The first detail record belongs to provider 1. It opens like the header with 2 in place
        ' of 1, followed by the declarant's NIF and then the arrendador's.
        Assert.Equal("21802026B1234567811111111H", r2.Substring(0, 26))
        ' A person's name is expected upper-cased, with the surnames first.
        Assert.Equal("SANZ MORA LUIS", r2.Substring(35, 40).Trim)
        ' Only provider 1's two rents count here: base 1000 + 1000 = 2000.00 as 000000000200000,
        ' rate 19.00 as 1900, and retention 190 + 190 = 380.00 as 000000000038000.
        Assert.Equal("281" & "000000000200000" & "1900" & "000000000038000", r2.Substring(75, 37))
        ' The referencia catastral comes from the empresa_locales row that names provider 1 as
        ' idArrendador.
        Assert.Equal("1234567AB1234C0001XY", r2.Substring(117, 20))
    End Sub

    ' El primer arrendador con un segundo local de la empresa y su alquiler de mayo al 15 %: cada
    ' apunte cuenta una vez y cada base retiene a su tipo (1000 al 19 %, 1000 al 15 % y 500 al 19 %).
    <Fact>
    Public Sub Modelo180ConDosLocalesYDosTiposDelMismoArrendador()
        arrendamientos()
        ' Provider 1 now has two locales, so a lookup repeated per local would count his rents
        ' twice. The May base row also moves to 15 %, while its 47510000 apunte stays at -190.
        For Each orden In {"INSERT INTO " & PruebasBd.Usuario & "_god_comun.empresa_locales (idempresa, idArrendador, referenciaCatastral, via, direccion, numero, poblacion, codigopostal) VALUES (115, 1, '7654321AB1234C0001XY', 'CL', 'Mayor', '3', 'Madrid', '28001')",
                           "UPDATE cont_apuntes SET ret=15 WHERE idasiento=3 AND basecalculo=1"}
            PruebasBd.Sql(orden)
        Next
        Dim frm As Object = Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmMod180"))
        Llamar(frm, "cargarDatos")
        ' Base stays at 2500, so no apunte counts twice. Retentions are 1000 × 19 % + 1000 × 15 %
        ' + 500 × 19 % = 190 + 150 + 95 = 435. The 47510000 apuntes still total 475, so the figure
        ' must come from each base at its own rate.
        Assert.Equal({"2", FormatNumber(2500), FormatNumber(435)}, {"txtCasilla01", "txtCasilla02", "txtCasilla03"}.Select(Function(c) CStr(Miembro(frm, c).Text)).ToArray())
        frm.Dispose()
    End Sub

    ' Nóminas de 2026 de un trabajador (3800 con 480 retenidos) y de otro sin retribución, y la
    ' factura de un profesional al 21 % de IVA con el 7 % de retención (tipo de operación 17).
    <Fact>
    Public Sub Modelo190DesdeSuFormulario()
        empresaDelPrograma("m190", 190)
        ' Worker 2's only apunte is 100 on 64200000, not on 64000000, and he is not counted as a
        ' perceptor. The professional's 7 % of 1000 is the -70 on 47510000.
        For Each orden In {"INSERT INTO rrhh_obreros (id, cif, nombre, apellido1, apellido2, codigopostal, fechanacimiento) VALUES (1, '11111111H', 'Luis', 'Sanz', 'Mora', '28002', '1980-05-01'), (2, '33333333P', 'Sin', 'Cobro', '', '46001', NULL)",
                           "INSERT INTO gast_proveedores (id, cif, nombre, apellido1, apellido2, codigopostal) VALUES (1, 'B87654321', 'Asesores SL', '', '', '46002')",
                           "INSERT INTO cont_subcuentas (id, subcuenta) VALUES (1, '64000000'), (2, '47510000'), (3, '64200000'), (4, '62300000')",
                           "INSERT INTO cont_asientos (id, fecha, origen, idsujeto) VALUES (1, '2026-01-31', 'Nomina', 1), (2, '2026-02-28', 'Nomina', 1), (3, '2026-02-28', 'Nomina', 2), (4, '2026-03-15', 'Fact. Recibida', 1)",
                           "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, ret, idtipooperacion, modelos) VALUES (1, 1, 2000, 0, 0, 0, ''), (1, 2, -300, 0, 0, 0, ''), (2, 1, 1800, 0, 0, 0, ''), (2, 2, -180, 0, 0, 0, ''), (3, 3, 100, 0, 0, 0, ''), " &
                           "(4, 4, 1000, 21, 7, 17, '111'), (4, 2, -70, 0, 0, 0, '111')"}
            PruebasBd.Sql(orden)
        Next
        ejercicio("frmMod111_190", 2026)
        Dim frm As Object = Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmMod190"))
        Llamar(frm, "cargarDatos")
        ' Two perceptors: worker 1 and the professional. Base is 3800 + 1210 = 5010, where 1210 is
        ' the 1000 invoice plus its 21 % IVA. Retentions are 480 + 70 = 550.
        Assert.Equal({"2", FormatNumber(5010), FormatNumber(550)}, {"txtCasilla01", "txtCasilla02", "txtCasilla03"}.Select(Function(c) CStr(Miembro(frm, c).Text)).ToArray())
        Dim f = generar(Function(r) CBool(Llamar("modModelo190", "presentacionTelematica", Miembro(frm, "rwEmpresa"), "2026", Miembro(frm, "tbRetenciones"), r)))
        frm.Dispose()
        ' Three 500-character records: the declarant, worker 1 and the professional.
        Assert.Equal(1500, f.Length)
        ' Header amounts in cents: count 2, a blank, base 501000 (5010.00) and retentions 55000
        ' (550.00).
        Assert.Equal("000000002 000000000501000000000000055000", f.Substring(135, 40))
        ' Worker 1's record begins at 500. The 28 at 575 matches the start of his postal code
        ' 28002, followed by 3800.00 and 480.00 in cents. The professional's 46 likewise matches
        ' 46002.
        Assert.Equal("28A   000000000380000000000000048000", f.Substring(500 + 75, 36))
        ' The year of fechanacimiento 1980-05-01.
        Assert.Equal("1980", f.Substring(500 + 162, 4))
        ' Base con su IVA, clave H y subclave 03 por retener menos del 15 %.
        Assert.Equal("46H03 000000000121000000000000007000", f.Substring(1000 + 75, 36))
    End Sub

    ' Compras de 2026 a un proveedor (1000 y 2000 con el 21 % de IVA), una venta de 3000 con IVA
    ' y recargo a un cliente, y otra a un cliente que no llega al mínimo de 3005,06.
    <Fact>
    Public Sub Modelo347DesdeSuFormulario()
        empresaDelPrograma("m347", 347)
        ' Purchases from provider 1: 1000 + 210 = 1210 in February and 2000 + 420 = 2420 in
        ' November. Sales: 3000 with 21 % IVA and 5.2 % recargo, 3000 + 630 + 156 = 3786, and 1000
        ' + 210 = 1210 to the second client.
        For Each orden In {"INSERT INTO gast_proveedores (id, cif, nombre, apellido1, apellido2, codigopostal) VALUES (1, 'B87654321', 'Proveedora SA', '', '', '41001')",
                           "INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2, codigopostal) VALUES (11, '44444444A', 'Juan', 'Gil', '', '08001'), (12, '55555555K', 'Poco', '', '', '08002')",
                           "INSERT INTO cont_subcuentas (id, subcuenta) VALUES (1, '60000000'), (2, '70000000')",
                           "INSERT INTO cont_asientos (id, fecha, origen, idsujeto) VALUES (1, '2026-02-01', 'Fact. Recibida', 1), (2, '2026-11-01', 'Fact. Recibida', 1), (3, '2026-05-01', 'Fact. Expedida', 11), (4, '2026-05-02', 'Fact. Expedida', 12)",
                           "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, re, ret, basecalculo, idtipooperacion, modelos) VALUES (1, 1, 1000, 21, 0, 0, 1, 10, '303,347'), (2, 1, 2000, 21, 0, 0, 1, 10, '303,347'), " &
                           "(3, 2, -3000, 21, 5.2, 0, 1, 1, '303,347'), (4, 2, -1000, 21, 0, 0, 1, 1, '303,347')"}
            PruebasBd.Sql(orden)
        Next
        Dim frm As Object = Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmMod347"))
        DirectCast(Miembro(frm, "udEjercicio"), Windows.Forms.NumericUpDown).Value = 2026
        Llamar(frm, "cargarDatos")
        ' Two declared parties, totalling 3630 + 3786 = 7416. The 1210 sale is left out because it
        ' is under the minimum.
        Assert.Equal({"2", FormatNumber(7416)}, {"txtCasilla01", "txtCasilla02"}.Select(Function(c) CStr(Miembro(frm, c).Text)).ToArray())
        Dim f = generar(Function(r) CBool(Llamar("modModelo347", "presentacionTelematica", Miembro(frm, "rwEmpresa"), "2026", Miembro(frm, "tbModelo"), r)))
        frm.Dispose()
        Assert.Equal(1500, f.Length)
        Assert.Equal("000000002 000000000741600", f.Substring(135, 25))
        Dim r2 = f.Substring(500, 500), r3 = f.Substring(1000)
        Assert.Equal("2347", r2.Substring(0, 4))
        ' The provider's record: 41 matches the start of postal code 41001, followed by the annual
        ' 3630.00 in cents.
        Assert.Equal("D41   A 000000000363000", r2.Substring(75, 23))
        ' Quarterly amounts sit in 16-character slots 32 apart, starting at 135. The February
        ' 1210.00 is in the first slot, and the November 2420.00 is in the fourth, at 135 + 96.
        Assert.Equal(" 000000000121000", r2.Substring(135, 16))
        Assert.Equal(" 000000000242000", r2.Substring(135 + 96, 16))
        ' The client's record holds 3786.00 with IVA and recargo included, and the same figure in
        ' the second-quarter slot at 135 + 32, because the sale is dated in May.
        Assert.Equal("D08   B 000000000378600", r3.Substring(75, 23))
        Assert.Equal(" 000000000378600", r3.Substring(135 + 32, 16))
    End Sub

    ' Fichero de presentación de un modelo de frmModeloAeat (que avisa con MsgBox si no valida).
    Private Shared Function ficheroConAvisos(modulo As String, frm As Object) As String
        ' ok is set inside the sinAvisos callback and returned to generar, which asserts it is
        ' True. These modules take the path first and the form second.
        Return generar(Function(r)
                           Dim ok As Boolean
                           sinAvisos(Sub() ok = CBool(Llamar(modulo, "presentacionTelematica", r, frm)))
                           Return ok
                       End Function)
    End Function

    ' Liquidaciones de capital mobiliario de 2026 con su asiento: dos a un perceptor (clave A) y
    ' una a otro (clave B); una cuarta sin asiento queda fuera. Declarante sin naturaleza «S».
    <Fact>
    Public Sub Modelo193DesdeSuFormulario()
        empresaDelPrograma("m193", 193)
        Llamar("modCapitalMobiliario", "RcmAsegurarTablas")
        ' Perceptor 1 has two clave A liquidaciones, 600 and 400 at 19 %. Perceptor 2 has two
        ' clave B ones, but only liquidación 3 has a Capital Mobiliario asiento whose idorigen
        ' points at it.
        For Each orden In {"INSERT INTO rcm_perceptores (id, nif, nombre, apellido1, apellido2, provincia, codigoPostal) VALUES (1, '11111111H', 'Luis', 'Sanz', 'Mora', '28', ''), (2, '22222222J', 'Eva', 'Ruiz', '', '', '08001')",
                           "INSERT INTO rcm_liquidaciones (id, idperceptor, fecha, clave, naturaleza, importe, base, porcentaje, retencion) VALUES (1, 1, '2026-03-31', 'A', 1, 600, 600, 19, 114), (2, 1, '2026-06-30', 'A', 1, 400, 400, 19, 76), " &
                           "(3, 2, '2026-05-10', 'B', 3, 500.5, 500.5, 19, 95.1), (4, 2, '2026-07-01', 'B', 3, 300, 300, 19, 57)",
                           "INSERT INTO cont_asientos (id, fecha, origen, idorigen) VALUES (1, '2026-03-31', 'Capital Mobiliario', 1), (2, '2026-06-30', 'Capital Mobiliario', 2), (3, '2026-05-10', 'Capital Mobiliario', 3)",
                           "INSERT INTO rcm_modelo193 (ejercicio, numeroJustificante, naturalezaS, presentado) VALUES (2026, '1932026000001', 0, 0)"}
            PruebasBd.Sql(orden)
        Next
        Dim frm As Object = Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmMod193"))
        ' Ejercicio is a non-public field of the form, set directly.
        frm.GetType().GetField("Ejercicio", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, 2026)
        Llamar(frm, "cargarDatos")
        ' Base 600 + 400 + 500.5 = 1500.50 and retentions 114 + 76 + 95.1 = 285.10, in two
        ' records, one per perceptor.
        Assert.StartsWith("2 registros   ·   base 1.500,50 €   ·   retenciones 285,10 €", CStr(Miembro(frm, "lbTotales").Text))
        Dim carpeta = Path.Combine(Path.GetTempPath(), "m193")
        Directory.CreateDirectory(carpeta)
        sinAvisos(Sub() Llamar(frm, "GenerarFichero", carpeta))
        frm.Dispose()
        ' The file name is the declarant's NIF and the year. Records are split on CRLF with empty
        ' entries removed, so a trailing line break adds no fourth element.
        Dim f = File.ReadAllText(Path.Combine(carpeta, "B12345678_2026.193"), Text.Encoding.GetEncoding("ISO-8859-1")).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Directory.Delete(carpeta, True)
        Assert.Equal({500, 500, 500}, f.Select(Function(r) r.Length).ToArray())
        ' Unlike the 180, 190 and 347 files, the company name is expected here with its Ú written
        ' as U, while the Ñ stays.
        Assert.Equal("11932026B12345678TALLERES ÑANDU SL", f(0).Substring(0, 34))
        ' Nº de perceptores, base y retenciones totales, y retenciones de entidades (claves A y B, pago 1).
        Assert.Equal("000000002" & "000000000150050" & "000000000028510" & "000000000028510", f(0).Substring(135, 54))
        ' Perceptor 2's record comes before perceptor 1's. Each record opens with the header's
        ' first eight characters, 2 in place of 1, and carries the perceptor's NIF at 17.
        Assert.Equal("2193202622222222J", f(1).Substring(0, 8) & f(1).Substring(17, 9))
        Assert.Equal("2193202611111111H", f(2).Substring(0, 8) & f(2).Substring(17, 9))
        Assert.Equal("A01", f(2).Substring(91, 3))
        ' Perceptor 1's figures in cents, 13 digits each: 600 + 400 = 1000.00, three spaces and a
        ' zero field, the base 1000.00 again, rate 1900 for 19.00 %, and retention 114 + 76 =
        ' 190.00.
        Assert.Equal("0000000100000" & "   " & "0000000000000" & "0000000100000" & "1900" & "0000000019000", f(2).Substring(122, 59))
        ' Written as ddMMyyyy: 30062026 is 2026-06-30, the later of his two liquidaciones.
        Assert.Equal("30062026", f(2).Substring(330, 8))
    End Sub

    ' Un formulario del programa con sus cuadros rellenos.
    Private Shared Function formulario(nombre As String, valores As String) As Object
        Dim tipo = PruebasBd.Programa.GetType("ElreLix." & nombre)
        Dim frm = Activator.CreateInstance(tipo)
        ' valores holds name=value pairs separated by "|". Each name is found as a property of the
        ' form, and Text is set late-bound. Split("="c)(1) keeps only the text up to any second
        ' "=", so a value must not contain one. For example, "txtDesdeFecha=01/01" sets that box
        ' to 01/01.
        For Each par In valores.Split("|"c)
            Dim control = tipo.GetProperty(par.Split("="c)(0), BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frm)
            control.Text = par.Split("="c)(1)
        Next
        Return frm
    End Function

    <Fact>
    Public Sub Modelo115DelTrimestreDomiciliado()
        arrendamientos()
        Dim frm As Object = Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmModelo115"))
        ' 1T keeps the February and March rents, 1000 and 500, and leaves out the May one.
        Llamar(frm, "cargarDatos", "1T")
        Dim f = generar(Function(r) CBool(Llamar("modModelo115", "presentacionTelematica", r, frm)))
        frm.Dispose()
        Assert.StartsWith("<T1150" & "20261T0000><AUX>", f)
        ' p starts at the 11-character <T11501000> tag, which the next check skips.
        Dim p = f.Substring(f.IndexOf("<T11501000>"))
        ' After a two-character prefix and the NIF come the name padded to 60, 20 blanks, the
        ' period 20261T, and two perceptors in 15 digits. Then come 17-digit cents: base 1500.00,
        ' retentions 285.00, a zero field and 285.00 again. Last are 14 spaces and the IBAN padded
        ' to 34, for 228 characters in all.
        Assert.Equal(" U" & "B12345678" & "TALLERES ÑANDÚ SL".PadRight(60) & Space(20) & "20261T" & "000000000000002" & "00000000000150000" & "00000000000028500" & New String("0"c, 17) & "00000000000028500" &
                     Space(14) & "ES9121000418450200051332".PadRight(34), p.Substring(11, 228))
        Assert.EndsWith("</T11501000></T115020261T0000>", f)
    End Sub

    ' Autónomo en el segundo trimestre de 2026 (acumulado desde enero): ventas de 10000 con el 15 %
    ' retenido y de 5000, gastos de 3000, 400 ingresados en el primer trimestre y una venta de julio.
    <Fact>
    Public Sub Modelo130DelTrimestreDomiciliado()
        empresaDelPrograma("m130", 130)
        Dim comun = PruebasBd.Usuario & "_god_comun"
        ' The company becomes a person with NIF 11111111H and a single activity, 1301, in régimen
        ' GENERAL, which every asiento below refers to. The stored first quarter keeps 400 in
        ' casilla7.
        For Each orden In {"UPDATE " & comun & ".empresas SET cif='11111111H', nombre='Luis', apellido1='Sanz', apellido2='Mora' WHERE id=130",
                           "DELETE FROM " & comun & ".empresa_actividades WHERE idempresa=130",
                           "INSERT INTO " & comun & ".empresa_actividades (id, idempresa, regimen) VALUES (1301, 130, 'GENERAL')",
                           "INSERT INTO modelo130 (ejercicio, periodo, casilla1, casilla7) VALUES (2026, '1T', 4000, 400)",
                           "INSERT INTO cont_subcuentas (id, subcuenta) VALUES (1, '70000000'), (2, '60000000')",
                           "INSERT INTO cont_asientos (id, fecha, origen, idactividad) VALUES (1, '2026-02-10', 'Fact. Expedida', 1301), (2, '2026-05-10', 'Fact. Expedida', 1301), (3, '2026-03-01', 'Fact. Recibida', 1301), (4, '2026-07-01', 'Fact. Expedida', 1301)",
                           "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, ret) VALUES (1, 1, -10000, 15), (2, 1, -5000, 0), (3, 2, 3000, 0), (4, 1, -9999, 0)"}
            PruebasBd.Sql(orden)
        Next
        Dim frm As Object = Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmMod130"))
        DirectCast(Miembro(frm, "udEjercicio"), Windows.Forms.NumericUpDown).Value = 2026
        ' periodo is a non-public field; cargarModelo reads the quarter from it.
        frm.GetType().GetField("periodo", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, "2T")
        Llamar(frm, "cargarModelo")
        Dim f = generar(Function(r) CBool(Llamar("modModelo130", "presentacionTelematica", r, frm)))
        frm.Dispose()
        Dim p = f.Substring(f.IndexOf("<T13001000>"))
        ' [01] ingresos, [02] gastos, [03] rendimiento, [04] 20 %, [05] pagos anteriores, [06] retenciones, [07] resultado.
        Assert.Equal(" U11111111H" & "SANZ MORA".PadRight(60) & "LUIS".PadRight(20) & "20262T" & "00000000001500000" & "00000000000300000" & "00000000001200000" &
                     "00000000000240000" & "00000000000040000" & "00000000000150000" & "00000000000050000", p.Substring(11, 216))
        ' 11 skips the tag and 97 covers the prefix, NIF, names and period. Skipping 18 more
        ' amounts of 17 reaches the final 500.00, followed by 14 spaces and the 24-character IBAN.
        Assert.Equal("00000000000050000" & Space(14) & "ES9121000418450200051332", p.Substring(11 + 97 + 18 * 17, 55))
    End Sub

    ' Con 1000 de gastos, el signo menos con que empiezan unos ingresos negativos cuenta como 0 al
    ' soltar la tecla: rendimiento de -1000.
    <Fact>
    Public Sub Modelo130SoloConElSignoMenosEnUnaCasilla()
        Using frm = DirectCast(Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmMod130")), Windows.Forms.Form)
            Miembro(frm, "txtCasilla02").Text = "1000"
            Dim ingresos = DirectCast(Miembro(frm, "txtCasilla01"), Windows.Forms.TextBox)
            ingresos.Text = "-"
            ' OnKeyUp is protected on Control, so it is invoked by reflection to raise KeyUp as a
            ' real key release would. With "-" taken as 0, 0 − 1000 gives -1000.
            GetType(Windows.Forms.Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ingresos, {New Windows.Forms.KeyEventArgs(Windows.Forms.Keys.OemMinus)})
            Assert.Equal(FormatNumber(-1000), Miembro(frm, "txtCasilla03").Text)
        End Using
    End Sub

    ' Primer trimestre de 2026: ventas al 21 % y al 10 %, una compra al 21 %, dos nóminas y la
    ' factura de un profesional con retención (la venta de abril queda fuera).
    Private Shared Sub contabilidad()
        empresaDelPrograma("modelos", 303)
        ' Asiento 5 is tagged for both 111 and 303, so its 1000 base counts as deductible in the
        ' 303 and as a professional payment with 150 withheld in the 111. The April 9999 is
        ' outside 1T.
        For Each orden In {"INSERT INTO cont_subcuentas (id, subcuenta) VALUES (1, '70000000'), (2, '60000000'), (3, '64000000'), (4, '47510000'), (5, '62300000')",
                         "INSERT INTO cont_asientos (id, fecha, origen, idsujeto) VALUES (1, '2026-02-10', 'Fact. Expedida', 7), (2, '2026-03-05', 'Fact. Recibida', 8), (3, '2026-01-31', 'Nomina', 1), (4, '2026-02-28', 'Nomina', 2), (5, '2026-03-15', 'Fact. Recibida', 9), (6, '2026-04-02', 'Fact. Expedida', 7)",
                         "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, basecalculo, modelos) VALUES (1, 1, -1000, 21, 1, '303,347'), (1, 1, -500, 10, 1, '303'), (2, 2, 400, 21, 1, '303'), " &
                         "(3, 3, 2000, 0, 0, ''), (3, 4, -300, 0, 0, ''), (4, 3, 1800, 0, 0, ''), (4, 4, -180, 0, 0, ''), (5, 5, 1000, 21, 1, '111,303'), (5, 4, -150, 0, 0, '111'), (6, 1, -9999, 21, 1, '303')"}
            PruebasBd.Sql(orden)
        Next
    End Sub

    Private Shared Function casilla(d As Object, n As String) As Decimal
        ' Valor takes the casilla number as text, such as "07", and is found whether or not it is
        ' public. The result is converted to Decimal.
        Return CDec(d.GetType().GetMethod("Valor", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(d, {n}))
    End Function

    <Fact>
    Public Sub Modelo303DesdeSuFormulario()
        contabilidad()
        ejercicio("frmMod303_390", 2026)
        Dim frm As Object = Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmModelo303"))
        sinAvisos(Sub() Llamar(frm, "cargarDatos", "1T"))
        Dim d = Miembro(frm, "Declaracion")
        ' Accrued tax: 1000 at 21 % gives 210, and 500 at 10 % gives 50, for 260 in total.
        Assert.Equal(1000D, casilla(d, "07"))
        Assert.Equal(210D, casilla(d, "09"))
        Assert.Equal(50D, casilla(d, "06"))
        ' Compras de 400 y 1000 al 21 %: 294 deducibles; 260 - 294 = -34 a compensar.
        Assert.Equal(1400D, casilla(d, "28"))
        Assert.Equal(-34D, casilla(d, "71"))
        Dim f = ficheroConAvisos("modModelo303", frm)
        frm.Dispose()
        Assert.StartsWith("<T303020261T0000><AUX>", f)
        Assert.EndsWith("</T303020261T0000>", f)
        ' 1009 characters run from the 11-character opening tag through the 12-character closing
        ' tag at 997.
        Dim p1 = f.Substring(f.IndexOf("<T30301000>"), 1009)
        ' The NIF starts at 12, and the company name is expected with its Ú written as U.
        Assert.Equal("CB12345678TALLERES ÑANDU SL ", p1.Substring(12, 28))
        ' [07] base, [08] tipo y [09] cuota del 21 %, desde la posición 216.
        Assert.Equal("00000000000100000" & "02100" & "00000000000021000", p1.Substring(215, 39))
        Assert.Equal("</T30301000>", p1.Substring(997))
    End Sub

    ' Una empresa con el SII: el asiento de una factura recibida del 303 va solo a su envío al
    ' guardarse; sin proveedor vinculado a la subcuenta queda anotado por qué no se envió.
    <Fact>
    Public Sub AsientoDeFacturaRecibidaVaSoloAlSii()
        empresaDelPrograma("sii", 304)
        For Each orden In {"UPDATE " & PruebasBd.Usuario & "_god_comun.empresa_obligaciones SET sii=1 WHERE idempresa=304",
                           "INSERT INTO cont_subcuentas (id, subcuenta) VALUES (1, '60000000')",
                           "INSERT INTO cont_asientos (id, fecha, origen) VALUES (1, '2026-03-05', 'Fact. Recibida')",
                           "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, basecalculo, modelos) VALUES (1, 1, 400, 21, 1, '303')"}
            PruebasBd.Sql(orden)
        Next
        ' The row from empresaDelPrograma comes from empresas alone. This re-read joins
        ' empresa_obligaciones so RWEMPRESA also carries the sii flag just set.
        Fijar("modComunes", "RWEMPRESA", DirectCast(Llamar("modConexionServer", "consultar", "SELECT empresas.*, empresa_obligaciones.sii FROM empresas LEFT JOIN empresa_obligaciones ON empresas.id=empresa_obligaciones.idempresa WHERE empresas.id=304", PruebasBd.Usuario & "_god_comun"), DataTable).Rows(0))
        Llamar("modSiiAutomatico", "Encolar", 1)
        Dim motivo = ""
        ' error_sii is polled up to 50 times at 100 ms, about five seconds, so the test still
        ' passes if the reason is written some time after Encolar returns. The loop stops as soon
        ' as the reason is non-empty.
        For i = 1 To 50
            Threading.Thread.Sleep(100)
            motivo = DirectCast(Llamar("modConexionServer", "consultar", "SELECT error_sii FROM cont_asientos WHERE id=1", Miembro("modConexionServer", "bdEmpresaServer")), DataTable).Rows(0)(0).ToString
            If motivo <> "" Then Exit For
        Next
        ' The asiento has no idsujeto, and no provider is linked to subcuenta 60000000.
        Assert.StartsWith("No enviada: el proveedor no tiene NIF", motivo)
    End Sub

    <Fact>
    Public Sub Modelo111DesdeSuFormulario()
        contabilidad()
        ejercicio("frmMod111_190", 2026)
        Dim frm As Object = Activator.CreateInstance(PruebasBd.Programa.GetType("ElreLix.frmModelo111"))
        sinAvisos(Sub() Llamar(frm, "cargarDatos", "1T"))
        Dim d = Miembro(frm, "Declaracion")
        ' Workers: 2 perceptors, 3800 paid and 480 withheld. Professionals: 1, base 1000 without
        ' its IVA, 150 withheld. Casilla 30 is 480 + 150 = 630.
        Assert.Equal({2D, 3800D, 480D, 1D, 1000D, 150D, 630D}, {"01", "02", "03", "07", "08", "09", "30"}.Select(Function(n) casilla(d, n)).ToArray())
        Dim f = ficheroConAvisos("modModelo111", frm)
        frm.Dispose()
        Assert.StartsWith("<T111020261T0000><AUX>", f)
        Assert.EndsWith("</T11101000></T111020261T0000>", f)
        ' [01] perceptores, [02] base y [03] retenciones de los rendimientos del trabajo.
        Assert.Equal("<T11101000> IB12345678" & "TALLERES ÑANDU SL".PadRight(80) & "20261T" & "00000002" & "00000000000380000" & "00000000000048000", f.Substring(f.IndexOf("<T11101000>"), 150))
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
        Dim operaciones = PruebasBd.Usuario & "_god_comun.operaciones_fiscales"
        ' op only builds a subquery string. It runs when the INSERT that embeds it executes, after
        ' cargarOperacionesFiscales has loaded the table, so each apunte gets the id the loaded
        ' table holds.
        Dim op = Function(d As String, o As String) "(SELECT id FROM " & operaciones & " WHERE descripcion='" & d & "' AND origen='" & o & "' LIMIT 1)"
        cargarOperacionesFiscales()
        ' Bare tables are created here instead of the program's schema. The client and the
        ' provider both have id 1, each in its own table.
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
        ' Two operators, even though both have id 1. Total is 1200 + 800.5 + 3000 = 5000.5, with
        ' the May 999 left out.
        Assert.Equal("2", control("txtCasilla01").Text)
        Assert.Equal(5000.5D, CDec(control("txtCasilla02").Text))

        Dim t As New DataTable
        For Each c In {"cif", "nombre", "apellido1", "apellido2", "telefonoOblicaciones", "nombreObligaciones", "apellido1Obligaciones", "apellido2Obligaciones"}
            t.Columns.Add(c)
        Next
        ' RWEMPRESA is reached here as a public field of modComunes and replaced by a hand-built
        ' row with only these eight columns, named as they stand.
        PruebasBd.Programa.GetType("ElreLix.modComunes").GetField("RWEMPRESA").SetValue(Nothing, t.Rows.Add("B12345678", "Talleres Ñandú SL", "", "", "600111222", "Ana", "Pérez", "Gil"))
        Dim f = generar(Function(r) CBool(Llamar("modModelo349", "presentacionTelematica", r, frm)))
        frm.Dispose()
        Assert.Equal(1500, f.Length)
        Assert.Equal("13492026B12345678TALLERES ÑANDÚ SL", f.Substring(0, 34))
        ' Header: period 1T, count 2, and 5000.50 in cents.
        Assert.Equal("1T" & "000000002" & "000000000500050", f.Substring(135, 26))
        Assert.Equal("23492026B12345678", f.Substring(500, 17))
        Assert.Equal("DE987654321", f.Substring(575, 17).Trim)
        ' The provider's record comes first, at 500, and the client's second, at 1000. Offset 132
        ' of each holds a key letter and a 13-digit amount in cents: 3000.00, then 1200 + 800.50 =
        ' 2000.50.
        Assert.Equal("A" & "0000000300000", f.Substring(632, 14))
        Assert.Equal("FR12345678901", f.Substring(1075, 17).Trim)
        Assert.Equal("E" & "0000000200050", f.Substring(1132, 14))
    End Sub

    ' Balance de situación de un ejercicio con caja, capital, proveedores, un gasto, un ingreso y
    ' una cuenta que ningún apartado recoge: activo y pasivo suman lo mismo.
    <Fact>
    Public Sub BalanceDeSituacionCuadraConLasCuentasSinClasificar()
        ' The Cierre asiento moves the 1500 back out of 57200000, yet 1500 is still expected in
        ' banks, so that entry is not counted. 99900000 has no cont_cuentas row.
        BalanceDeSituacion("balance", {"INSERT INTO cont_cuentas VALUES ('572', 'Bancos'), ('100', 'Capital social'), ('400', 'Proveedores')",
                                       "INSERT INTO cont_subcuentas VALUES (1, '57200000'), (2, '99900000'), (3, '10000000'), (4, '40000001'), (5, '60000000'), (6, '70000000')",
                                       "INSERT INTO cont_asientos VALUES (1, '2026-03-01', 'Apertura', 0), (2, '2026-12-31', 'Cierre', 0)",
                                       "INSERT INTO cont_apuntes VALUES (1, 1, 1500), (1, 2, 100), (1, 3, -1000), (1, 4, -400), (1, 5, 200), (1, 6, -400), (2, 1, -1500)"},
                           Sub(control)
                               ' Activo: 1500 en bancos y 100 sin clasificar; pasivo: 1000 de capital, 400 de
                               ' proveedores y 200 de resultado (700 menos 600).
                               Assert.Equal(FormatNumber(1600), control("lbTotalActivo").Text)
                               ' The 200 result is the 400 credited to 70000000 less the 200
                               ' debited to 60000000, making 1000 + 400 + 200 = 1600.
                               Assert.Equal(FormatNumber(1600), control("lbTotalPasivo").Text)
                               Assert.Contains(DirectCast(control("lvListadoActivo"), Windows.Forms.ListView).Items.Cast(Of Windows.Forms.ListViewItem), Function(i) i.SubItems(1).Text.Contains("(99900000) Sin clasificar"))
                           End Sub)
    End Sub

    ' Inversión a corto plazo en una empresa del grupo (5303) con su deterioro (593, acreedor) y una
    ' cuenta con una asociada (5523) acreedora: el deterioro resta en el activo y la 5523 va solo al
    ' pasivo, así que activo y pasivo suman lo mismo.
    <Fact>
    Public Sub BalanceDeSituacionRestaElDeterioroDeInversionesDelGrupo()
        BalanceDeSituacion("balancegrupo", {"INSERT INTO cont_subcuentas VALUES (1, '57200000'), (2, '53030000'), (3, '59300000'), (4, '55230000'), (5, '10000000'), (6, '69800000')",
                                            "INSERT INTO cont_asientos VALUES (1, '2026-03-01', 'Apertura', 0)",
                                            "INSERT INTO cont_apuntes VALUES (1, 1, 800), (1, 2, 1000), (1, 3, -100), (1, 4, -300), (1, 5, -1500), (1, 6, 100)"},
                           Sub(control)
                               ' Activo: 800 en bancos y 900 de inversiones (1000 menos 100); pasivo: 1500 de capital,
                               ' 300 de la 5523 y -100 de resultado.
                               Assert.Equal({FormatNumber(1700), FormatNumber(1700)}, {control("lbTotalActivo").Text, control("lbTotalPasivo").Text})
                           End Sub)
    End Sub

    ' El balance de situación (frmInformBs) de 2026 de una empresa con sus propias tablas de cuentas,
    ' subcuentas, asientos y apuntes, con las filas dadas, listado en es-ES; comprobar lee sus controles.
    Private Shared Sub BalanceDeSituacion(empresa As String, datos As String(), comprobar As Action(Of Func(Of String, Object)))
        PruebasBd.Empresa(empresa)
        ' Bare tables with just these columns, so datos can insert whole rows without naming the
        ' columns.
        For Each orden In {"CREATE TABLE cont_cuentas (cuenta VARCHAR(3), descripcion VARCHAR(100))",
                           "CREATE TABLE cont_subcuentas (id INT PRIMARY KEY, subcuenta VARCHAR(15))",
                           "CREATE TABLE cont_asientos (id INT PRIMARY KEY, fecha DATE, origen VARCHAR(30), idactividad INT)",
                           "CREATE TABLE cont_apuntes (idasiento INT, idsubcuenta INT, importe DECIMAL(12,2))"}.Concat(datos)
            PruebasBd.Sql(orden)
        Next
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        ' es-ES is set on the current thread around the load and the checks, so FormatNumber in
        ' comprobar also formats under es-ES. The earlier culture is restored in Finally even if
        ' comprobar throws.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            ' Day and month go in the boxes and the year in the labels beside them, so 01/01 and
            ' 31/12 with /2026 cover the whole of 2026.
            Dim frm = formulario("frmInformBs", "txtDesdeFecha=01/01|lbDesdeEjercicio=/2026|txtHastaFecha=31/12|lbHastaEjercicio=/2026")
            frm.cargarListado()
            ' comprobar gets a lookup that returns any non-public instance property of the form by
            ' name, which is how the form's controls are reached.
            comprobar(Function(nombre As String) frm.GetType().GetProperty(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm))
            frm.Dispose()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ' Resumen anual del IVA sobre la base común y la de empresa que crea el propio programa, con
    ' una venta de 1000 al 21 %.
    <Fact>
    Public Sub Modelo390DelEjercicioYSuFichero()
        empresaDelPrograma("m390", 390)
        For Each orden In {"INSERT INTO cont_subcuentas (id, subcuenta) VALUES (1, '70000000')",
                           "INSERT INTO cont_asientos (id, fecha, origen, idsujeto) VALUES (1, '2026-02-10', 'Fact. Expedida', 7)",
                           "INSERT INTO cont_apuntes (idasiento, idsubcuenta, importe, iva, basecalculo, modelos, idtipooperacion) VALUES (1, 1, -1000, 21, 1, '303', 1)"}
            PruebasBd.Sql(orden)
        Next
        ejercicio("frmMod303_390", 2026)
        Dim tipo = PruebasBd.Programa.GetType("ElreLix.frmModelo390")
        Dim frm = Activator.CreateInstance(tipo)
        tipo.InvokeMember("cargarDatos", BindingFlags.InvokeMethod Or BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, frm, Nothing)
        ' casilla05 and casilla06 are fields holding the year's base 1000 and cuota 210, which is
        ' 21 % of 1000, compared against Double values.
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
