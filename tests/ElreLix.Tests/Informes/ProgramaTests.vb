' Each test writes an XML job file into its own temporary folder, runs the report executable on it
' as a separate process, and then checks the exit code and the files it leaves behind. Trabajo
' builds the job dataset, Ejecutar starts the executable from the test output folder and waits for
' it, and TextoPdf reads an exported PDF back as text.
Imports System.Diagnostics

' ElreLix.Informes.exe in command-line mode, run on job files as the program writes them.
Public Class ProgramaTests

    Private Shared Function Trabajo(informe As String, carpeta As String, Optional accion As String = "exportar") As String
        Dim ds As New DataSet()
        Dim t = ds.Tables.Add("__trabajo")
        For Each c In {"informe", "accion", "formato", "ruta", "cultura", "separadorDecimal", "separadorMiles", "impresora", "copias", "intercalar", "paginaInicio", "paginaFin"}
            t.Columns.Add(c)
        Next
        ' The row fills only the first seven columns, so the printer, copy and page columns stay
        ' empty.
        t.Rows.Add(informe, accion, "PortableDocFormat", Path.Combine(carpeta, "salida", "listado.pdf"), "es-ES", ",", ".")
        Dim o = ds.Tables.Add("__operaciones")
        For Each c In {"orden", "tipo", "subinforme", "nombre", "tipoValor", "valor", "grupo", "tabla", "nombreTabla", "nombreDataSet"}
            ' With orden and grupo typed Integer, the written schema records them as numbers
            ' rather than text.
            o.Columns.Add(c, If(c = "orden" OrElse c = "grupo", GetType(Integer), GetType(String)))
        Next
        ' The value uses a dot, while the job's es-ES culture and comma separator make the export
        ' test expect "1234,5".
        o.Rows.Add(0, "parametro", "", "prmTotal", "decimal", "1234.5", 0)
        ' The tabla column links this operation to the "__datos1" table added next, which is named
        ' "Productos".
        o.Rows.Add(1, "datos", "", Nothing, "datatable", Nothing, 1, "__datos1", "Productos")
        Dim d = ds.Tables.Add("__datos1")
        d.Columns.Add("nombre")
        d.Rows.Add("Tornillo")
        d.Rows.Add("Tuerca")
        Dim ruta = Path.Combine(carpeta, "trabajo.xml")
        ' WriteSchema stores the column types with the data so the reader gets them back.
        ds.WriteXml(ruta, XmlWriteMode.WriteSchema)
        Return ruta
    End Function

    Private Shared Function Ejecutar(rutaTrabajo As String) As Integer
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ElreLix.Informes.exe")
        ' Quoting keeps a job path that contains spaces as one argument.
        Using p = Process.Start(New ProcessStartInfo(exe, """" & rutaTrabajo & """") With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

    Private Shared Function Carpeta() As String
        ' The "N" GUID format is 32 hex digits without hyphens, which gives each test its own
        ' folder.
        Dim c = Path.Combine(Path.GetTempPath(), "ElreLix.Tests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(c)
        Return c
    End Function

    ' The text of a PDF, its pages one after another.
    Friend Shared Function TextoPdf(ruta As String) As String
        Using d = UglyToad.PdfPig.PdfDocument.Open(ruta)
            Return String.Join(vbLf, d.GetPages().Select(Function(p) p.Text))
        End Using
    End Function

    <Fact>
    Public Sub ExportaElTrabajo()
        Dim c = Carpeta()
        Assert.Equal(0, Ejecutar(Trabajo("rptListadoProductos.rpt", c)))
        Dim texto = TextoPdf(Path.Combine(c, "salida", "listado.pdf"))
        Assert.Contains("rptListadoProductos.rpt", texto)
        Assert.Contains("prmTotal = 1234,5", texto)
        Assert.Contains("Tornillo", texto)
        Assert.Contains("Tuerca", texto)
        Directory.Delete(c, True)
    End Sub

    <Fact>
    Public Sub PlantillaQueFaltaDejaElError()
        Dim c = Carpeta()
        Dim ruta = Trabajo("rptNoExiste.rpt", c)
        Assert.Equal(1, Ejecutar(ruta))
        ' The error text is read from a file named like the job path with ".error" added.
        Assert.Contains("No se encuentra el informe rptNoExiste.rpt", File.ReadAllText(ruta & ".error"))
        Assert.False(File.Exists(Path.Combine(c, "salida", "listado.pdf")))
        Directory.Delete(c, True)
    End Sub

    <Fact>
    Public Sub SinImpresoraLaImpresionQuedaJuntoAlTrabajo()
        Dim c = Carpeta()
        Assert.Equal(0, Ejecutar(Trabajo("rptListadoProductos.rpt", c, "imprimir")))
        ' Single fails unless exactly one print file matches the pattern.
        Dim impresion = Directory.GetFiles(c, "rptListadoProductos.*.impresion.txt").Single()
        Assert.Contains("Tuerca", File.ReadAllText(impresion))
        Directory.Delete(c, True)
    End Sub

End Class
