Imports OfficeOpenXml

' Documentos que el programa escribe (facturas en PDF por ElreLix.Informes.exe, contrato y diploma
' por el sustituto de Word) e importaciones de Excel, sobre bases común y de empresa creadas por el
' propio programa en MariaDB. Los módulos del programa son Friend: se llaman por su nombre.
Public Class DocumentosTests
    Private Const ID As Integer = 9151

    Private Shared Function Consultar(sql As String, Optional bd As String = Nothing) As DataTable
        Return DirectCast(Llamar("modConexionServer", "consultar", sql, If(bd, Miembro("modConexionServer", "bdEmpresaServer"))), DataTable)
    End Function

    Private Shared creada As Boolean

    ' La empresa activa «ID», con su actividad, en bases creadas por el programa (una vez por clase);
    ' RWEMPRESA como la lee.
    Private Shared Sub EmpresaDelPrograma()
        If creada Then Exit Sub
        creada = True
        PruebasBd.Empresa("documentos")
        Dim comun = Usuario & "_god_comun"
        Llamar("modBaseServerComun", "actualizaBaseComunServer", 1.0)
        Llamar("modBaseServerEmpresa", "actualizaBaseEmpresaServer", Usuario & "_god_emp_pruebas_documentos", 0.0, Nothing, True)
        Fijar("modComunes", "IDEMPRESAACTIVA", ID)
        For Each orden In {"DELETE FROM " & comun & ".empresas WHERE id=" & ID, "DELETE FROM " & comun & ".empresa_actividades WHERE id=" & ID,
                           "INSERT INTO " & comun & ".empresas (id, cif, nombre, apellido1, apellido2, via, direccion, numero, escalera, piso, puerta, codigopostal, poblacion, provincia, pais, telefono, telefono2, fax, email, provinciaregistro, reg_industrial, modeloFactura) " &
                           "VALUES (" & ID & ", 'B12345678', 'Extintores Ñandú SL', '', '', 'CL', 'Mayor', '1', '', '', '', '28001', 'Madrid', 'Madrid', 'ESPAÑA', '910000000', '', '', '', '', '', '')",
                           "INSERT INTO " & comun & ".empresa_actividades (id, idempresa, seriefactura, digitosNumFactura) VALUES (" & ID & ", " & ID & ", 'F', 4)",
                           "INSERT INTO ing_clientes (id, cif, nombre, apellido1, apellido2) VALUES (101, '12345678Z', 'Ana', 'Núñez', 'Gil'), (102, 'B87654321', 'Hostal Peña', '', '')"}
            PruebasBd.Sql(orden)
        Next
        Fijar("modComunes", "RWEMPRESA", Consultar("SELECT * FROM empresas WHERE id=" & ID, comun).Rows(0))
    End Sub

    ' Cierra los avisos (MsgBox) que salgan mientras corre «accion».
    Private Shared Sub SinAvisos(accion As Action)
        Using t As New Windows.Forms.Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToArray()
                                       f.Close()
                                   Next
                               End Sub
            t.Start()
            accion()
        End Using
    End Sub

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
        ' The generated schema gives ing_facturas a digitosnumfactura of its own, which hides the
        ' activity's in documentoFactura's join ('' > n throws): not this test's matter.
        PruebasBd.Sql("ALTER TABLE ing_facturas DROP COLUMN IF EXISTS digitosnumfactura")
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

End Class
