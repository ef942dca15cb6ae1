' Runs two checks on report jobs. The first fills a two-row products DataTable and the company
' label on the main form, has modAlmacen write a PDF into a new temp folder, then reads the PDF
' text back to find the template name, the company parameter and the rows. The second expects
' exporting a template that does not exist to throw, with a message that names it.
Imports ElreLix

' The program's reports go, as jobs, through ElreLix.Informes.exe in server mode.
Public Class InformesTests

    <Fact>
    Public Sub ListadoDeProductosSaleEnLaRutaElegida()
        Dim t As New DataTable("productos")
        t.Columns.Add("referencia")
        t.Columns.Add("precio", GetType(Decimal))
        t.Rows.Add("T-1 Tornillo", 0.25D)
        t.Rows.Add("T-2 Tuerca", 1.5D)
        modConexionApp.conexionBdApp()
        ElreLix.My.MyProject.Forms.frmPrincipal.lbNombre.Text = "Ferretería Ñandú"
        Dim ruta = Path.Combine(Path.GetTempPath(), "ElreLix.Tests." & Guid.NewGuid().ToString("N"), "productos.pdf")
        Directory.CreateDirectory(Path.GetDirectoryName(ruta))
        modAlmacen.listadoProductosPdf(t, ruta)
        Dim texto = ProgramaTests.TextoPdf(ruta)
        Assert.Contains("rptListadoProductos.rpt", texto)
        Assert.Contains("prmNombreEmpresa = Ferretería Ñandú", texto)
        ' The expected text uses the current culture's decimal separator, so 0.25D is looked for
        ' as "0,25" under es-ES and "0.25" under en-US.
        Assert.Contains("T-1 Tornillo | 0" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & "25", texto)
        Assert.Contains("T-2 Tuerca", texto)
        Directory.Delete(Path.GetDirectoryName(ruta), True)
    End Sub

    <Fact>
    Public Sub PlantillaDesconocidaLlegaComoExcepcion()
        Dim informe As New InformesCrystal.ReportDocument("rptNoExiste.rpt")
        informe.ExportOptions.DestinationOptions = New InformesCrystal.DiskFileDestinationOptions With {.DiskFileName = Path.Combine(Path.GetTempPath(), "rptNoExiste.pdf")}
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() informe.Export())
        Assert.Contains("No se encuentra el informe rptNoExiste.rpt", ex.Message)
    End Sub

End Class
