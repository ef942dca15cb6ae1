Imports OfficeOpenXml

' Documentos que el programa escribe (facturas en PDF por ElreLix.Informes.exe, contrato y diploma
' por el sustituto de Word) e importaciones de Excel, sobre bases común y de empresa creadas por el
' propio programa en MariaDB. Los módulos del programa son Friend: se llaman por su nombre.
Public Class DocumentosTests
    Implements IDisposable
    Private Const ID As Integer = 9151

    Private Shared Function Consultar(sql As String, Optional bd As String = Nothing) As DataTable
        Return DirectCast(Llamar("modConexionServer", "consultar", sql, If(bd, Miembro("modConexionServer", "bdEmpresaServer"))), DataTable)
    End Function

    Private Shared creada As Boolean
    ' Las globales del programa como estaban antes de la prueba, que Dispose devuelve.
    Private ReadOnly globales As New GlobalesPrevias

    Public Sub Dispose() Implements IDisposable.Dispose
        globales.Devolver()
    End Sub

    ' La empresa activa «ID», con su actividad y dos clientes, en bases creadas por el programa (una
    ' vez por clase); RWEMPRESA como la lee.
    Private Sub EmpresaDelPrograma()
        Dim comun = Usuario & "_god_comun", bd = Usuario & "_god_emp_pruebas_documentos"
        globales.Poner("modConexionServer", "bdEmpresaServer", Miembro("modConexionServer", "bdEmpresaServer"))
        If Not creada Then
            PruebasBd.Empresa("documentos")
            Llamar("modBaseServerComun", "actualizaBaseComunServer", 1.0)
            Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", bd, 0.0, Nothing, True)
            For Each orden In {"DELETE FROM " & comun & ".empresas WHERE id=" & ID, "DELETE FROM " & comun & ".empresa_actividades WHERE id=" & ID,
                               "INSERT INTO " & comun & ".empresas (id, cif, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email, provinciaregistro, reg_industrial, modeloFactura) " &
                               "VALUES (" & ID & ", 'B12345678', 'Extintores Ñandú SL', '', '', 'CL', 'Mayor', '1', '', '', '', '28001', 'Madrid', 'Madrid', 'ESPAÑA', '910000000', '', '', '', '', '', '')",
                               "INSERT INTO " & comun & ".empresa_actividades (id, idempresa, digitosNumFactura) VALUES (" & ID & ", " & ID & ", 4)",
                               "INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2) VALUES (101, '12345678Z', 'Ana', 'Núñez', 'Gil'), (102, 'B87654321', 'Hostal Peña', '', '')"}
                PruebasBd.Sql(orden)
            Next
            creada = True
        End If
        globales.Poner("modConexionServer", "bdEmpresaServer", bd)
        globales.Poner("modComunes", "IDEMPRESAACTIVA", ID)
        globales.Poner("modComunes", "RWEMPRESA", Consultar("SELECT * FROM empresas WHERE id=" & ID, comun).Rows(0))
    End Sub

    ' El texto de un .docx: el de sus párrafos, seguido.
    Private Shared Function TextoDocx(ruta As String) As String
        Dim zip = Activator.CreateInstance(Type.GetType("System.IO.Compression.ZipArchive, System.IO.Compression, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089", True), File.OpenRead(ruta))
        Dim xml As New Xml.XmlDocument
        xml.Load(CType(zip.GetEntry("word/document.xml").Open(), Stream))
        Return xml.InnerText
    End Function

    ' Un libro con las filas dadas desde la celda «desde» de su primera hoja.
    Private Shared Function Libro(desde As String, ParamArray filas As Object()()) As String
        Dim ruta = Path.Combine(Carpeta(), "libro.xlsx")
        Using paquete As New ExcelPackage(New FileInfo(ruta))
            paquete.Workbook.Worksheets.Add("Hoja1").Cells(desde).LoadFromArrays(filas)
            paquete.Save()
        End Using
        Return ruta
    End Function

    Private Shared Function Carpeta() As String
        Dim c = Path.Combine(Path.GetTempPath(), "ElreLix.DocumentosTests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(c)
        Return c
    End Function

    ' Requerimiento de la AEAT con soporte: cada factura emitida del programa sale a fact_emitida_N.pdf
    ' (descargarFacturaEmitida) y agruparPdf las une en un PDF.
    <Fact>
    Public Sub FacturasExportadasSeAgrupanEnUnPdfDeDosPaginas()
        EmpresaDelPrograma()
        PruebasBd.Sql("INSERT INTO ing_facturas (id, numero, serie, fecha, idcliente, idactividad, origen) VALUES (11, '42', '', '2026-03-15', 101, " & ID & ", 'ingresos'), (12, '43', '', '2026-03-16', 102, " & ID & ", 'ingresos')")
        PruebasBd.Sql("INSERT INTO ing_facturaspartidas (idfactura, orden, concepto, cantidad, precio, subtotal, total, iva, cuotaiva) VALUES (11, 1, 'Revisión de extintores', 1, 100, 100, 100, 21, 21), (12, 1, 'Recarga de polvo', 2, 30, 60, 60, 21, 12.6)")
        Dim c = Carpeta(), emitidas As New DataTable
        emitidas.Columns.Add("pdf", GetType(Boolean))
        emitidas.Columns.Add("idorigen", GetType(Integer))
        For registro = 0 To 1
            Assert.True(Llamar("modRequerimientoAeatEmitidas", "descargarFacturaEmitida", emitidas.Rows.Add(False, 11 + registro), Miembro("modComunes", "RWEMPRESA"), c, registro, 2026))
        Next
        Llamar("modFunciones_comunes", "agruparPdf", c, "fact_emitida", "facts_emitidas.pdf")

        Assert.Equal({"facts_emitidas.pdf"}, Directory.GetFiles(c).Select(AddressOf Path.GetFileName))
        Using pdf = UglyToad.PdfPig.PdfDocument.Open(Path.Combine(c, "facts_emitidas.pdf"))
            Dim paginas = pdf.GetPages().Select(Function(p) p.Text).ToList()
            Assert.Equal(2, paginas.Count)
            Assert.Contains("prmNumero = 0042  prmFecha = 15/03/2026  prmNombreCliente = Ana Núñez Gil", paginas(0))
            Assert.Contains("| Revisión de extintores |", paginas(0))
            Assert.Contains("prmNombreCliente = Hostal Peña", paginas(1))
            Assert.Contains("| Recarga de polvo |", paginas(1))
        End Using
        Directory.Delete(c, True)
    End Sub

    ' Una proforma (ext) de una empresa cuyo modelo de factura no es ninguno de los cinco sale con el
    ' modelo por defecto.
    <Fact>
    Public Sub ProformaConModeloDeFacturaDesconocidoSaleConElModeloPorDefecto()
        EmpresaDelPrograma()
        PruebasBd.Sql("INSERT INTO ing_proformas (id, fecha, numero, serie, idcliente, cif, cliente, obra, formapago, numpagos, pago1, pago2, pago3, pago4, iban, imprimircuentaempresa, idExencionIva, idactividad, papelera) " &
                      "VALUES (21, '2026-03-15', '7', '', 101, '12345678Z', 'Ana Núñez Gil', '', 'CONTADO', 0, '', '', '', '', '', 0, 0, " & ID & ", 0)")
        PruebasBd.Sql("INSERT INTO ing_proformapartidas (idproforma, orden, concepto, cantidad, precio, subtotal, total, iva, cuotaiva) VALUES (21, 1, 'Revisión de extintores', 1, 100, 100, 100, 21, 21)")
        Dim comun = Usuario & "_god_comun", ruta = Path.Combine(Carpeta(), "proforma.pdf")
        PruebasBd.Sql("UPDATE " & comun & ".empresas SET modeloFactura='Modelo antiguo' WHERE id=" & ID)
        Try
            Llamar("modIngresos", "pdfProformaExt", 21, ruta, "Guardar")
        Finally
            PruebasBd.Sql("UPDATE " & comun & ".empresas SET modeloFactura='' WHERE id=" & ID)
        End Try
        Dim texto = ProgramaTests.TextoPdf(ruta)
        Assert.Contains("rptProformaExt.rpt", texto)
        Assert.Contains("prmNombreCliente = Ana Núñez Gil", texto)
        Assert.Contains("Revisión de extintores", texto)
        Directory.Delete(Path.GetDirectoryName(ruta), True)
    End Sub

    ' Un pedido guardado en PDF lleva la dirección de la empresa con su tipo de vía.
    <Fact>
    Public Sub PedidoLlevaLaDireccionDeLaEmpresaConSuTipoDeVia()
        EmpresaDelPrograma()
        PruebasBd.Sql("INSERT INTO ing_pedidos (id, fecha, numero, idcliente, idactividad, recargo, total) VALUES (31, '2026-03-15', '5', 101, " & ID & ", 0, 121)")
        PruebasBd.Sql("INSERT INTO ing_pedidospartidas (idpedido, orden, concepto, cantidad, precio, subtotal, total, iva, cuotaiva) VALUES (31, 1, 'Extintor de polvo', 1, 100, 100, 100, 21, 21)")
        Dim ruta = Path.Combine(Carpeta(), "pedido.pdf")
        Llamar("modIngresos", "pdfPedido", 31, ruta, "Guardar")
        Assert.Contains("prmDireccionEmpresa = CL Mayor, 1 - 28001 Madrid (Madrid) ESPAÑA - Tefl.: 910000000", ProgramaTests.TextoPdf(ruta))
        Directory.Delete(Path.GetDirectoryName(ruta), True)
    End Sub

    ' El botón Word de frmEditarContratoMantenimiento escribe el contrato, que Word guarda como PDF
    ' (modComunes.convertirWordPdf).
    <Fact>
    Public Sub ContratoDeMantenimientoGuardadoComoPdf()
        EmpresaDelPrograma()
        PruebasBd.Sql("INSERT INTO extintor_contratomantenimiento (id, fecha, idcliente, extintores, duracion, periodo) VALUES (5, '2026-03-02', 101, 1, '1', 'año')")
        SinAvisos(Sub() Llamar("modExtintores", "imprimirContratoMantenimiento", 5))
        Dim pdf = CStr(Llamar("modComunes", "convertirWordPdf", Path.Combine(Path.GetTempPath(), "Contrato mantenimiento 5.rtf")))
        Dim texto = ProgramaTests.TextoPdf(pdf)
        Assert.StartsWith("CONTRATO DE MANTENIMIENTO", texto)
        Assert.Contains("como CLIENTE, Ana Núñez Gil, con NIF 12345678Z", texto)
        Assert.Contains("equipos del cliente: extintores.", texto)
    End Sub

    ' Diploma de un alumno de un grupo (modAcademia.diploma, desde Formaciones del cliente).
    <Fact>
    Public Sub DiplomaDeUnAlumnoDelGrupo()
        EmpresaDelPrograma()
        PruebasBd.Sql("INSERT INTO acd_cursos (id, nombre, horasteoria, horaspractica, modalidad) VALUES (3, 'Manipulador de alimentos', 10, 5, 'Presencial')")
        PruebasBd.Sql("INSERT INTO acd_grupos (id, idcurso, fechainicio, fechafin) VALUES (4, 3, '2026-02-02', '2026-02-06')")
        PruebasBd.Sql("INSERT INTO acd_gruposalumnos (id, idgrupo, idalumno) VALUES (6, 4, 101)")
        Llamar("modAcademia", "diploma", 6)
        Dim texto = TextoDocx(Path.Combine(Path.GetTempPath(), "diploma.docx"))
        Assert.Contains("Ana Núñez Gil, con DNI 12345678Z", texto)
        Assert.Contains("el curso Manipulador de alimentos, de 15", texto)
        Assert.Contains("del 02/02/2026 al 06/02/2026", texto)
    End Sub

    ' Importar de Excel en el listado de clientes: nombre en B, provincia en G, CIF en H, teléfono en I.
    <Fact>
    Public Sub ClientesImportadosDeExcelGuardanTelefonoYProvincia()
        EmpresaDelPrograma()
        Dim ruta = Libro("B3", New Object() {"Bar Sol", "", "Feria 1", "41700", "Dos Hermanas", "Sevilla", "B11111111", "955000111"},
                         New Object() {"Taller Luz", "", "Mar 2", "46001", "Valencia", "Valencia", "22222222J", "963000222"})
        ' modDatos.importarExcel lee el mismo libro.
        For Each modulo In {"modClientes", "modDatos"}
            PruebasBd.Sql("DELETE FROM ing_clientes WHERE cif IN ('B11111111', '22222222J')")
            Assert.True(Llamar(modulo, "importarExcel", ruta))
            Dim filas = Consultar("SELECT cif, poblacion, provincia, telefono FROM ing_clientes WHERE cif IN ('B11111111', '22222222J') ORDER BY cif")
            Assert.Equal({"22222222J|VALENCIA|VALENCIA|963000222", "B11111111|DOS HERMANAS|SEVILLA|955000111"}, filas.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        Next
    End Sub

    ' Importar de Excel en el listado de datos comunes (frmImportarDatos), y el listado que los busca.
    <Fact>
    Public Sub DatosImportadosDeExcelSalenEnElListado()
        EmpresaDelPrograma()
        PruebasBd.Sql("DELETE FROM " & Usuario & "_god_comun.datos WHERE cif IN ('33333333P', '44444444A')")
        Dim ruta = Libro("A1", New Object() {"cif", "nombre", "apellido1"}, New Object() {"33333333P", "Eva", "Quintanilla"}, New Object() {"44444444A", "Luis", "Quintanilla"})
        Using importar As New ElreLix.frmImportarDatos
            Assert.Equal(2, importar.importar(ruta))
        End Using
        Using listado As New ElreLix.frmListadoDatos
            listado.txtbusca.Text = "Quintanilla"
            listado.cargarListado()
            Assert.Equal({"Eva Quintanilla |33333333P", "Luis Quintanilla |44444444A"}, listado.lvListado.Items.Cast(Of Windows.Forms.ListViewItem).Select(Function(i) i.SubItems(1).Text & "|" & i.SubItems(2).Text))
        End Using
    End Sub

    ' Un dato nuevo con apóstrofo en el apellido se guarda tal cual (frmEditarDato, Aceptar).
    <Fact>
    Public Sub DatoConApostrofoEnElApellidoSeGuarda()
        EmpresaDelPrograma()
        PruebasBd.Sql("DELETE FROM " & Usuario & "_god_comun.datos WHERE cif='55555555K'")
        Dim dato As New ElreLix.frmEditarDato
        dato.txtCif.Text = "55555555K"
        dato.txtNombre.Text = "Jordi"
        dato.txtApellido1.Text = "D'Ors"
        Llamar(dato, "btnAceptar_Click", Nothing, EventArgs.Empty)
        Dim filas = Consultar("SELECT nombre, apellido1 FROM datos WHERE cif='55555555K'", Usuario & "_god_comun")
        Assert.Equal({"Jordi|D'Ors"}, filas.Rows.Cast(Of DataRow).Select(Function(r) r(0) & "|" & r(1)))
    End Sub

End Class
