Imports System.Reflection

' Members declared in several modules: each caller reaches the one its job needs. The program's
' modules are Friend, so they are called by name. The databases are this class's own, on MariaDB.
Public Class ClashesTests
    Implements IDisposable
    ' The program's database names as they were before this class pointed them at its own.
    Private ReadOnly globales As New GlobalesPrevias

    Public Sub Dispose() Implements IDisposable.Dispose
        globales.Devolver()
    End Sub

    Private Shared Function Sql(bd As String, texto As String) As DataTable
        Return DirectCast(Llamar("modConexionServer", "consultar", texto, bd), DataTable)
    End Function

    ''' <summary>
    ''' Connects as the program does (base_app's control row, then conectar) and points the common
    ''' and company databases at this class's own, made anew with the tables that the job reads.
    ''' </summary>
    Private Sub Preparar(ParamArray tablas() As String)
        ConectarBaseApp()
        Llamar("modConexionServer", "conectar")
        globales.Poner("modConexionServer", "USUARIOSERVIDOR", "clashes")
        globales.Poner("modConexionServer", "bdComunServer", "clashes_god_comun")
        globales.Poner("modConexionServer", "bdEmpresaServer", "clashes_god_emp")
        For Each bd In {"clashes_god_comun", "clashes_god_emp"}
            Llamar("modConexionServer", "execSql", "DROP DATABASE IF EXISTS " & bd, "")
            Llamar("modConexionServer", "execSql", "CREATE DATABASE " & bd & " CHARACTER SET utf8mb4", "")
        Next
        For Each t In tablas
            Llamar("modConexionServer", "execSql", "CREATE TABLE " & t, If(t.StartsWith("empresa_"), "clashes_god_comun", "clashes_god_emp"))
        Next
    End Sub

    <Fact>
    Public Sub ProductoDeUnDocumentoDeClienteVaAAlmacen()
        Preparar("alm_productos (id INT AUTO_INCREMENT PRIMARY KEY, referencia VARCHAR(50), concepto VARCHAR(200), detalle TEXT, precio VARCHAR(20), tipoiva VARCHAR(20), tiporetencion VARCHAR(20), tipo VARCHAR(20), unidad VARCHAR(20), papelera TINYINT DEFAULT 0)")
        ' What frmEditarCuota saves on a new line: reference, concept, price and VAT type of the line.
        Llamar("modAlmacen", "guardarProducto", "C-10", "Cuota de mantenimiento", "", "12.50", "General", "", Date.Today, "Servicio", "Uds.")
        Dim filas = Sql("clashes_god_emp", "SELECT referencia, concepto, precio, tipoiva, tipo, unidad FROM alm_productos")
        Assert.Equal(1, filas.Rows.Count)
        Assert.Equal({"C-10", "Cuota de mantenimiento", "12.50", "General", "Servicio", "Uds."}, filas.Rows(0).ItemArray.Select(Function(v) v.ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub PdfDeFacturaSaleDeSuPropioInforme()
        Preparar("empresa_actividades (id INT PRIMARY KEY, digitosNumFactura INT, seriefactura VARCHAR(10))",
                 "ing_clientes (id INT PRIMARY KEY, nombre VARCHAR(50), apellido1 VARCHAR(50), apellido2 VARCHAR(50), cif VARCHAR(20), via VARCHAR(10), direccion VARCHAR(50), numero VARCHAR(10), escalera VARCHAR(10), piso VARCHAR(10), puerta VARCHAR(10), codigopostal VARCHAR(10), poblacion VARCHAR(50), provincia VARCHAR(50), pais VARCHAR(50), ruta VARCHAR(20), iban VARCHAR(34))",
                 "ing_facturas (id INT PRIMARY KEY, numero VARCHAR(10), serie VARCHAR(10), fecha DATE, idcliente INT, idactividad INT, recargo TINYINT, origen VARCHAR(20), obra VARCHAR(50), kms VARCHAR(10), formapago VARCHAR(20), numpagos INT, pago1 INT, pago2 INT, pago3 INT, pago4 INT, total DECIMAL(12,2), exencionIva VARCHAR(100), imprimircuentaempresa TINYINT)",
                 "ing_facturaspartidas (id INT PRIMARY KEY, idfactura INT, orden INT, concepto VARCHAR(200), cantidad DECIMAL(12,2), precio DECIMAL(12,2), subtotal DECIMAL(12,2), dto DECIMAL(12,2), total DECIMAL(12,2), iva DECIMAL(5,2), cuotaiva DECIMAL(12,2), retencion DECIMAL(5,2), cuotaretencion DECIMAL(12,2))")
        Llamar("modConexionServer", "execSql", "INSERT INTO empresa_actividades VALUES (3, 4, '')", "clashes_god_comun")
        Llamar("modConexionServer", "execSql", "INSERT INTO ing_clientes VALUES (7, 'Ana', 'Núñez', '', '12345678Z', 'C/', 'Mayor', '5', '', '', '', '28001', 'Madrid', 'Madrid', 'ESPAÑA', '', '')", "clashes_god_emp")
        Llamar("modConexionServer", "execSql", "INSERT INTO ing_facturas VALUES (11, '42', 'A', '2024-03-15', 7, 3, 0, 'ingresos', '', '', 'CONTADO', 0, 0, 0, 0, 0, 121, NULL, 0)", "clashes_god_emp")
        Llamar("modConexionServer", "execSql", "INSERT INTO ing_facturaspartidas VALUES (1, 11, 1, 'Revisión de caldera', 1, 100, 100, 0, 100, 21, 21, 0, 0)", "clashes_god_emp")
        Dim empresa As New DataTable
        For Each c In "id,nombre,apellido1,apellido2,cif,via,direccion,numero,escalera,piso,puerta,codigopostal,poblacion,provincia,pais,telefono,telefono2,fax,email,provinciaregistro,tomo,libro,seccion,folio,hoja,inscripcion,fecharegistro,reg_industrial,modeloFactura,fechaVerifactu,escificacionfactura".Split(","c)
            empresa.Columns.Add(c)
        Next
        Dim fila = empresa.Rows.Add(Enumerable.Repeat(Of Object)("", empresa.Columns.Count).ToArray())
        fila("id") = "1" : fila("nombre") = "Talleres Ñandú SL" : fila("cif") = "B12345678"
        fila("fecharegistro") = DBNull.Value : fila("fechaVerifactu") = DBNull.Value
        Dim ruta = Path.Combine(Path.GetTempPath(), "ElreLix.Tests." & Guid.NewGuid().ToString("N") & ".pdf")

        ' What frmEditarFactura saves: the invoice, its path, "Guardar", no delivery-note titles, the company.
        Llamar("modIngresos", "facturaPdf", 11, ruta, "Guardar", False, fila)

        Dim texto = ProgramaTests.TextoPdf(ruta)
        File.Delete(ruta)
        Assert.Contains("rptFactura.rpt", texto)
        Assert.Contains("prmNumero = 0042A", texto)
        Assert.Contains("prmNombreCliente = Ana Núñez", texto)
        Assert.Contains("Revisión de caldera", texto)
    End Sub

    <Fact>
    Public Sub CifradoDeAutocheckinSeDescifra()
        ' The one-argument form that frmEnviarAutochekin calls, and its decryptor.
        Dim cifrado = CStr(Llamar("modFunciones_comunes", "EncryptString", "reserva 1234 · ñ"))
        Assert.NotEqual("reserva 1234 · ñ", cifrado)
        Assert.Equal("reserva 1234 · ñ", Llamar("modFunciones_comunes", "DecryptString", cifrado))
    End Sub
End Class
