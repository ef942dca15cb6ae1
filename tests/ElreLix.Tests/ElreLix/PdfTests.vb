' Builds PDFs through the program's own report code and checks them by reading each page's words
' back with PdfPig, joined by single spaces. Each test instance writes into its own temporary
' folder, which Resumen creates on demand and Dispose deletes. Resumen is the fixture that the
' merge, skip and classification tests build on. The test that swaps the program's shared
' RWCONTROL row puts the earlier value back in a Finally. The OCR tests read factura_ocr.png from
' the Datos folder next to this source file.
Imports System.Drawing
Imports System.Reflection
Imports System.Runtime.CompilerServices

' PDF (iText 7 and Spire.Pdf stand-ins) and OCR (modMotorOcr on Debian's libtesseract), through the
' program's own modules, which are Friend and so are called by name. ObtenerAnalisis needs a display.
Public Class PdfTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own folder and files cannot
    ''' collide.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "ElreLix.PdfTests." & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Assertions compare against this form: one string per page, with words separated by one
    ''' space.
    ''' </summary>
    Private Shared Function Textos(ruta As String) As List(Of String)
        Using d = UglyToad.PdfPig.PdfDocument.Open(ruta)
            Return d.GetPages().Select(Function(p) String.Join(" ", p.GetWords().Select(Function(w) w.Text))).ToList()
        End Using
    End Function

    ' Resumen de cotización por trabajador, con una fila TOTAL al final.
    Private Function Resumen(nombre As String, trabajador As String, filas As Integer) As String
        ' CreateDirectory does nothing if the folder already exists, so several calls in one test
        ' are harmless.
        Directory.CreateDirectory(_dir)
        Dim t As New DataTable
        t.Columns.Add("Trabajador")
        t.Columns.Add("Base CC", GetType(Decimal))
        For i = 1 To filas
            t.Rows.Add(trabajador & " " & i, 1800.5D)
        Next
        ' The total is the sum of the rows. For example, 60 rows give 1800.5 × 60 = 108030.0.
        t.Rows.Add("TOTAL", 1800.5D * filas)
        Dim ruta = Path.Combine(_dir, nombre)
        ' The file is written at ruta, and the path is returned so callers can open or change it.
        Llamar("modDocumentosLaborales", "ResumenCotizacionPdf", ruta, "Resumen de cotización", t)
        Return ruta
    End Function

    <Fact>
    Public Sub ResumenDeCotizacionSaleEnPdfConLosTrabajadoresYLaCabeceraEnCadaPagina()
        ' Sixty worker rows plus the total are enough to spill onto at least a second page.
        Dim paginas = Textos(Resumen("resumen.pdf", "GARCÍA PEÑA, ANA", 60))
        Assert.True(paginas.Count >= 2)
        Assert.Contains("Resumen de cotización", paginas(0))
        ' ToString("N2") uses the current culture, so the expected amount is formatted the same
        ' way the page text is read back.
        Assert.Contains("GARCÍA PEÑA, ANA 1 " & 1800.5D.ToString("N2"), paginas(0))
        Assert.Contains("TOTAL " & (1800.5D * 60).ToString("N2"), paginas.Last())
        ' The header cells repeat on every page that the table spans.
        Assert.StartsWith("Trabajador Base CC", paginas.Last())
    End Sub

    <Fact>
    Public Sub AgruparPdfUneLosArchivosEnOrdenYBorraLosOriginales()
        ' A one-row file, so its content fits on page 0 of the merged file.
        Resumen("parte1.pdf", "UNO", 1)
        ' Sixty rows span several pages, so page 1 of the merged file must be this file's first
        ' page.
        Resumen("parte2.pdf", "DOS", 60)
        ' A page whose rotation is written as a real number cannot be merged: that file stays apart.
        Using d = PdfSharpCore.Pdf.IO.PdfReader.Open(Resumen("parte3.pdf", "TRES", 1))
            ' The value is written literally as "90.0" in the page dictionary, not as an integer.
            d.Pages(0).Elements("/Rotate") = New PdfSharpCore.Pdf.PdfLiteral("90.0")
            d.Save(Path.Combine(_dir, "parte3.pdf"))
        End Using
        ' Merges the files in _dir whose names start with "parte" into junto.pdf in the same
        ' folder.
        Llamar("modFunciones_comunes", "agruparPdf", _dir, "parte", "junto.pdf")
        Dim paginas = Textos(Path.Combine(_dir, "junto.pdf"))
        Assert.True(paginas.Count >= 3)
        Assert.Contains("UNO 1", paginas(0))
        Assert.Contains("DOS 1", paginas(1))
        ' Files one and two were deleted after merging. junto.pdf does not match "parte*", so only
        ' the rejected file should remain.
        Assert.Equal({"parte3.pdf"}, Directory.GetFiles(_dir, "parte*").Select(AddressOf Path.GetFileName))
    End Sub

    <Fact>
    Public Sub UnirPdfsSaltaElArchivoQueNoSePuedeLeer()
        Dim bueno = Resumen("bueno.pdf", "BUENO", 1)
        Dim malo = Path.Combine(_dir, "malo.pdf")
        ' Plain text with a .pdf name, so reading it as a PDF fails.
        File.WriteAllText(malo, "no es un pdf")
        ' The unreadable file goes first, so the merge must go on past the failure to reach the
        ' good one.
        Dim unidos = New List(Of String) From {malo, bueno}
        Assert.True(Llamar("modDescargaFacturasLibros", "unirPdfs", unidos, Path.Combine(_dir, "unidos.pdf")))
        ' Single() requires the merged result to be exactly the one page of the good file.
        Assert.Contains("BUENO 1", Textos(Path.Combine(_dir, "unidos.pdf")).Single())
    End Sub

    <Fact>
    Public Sub LaPrimeraPaginaConTextoEsNativaYUnaImagenSolaEsEscaneada()
        Dim doc As New Spire.Pdf.PdfDocument()
        doc.LoadFromFile(Resumen("texto.pdf", "PÉREZ", 1))
        ' A document with generated text on its first page is classified as native.
        Assert.Equal("Nativo", Llamar("modComunes", "DetectarTipoPdfRapido", doc))

        ' imagen_pdf writes documento.pdf in the storage folder of control.
        Dim control As New DataTable
        control.Columns.Add("almacenamiento_archivos")
        control.Rows.Add(_dir)
        ' RWCONTROL is a shared field, so its previous value is kept and put back in the Finally,
        ' out of other tests' way.
        Dim campo = Programa.GetType("ElreLix.modComunes").GetField("RWCONTROL")
        Dim antes = campo.GetValue(Nothing)
        campo.SetValue(Nothing, control.Rows(0))
        Try
            Dim escaneado As New Spire.Pdf.PdfDocument()
            ' imagen_pdf returns the path of the PDF it writes, and that path is loaded here.
            escaneado.LoadFromFile(Llamar("modComunes", "imagen_pdf", New Bitmap(Dato("factura_ocr.png"))))
            Assert.Equal("Escaneado", Llamar("modComunes", "DetectarTipoPdfRapido", escaneado))
        Finally
            campo.SetValue(Nothing, antes)
        End Try
    End Sub

    <Fact>
    Public Sub FacturaEscaneadaDaSusPalabrasConSuPosicion()
        Using img As New Bitmap(Dato("factura_ocr.png"))
            ' The third argument is the reference word whose box is appended to the recognised
            ' text.
            Dim texto As String = Llamar("modMotorOcr", "LeerTexto", img, Tesseract.PageSegMode.SingleBlock, "TOTAL")
            Assert.Contains("CIF: B12345678", texto)
            Assert.Contains("FECHA: 15/03/2024", texto)
            ' The box of the reference word closes the text.
            Assert.Matches("TOTAL: 1\.234,56#4\dx2[67]\dx\d+x\d+#$", texto)

            Dim analisis As Object = Llamar("modMotorOcr", "ObtenerAnalisis", img, True)
            Dim palabras = DirectCast(analisis.Palabras, IEnumerable).Cast(Of Object)().ToList()
            ' First throws if no recognised word has exactly that text, and the test then fails.
            Dim caja = Function(t As String) DirectCast(palabras.First(Function(p) p.Texto = t).Caja, RectangleF)
            Assert.InRange(caja("B12345678").X, 95, 120)
            Assert.InRange(caja("B12345678").Y, 115, 140)
            Assert.InRange(caja("1.234,56").Y, 255, 280)
            ' This zone's coordinates are all below 1, unlike the pixel ranges checked above.
            Assert.Equal("15/03/2024", analisis.TextoEnZona(New RectangleF(0.15, 0.5, 0.4, 0.15)))
        End Using
    End Sub

    <Fact>
    Public Sub OcrNeoMarcaLaCajaDeLaPalabraDeReferencia()
        Using img As New Bitmap(Dato("factura_ocr.png"))
            ' "B1234" is only a prefix of the CIF. The box asserted below (100–199, 120–129)
            ' agrees with the B12345678 box ranges in the previous test.
            Dim texto As String = Llamar("modComunes", "ocrNeo", img, False, "B1234")
            Assert.StartsWith("FACTURA", texto)
            ' Recognised lines are separated by vbLf.
            Assert.Contains("CIF: B12345678" & vbLf & "FECHA: 15/03/2024", texto)
            Assert.Matches("#1\d\dx12\dx\d+x\d+#$", texto)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Recursive delete removes every PDF that the test left behind.
        If Directory.Exists(_dir) Then Directory.Delete(_dir, True)
    End Sub

    ''' <summary>
    ''' CallerFilePath receives this source file's path at the call site, so test data is found in a
    ''' Datos folder beside it, not beside the built test assembly.
    ''' </summary>
    Private Shared Function Dato(nombre As String, <CallerFilePath> Optional fuente As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(fuente), "Datos", nombre)
    End Function
End Class
