' Stand-in for iText 7, which is not served here. Only the members that ElreLix calls:
' PdfSharpCore reads, merges, splits and writes the pages, MigraDocCore lays out the text,
' tables and images of iText.Layout. The standard Helvetica fonts are drawn with DejaVu Sans
' (Debian's fonts-dejavu-core).
Imports System.IO
Imports MDoc = MigraDocCore.DocumentObjectModel
Imports PdfSharpCore.Drawing

Namespace Global.iText.IO.Font.Constants
    Public NotInheritable Class StandardFonts
        Public Const HELVETICA As String = "Helvetica"
        Public Const HELVETICA_BOLD As String = "Helvetica-Bold"
    End Class
End Namespace

Namespace Global.iText.IO.Image
    Public Class ImageData
        Friend Bytes As Byte()
        Friend Ancho, Alto As Single
    End Class

    Public NotInheritable Class ImageDataFactory
        Public Shared Function Create(ruta As String) As ImageData
            Return Create(File.ReadAllBytes(ruta))
        End Function

        Public Shared Function Create(datos As Byte()) As ImageData
            Using img = System.Drawing.Image.FromStream(New MemoryStream(datos))
                Return New ImageData With {.Bytes = datos, .Ancho = img.Width, .Alto = img.Height}
            End Using
        End Function
    End Class
End Namespace

Namespace Global.iText.Kernel.Colors
    Public MustInherit Class Color
        Friend Md As MDoc.Color
    End Class

    Public Class DeviceRgb
        Inherits Color
        Public Sub New(r As Integer, g As Integer, b As Integer)
            Md = New MDoc.Color(CByte(r), CByte(g), CByte(b))
        End Sub
    End Class
End Namespace

Namespace Global.iText.Kernel.Font
    Public Class PdfFont
        Friend Familia As String = PdfFontFactory.FAMILIA
        Friend Negrita As Boolean
    End Class

    Public NotInheritable Class PdfFontFactory
        Friend Const FAMILIA As String = "DejaVu Sans"

        ''' <summary>
        ''' The encoding is ignored and any name yields DejaVu Sans, bold only when the name ends in
        ''' -Bold, whereas iText gives the named standard font, such as Helvetica.
        ''' </summary>
        Public Shared Function CreateFont(nombre As String, codificacion As String) As PdfFont
            Return New PdfFont With {.Negrita = nombre.EndsWith("-Bold")}
        End Function
    End Class
End Namespace

Namespace Global.iText.Kernel.Geom
    Public Class PageSize
        Private ReadOnly _ancho, _alto As Single
        Public Shared ReadOnly A4 As New PageSize(595, 842)
        Public Shared ReadOnly LETTER As New PageSize(612, 792)

        Public Sub New(ancho As Single, alto As Single)
            _ancho = ancho
            _alto = alto
        End Sub

        Public Function Rotate() As PageSize
            Return New PageSize(_alto, _ancho)
        End Function

        Public Function GetWidth() As Single
            Return _ancho
        End Function

        Public Function GetHeight() As Single
            Return _alto
        End Function
    End Class
End Namespace

Namespace Global.iText.Kernel.Pdf
    Public Class PdfWriter
        Implements IDisposable
        Friend ReadOnly Ruta As String

        Public Sub New(ruta As String)
            Me.Ruta = ruta
        End Sub

        ''' <summary>
        ''' Empty: unlike iText's PdfWriter, which opens the output file when constructed, this only
        ''' keeps the path, and nothing is written until PdfDocument.Close saves there.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class PdfReader
        Implements IDisposable
        Friend ReadOnly Ruta As String

        Public Sub New(ruta As String)
            Me.Ruta = ruta
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class PdfPage
        Friend Pagina As PdfSharpCore.Pdf.PdfPage
    End Class

    Public Class PdfDocument
        Implements IDisposable
        Friend Doc As PdfSharpCore.Pdf.PdfDocument
        Private _escritor As PdfWriter

        Public Sub New(escritor As PdfWriter)
            Doc = New PdfSharpCore.Pdf.PdfDocument
            _escritor = escritor
        End Sub

        Public Sub New(lector As PdfReader)
            Doc = PdfSharpCore.Pdf.IO.PdfReader.Open(lector.Ruta, PdfSharpCore.Pdf.IO.PdfDocumentOpenMode.Import)
        End Sub

        Public Function GetNumberOfPages() As Integer
            Return Doc.PageCount
        End Function

        Public Function AddNewPage(tamano As iText.Kernel.Geom.PageSize) As PdfPage
            Dim p = Doc.AddPage()
            p.Width = XUnit.FromPoint(tamano.GetWidth())
            p.Height = XUnit.FromPoint(tamano.GetHeight())
            Return New PdfPage With {.Pagina = p}
        End Function

        ''' <summary>Copia las páginas desde/hasta (desde 1) al final de otro documento.</summary>
        Public Sub CopyPagesTo(desde As Integer, hasta As Integer, destino As PdfDocument)
            For i As Integer = desde To hasta
                destino.Doc.AddPage(Doc.Pages(i - 1))
            Next
        End Sub

        ''' <summary>Un documento abierto con un PdfWriter se guarda al cerrarlo.</summary>
        Public Sub Close()
            If Doc Is Nothing Then Exit Sub
            Try
                If _escritor IsNot Nothing Then Doc.Save(_escritor.Ruta)
            Finally
                Doc.Dispose()
                Doc = Nothing
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class
End Namespace

Namespace Global.iText.Kernel.Pdf.Canvas
    Public Class PdfCanvas
        Private ReadOnly _pagina As iText.Kernel.Pdf.PdfPage

        Public Sub New(pagina As iText.Kernel.Pdf.PdfPage)
            _pagina = pagina
        End Sub

        ''' <summary>La imagen, sin deformar, tan grande como cabe en el rectángulo, abajo a la izquierda.</summary>
        Public Sub AddImageFittedIntoRectangle(img As iText.IO.Image.ImageData, rect As iText.Kernel.Geom.PageSize, enLinea As Boolean)
            Dim escala As Double = Math.Min(rect.GetWidth() / img.Ancho, rect.GetHeight() / img.Alto)
            Using g = XGraphics.FromPdfPage(_pagina.Pagina), x = XImage.FromStream(Function() New MemoryStream(img.Bytes))
                g.DrawImage(x, 0, _pagina.Pagina.Height.Point - rect.GetHeight() + (rect.GetHeight() - img.Alto * escala), img.Ancho * escala, img.Alto * escala)
            End Using
        End Sub
    End Class
End Namespace

Namespace Global.iText.Kernel.Utils
    Public Class PdfMerger
        Private ReadOnly _destino As iText.Kernel.Pdf.PdfDocument

        Public Sub New(destino As iText.Kernel.Pdf.PdfDocument)
            _destino = destino
        End Sub

        Public Function Merge(origen As iText.Kernel.Pdf.PdfDocument, desde As Integer, hasta As Integer) As PdfMerger
            origen.CopyPagesTo(desde, hasta, _destino)
            Return Me
        End Function
    End Class
End Namespace

Namespace Global.iText.Layout.Properties
    Public Enum TextAlignment
        LEFT
        CENTER
        RIGHT
    End Enum

    Public Enum AreaBreakType
        NEXT_PAGE
    End Enum

    Public Class UnitValue
        Friend Valor As Single

        ''' <summary>Los anchos relativos pasan a porcentajes que suman 100.</summary>
        Public Shared Function CreatePercentArray(anchos As Single()) As UnitValue()
            Dim total As Single = anchos.Sum()
            Return anchos.Select(Function(a) New UnitValue With {.Valor = a * 100 / total}).ToArray()
        End Function
    End Class
End Namespace

Namespace Global.iText.Layout.Borders
    Public MustInherit Class Border
        ''' <summary>Sin borde, como en iText: un borde nulo.</summary>
        Public Shared ReadOnly NO_BORDER As Border = Nothing
        Friend Color As iText.Kernel.Colors.Color
        Friend Ancho As Single
    End Class

    Public Class SolidBorder
        Inherits Border
        Public Sub New(color As iText.Kernel.Colors.Color, ancho As Single)
            Me.Color = color
            Me.Ancho = ancho
        End Sub
    End Class
End Namespace

Namespace Global.iText.Layout.Element
    Public Class Paragraph
        Friend ReadOnly Md As New MDoc.Paragraph

        Public Sub New(texto As String)
            Dim lineas = texto.Split(ControlChars.Lf)
            For i As Integer = 0 To lineas.Length - 1
                If i > 0 Then Md.AddLineBreak()
                If lineas(i) <> "" Then Md.AddText(lineas(i))
            Next
            Md.Format.SpaceBefore = MDoc.Unit.FromPoint(4)
            Md.Format.SpaceAfter = MDoc.Unit.FromPoint(4)
        End Sub

        Public Function SetFont(f As iText.Kernel.Font.PdfFont) As Paragraph
            Md.Format.Font.Name = f.Familia
            Md.Format.Font.Bold = f.Negrita
            Return Me
        End Function

        Public Function SetFontSize(tam As Single) As Paragraph
            Md.Format.Font.Size = MDoc.Unit.FromPoint(tam)
            Return Me
        End Function

        Public Function SetTextAlignment(a As iText.Layout.Properties.TextAlignment) As Paragraph
            Md.Format.Alignment = {MDoc.ParagraphAlignment.Left, MDoc.ParagraphAlignment.Center, MDoc.ParagraphAlignment.Right}(a)
            Return Me
        End Function

        Public Function SetMargin(m As Single) As Paragraph
            Md.Format.LeftIndent = MDoc.Unit.FromPoint(m)
            Md.Format.RightIndent = MDoc.Unit.FromPoint(m)
            SetMarginTop(m)
            Return SetMarginBottom(m)
        End Function

        Public Function SetMarginTop(m As Single) As Paragraph
            Md.Format.SpaceBefore = MDoc.Unit.FromPoint(m)
            Return Me
        End Function

        Public Function SetMarginBottom(m As Single) As Paragraph
            Md.Format.SpaceAfter = MDoc.Unit.FromPoint(m)
            Return Me
        End Function

        Public Function SetMultipliedLeading(factor As Single) As Paragraph
            Md.Format.LineSpacingRule = MDoc.LineSpacingRule.Multiple
            Md.Format.LineSpacing = factor
            Return Me
        End Function
    End Class

    Public Class Cell
        Friend ReadOnly Columnas As Integer
        Friend ReadOnly Parrafos As New List(Of Paragraph)
        Friend Relleno As Single = 2
        Friend Borde As iText.Layout.Borders.Border = New iText.Layout.Borders.SolidBorder(New iText.Kernel.Colors.DeviceRgb(0, 0, 0), 0.5F)
        Friend Fondo As iText.Kernel.Colors.Color

        ''' <summary>
        ''' The row count is ignored, so a cell never spans rows as an iText rowspan would; only the
        ''' column span is kept.
        ''' </summary>
        Public Sub New(filas As Integer, columnas As Integer)
            Me.Columnas = columnas
        End Sub

        Public Function Add(p As Paragraph) As Cell
            Parrafos.Add(p)
            Return Me
        End Function

        Public Function SetPadding(r As Single) As Cell
            Relleno = r
            Return Me
        End Function

        Public Function SetBorder(b As iText.Layout.Borders.Border) As Cell
            Borde = b
            Return Me
        End Function

        Public Function SetBackgroundColor(c As iText.Kernel.Colors.Color) As Cell
            Fondo = c
            Return Me
        End Function
    End Class

    Public Class Table
        Friend ReadOnly Anchos As iText.Layout.Properties.UnitValue()
        Friend ReadOnly Cabecera As New List(Of Cell)
        Friend ReadOnly Celdas As New List(Of Cell)
        Friend MargenInferior As Single

        Public Sub New(anchos As iText.Layout.Properties.UnitValue())
            Me.Anchos = anchos
        End Sub

        ''' <summary>
        ''' Does nothing, because Crear always sizes the columns from the content width that
        ''' Document.Add passes, so every table is full width whether or not this is called.
        ''' </summary>
        Public Function UseAllAvailableWidth() As Table
            Return Me
        End Function

        Public Function SetMarginBottom(m As Single) As Table
            MargenInferior = m
            Return Me
        End Function

        Public Function AddCell(c As Cell) As Table
            Celdas.Add(c)
            Return Me
        End Function

        Public Function AddHeaderCell(c As Cell) As Table
            Cabecera.Add(c)
            Return Me
        End Function

        ''' <summary>Tabla de MigraDoc del ancho dado: las celdas llenan las filas de izquierda a derecha.</summary>
        Friend Function Crear(ancho As Double) As MDoc.Tables.Table
            Dim t As New MDoc.Tables.Table
            For Each a In Anchos
                t.AddColumn(MDoc.Unit.FromPoint(ancho * a.Valor / 100))
            Next
            ' Padding for the whole table comes from the first cell, so SetPadding on any other
            ' cell has no effect, unlike iText, where each cell keeps its own padding.
            Dim primera = Cabecera.Concat(Celdas).FirstOrDefault()
            If primera IsNot Nothing Then
                t.LeftPadding = MDoc.Unit.FromPoint(primera.Relleno)
                t.RightPadding = t.LeftPadding
                t.TopPadding = t.LeftPadding
                t.BottomPadding = t.LeftPadding
            End If
            Dim fila As MDoc.Tables.Row = Nothing
            Dim col As Integer = Anchos.Length
            For Each c In Cabecera.Concat(Celdas)
                If col + c.Columnas > Anchos.Length Then
                    fila = t.AddRow()
                    fila.HeadingFormat = Cabecera.Contains(c)
                    col = 0
                End If
                Dim celda = fila.Cells(col)
                If c.Columnas > 1 Then celda.MergeRight = c.Columnas - 1
                If c.Borde Is Nothing Then
                    celda.Borders.Visible = False
                Else
                    celda.Borders.Width = MDoc.Unit.FromPoint(c.Borde.Ancho)
                    celda.Borders.Color = c.Borde.Color.Md
                End If
                If c.Fondo IsNot Nothing Then celda.Shading.Color = c.Fondo.Md
                For Each p In c.Parrafos
                    celda.Add(p.Md.Clone())
                Next
                col += c.Columnas
            Next
            Return t
        End Function
    End Class

    Public Class AreaBreak
        Public Sub New(tipo As iText.Layout.Properties.AreaBreakType)
        End Sub
    End Class

    Public Class Image
        Friend ReadOnly Datos As iText.IO.Image.ImageData
        Friend Ancho, Alto As Single

        Public Sub New(datos As iText.IO.Image.ImageData)
            Me.Datos = datos
            Ancho = datos.Ancho
            Alto = datos.Alto
        End Sub

        Public Function ScaleToFit(ancho As Single, alto As Single) As Image
            Dim escala = Math.Min(ancho / Datos.Ancho, alto / Datos.Alto)
            Me.Ancho = Datos.Ancho * escala
            Me.Alto = Datos.Alto * escala
            Return Me
        End Function
    End Class
End Namespace

Namespace Global.iText.Layout
    ''' <summary>Reúne los elementos y los compone con MigraDoc al cerrarse, en páginas del PdfDocument.</summary>
    Public Class Document
        Implements IDisposable
        Private _pdf As iText.Kernel.Pdf.PdfDocument
        Private ReadOnly _md As New MDoc.Document
        Private ReadOnly _seccion As MDoc.Section

        Public Sub New(pdf As iText.Kernel.Pdf.PdfDocument, tamano As iText.Kernel.Geom.PageSize)
            _pdf = pdf
            If MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.ImageSourceImpl Is Nothing Then
                MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.ImageSourceImpl = New PdfSharpCore.Utils.ImageSharpImageSource(Of SixLabors.ImageSharp.PixelFormats.Rgba32)
            End If
            _md.Styles("Normal").Font.Name = iText.Kernel.Font.PdfFontFactory.FAMILIA
            _md.Styles("Normal").Font.Size = MDoc.Unit.FromPoint(12)
            _seccion = _md.AddSection()
            _seccion.PageSetup.PageWidth = MDoc.Unit.FromPoint(tamano.GetWidth())
            _seccion.PageSetup.PageHeight = MDoc.Unit.FromPoint(tamano.GetHeight())
            SetMargins(36, 36, 36, 36)
        End Sub

        Public Sub SetMargins(arriba As Single, derecha As Single, abajo As Single, izquierda As Single)
            With _seccion.PageSetup
                .TopMargin = MDoc.Unit.FromPoint(arriba)
                .RightMargin = MDoc.Unit.FromPoint(derecha)
                .BottomMargin = MDoc.Unit.FromPoint(abajo)
                .LeftMargin = MDoc.Unit.FromPoint(izquierda)
            End With
        End Sub

        ''' <summary>
        ''' Any element that is not a Paragraph, Table or AreaBreak is cast to Image, so other iText
        ''' element types throw InvalidCastException here.
        ''' </summary>
        Public Function Add(elemento As Object) As Document
            If TypeOf elemento Is iText.Layout.Element.Paragraph Then
                _seccion.Add(CType(elemento, iText.Layout.Element.Paragraph).Md.Clone())
            ElseIf TypeOf elemento Is iText.Layout.Element.Table Then
                Dim t = CType(elemento, iText.Layout.Element.Table)
                With _seccion.PageSetup
                    _seccion.Add(t.Crear(.PageWidth.Point - .LeftMargin.Point - .RightMargin.Point))
                End With
                ' The table's bottom margin is approximated by an empty paragraph whose line
                ' height is exactly that margin.
                If t.MargenInferior > 0 Then
                    Dim hueco = _seccion.AddParagraph()
                    hueco.Format.LineSpacingRule = MDoc.LineSpacingRule.Exactly
                    hueco.Format.LineSpacing = MDoc.Unit.FromPoint(t.MargenInferior)
                End If
            ElseIf TypeOf elemento Is iText.Layout.Element.AreaBreak Then
                _seccion.AddPageBreak()
            Else
                Dim img = CType(elemento, iText.Layout.Element.Image)
                Dim bytes = img.Datos.Bytes
                Dim imagen = _seccion.AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromBinary("imagen", Function() bytes, 100))
                imagen.Width = MDoc.Unit.FromPoint(img.Ancho)
                imagen.Height = MDoc.Unit.FromPoint(img.Alto)
            End If
            Return Me
        End Function

        Public Sub Close()
            If _pdf Is Nothing Then Exit Sub
            Dim pdf = _pdf
            _pdf = Nothing
            Dim r As New MigraDocCore.Rendering.PdfDocumentRenderer(True) With {.Document = _md, .PdfDocument = pdf.Doc}
            r.RenderDocument()
            pdf.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class
End Namespace
