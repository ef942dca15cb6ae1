' Stand-in for Spire.Pdf, which is not served here. Only the members that ElreLix calls:
' PdfPig reads text, images and metadata; Debian's poppler-utils (pdftoppm) turns a page into
' an image; PdfSharpCore writes the new documents.
Imports System.IO
Imports PdfSharpCore.Drawing
Imports Spire.Pdf.Graphics

Namespace Global.Spire.Pdf

    Public Class PdfDocumentInformation
        Public Property Producer As String = ""
        Public Property Creator As String = ""
    End Class

    Public NotInheritable Class PdfPageSize
        Public Shared ReadOnly A4 As New SizeF(595, 842)
    End Class

    Public Class PdfDocument
        Friend Datos As Byte()
        Public ReadOnly Property Pages As New PdfPageCollection(Me)
        Public ReadOnly Property DocumentInformation As New PdfDocumentInformation

        Friend Function Leer() As UglyToad.PdfPig.PdfDocument
            Return UglyToad.PdfPig.PdfDocument.Open(Datos)
        End Function

        Public Sub LoadFromFile(ruta As String)
            LoadFromStream(New MemoryStream(File.ReadAllBytes(ruta)))
        End Sub

        Public Sub LoadFromStream(flujo As Stream)
            Using ms As New MemoryStream
                flujo.CopyTo(ms)
                Datos = ms.ToArray()
            End Using
            Pages.Lista.Clear()
            Using d = Leer()
                DocumentInformation.Producer = If(d.Information.Producer, "")
                DocumentInformation.Creator = If(d.Information.Creator, "")
                For i As Integer = 1 To d.NumberOfPages
                    Pages.Lista.Add(New PdfPageBase(Me, i))
                Next
            End Using
        End Sub

        ''' <summary>Página (desde 0) como imagen, con pdftoppm a la resolución dada.</summary>
        Public Function SaveAsImage(pagina As Integer, Optional tipo As PdfImageType = PdfImageType.Bitmap, Optional dpiX As Integer = 96, Optional dpiY As Integer = 96) As Image
            Dim pdf As String = Path.GetTempFileName()
            Dim salida As String = pdf & "-img"
            Try
                File.WriteAllBytes(pdf, Datos)
                Dim inicio As New ProcessStartInfo("pdftoppm", String.Format("-f {0} -l {0} -rx {1} -ry {2} -png -singlefile ""{3}"" ""{4}""", pagina + 1, dpiX, dpiY, pdf, salida)) With {.UseShellExecute = False, .CreateNoWindow = True, .RedirectStandardError = True}
                Using p = Process.Start(inicio)
                    Dim errores = p.StandardError.ReadToEnd()
                    p.WaitForExit()
                    If p.ExitCode <> 0 Then Throw New IOException("pdftoppm: " & errores)
                End Using
                Using img = Image.FromFile(salida & ".png")
                    Return New Bitmap(img)
                End Using
            Finally
                File.Delete(pdf)
                If File.Exists(salida & ".png") Then File.Delete(salida & ".png")
            End Try
        End Function

        ''' <summary>
        ''' Once a file or stream has been loaded, the stored bytes are written back unchanged, so
        ''' pages added with Pages.Add and changes to DocumentInformation are not saved, unlike
        ''' Spire.Pdf, which saves the document as edited.
        ''' </summary>
        Public Sub SaveToFile(ruta As String)
            If Datos IsNot Nothing Then
                File.WriteAllBytes(ruta, Datos)
                Exit Sub
            End If
            Using doc As New PdfSharpCore.Pdf.PdfDocument
                For Each pag In Pages.Lista
                    Dim p = doc.AddPage()
                    p.Width = XUnit.FromPoint(pag.Tamano.Width)
                    p.Height = XUnit.FromPoint(pag.Tamano.Height)
                    Using g = XGraphics.FromPdfPage(p)
                        For Each d In pag.Canvas.Dibujos
                            Dim png = d.Item1.Png
                            Using img = XImage.FromStream(Function() New MemoryStream(png))
                                g.DrawImage(img, pag.Margenes.Left + d.Item2.X, pag.Margenes.Top + d.Item2.Y, d.Item2.Width, d.Item2.Height)
                            End Using
                        Next
                    End Using
                Next
                doc.Save(ruta)
            End Using
        End Sub

        ''' <summary>
        ''' Empty here: nothing is released and the loaded bytes stay in Datos.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class PdfPageCollection
        Friend ReadOnly Lista As New List(Of PdfPageBase)
        Private ReadOnly _doc As PdfDocument

        Friend Sub New(doc As PdfDocument)
            _doc = doc
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(i As Integer) As PdfPageBase
            Get
                Return Lista(i)
            End Get
        End Property

        Public Function Add(tamano As SizeF, margenes As PdfMargins) As PdfPageBase
            Dim p As New PdfPageBase(_doc, 0) With {.Tamano = tamano, .Margenes = margenes}
            p.Canvas.ClientSize = New SizeF(tamano.Width - margenes.Left - margenes.Right, tamano.Height - margenes.Top - margenes.Bottom)
            Lista.Add(p)
            Return p
        End Function
    End Class

    Public Class PdfPageBase
        Private ReadOnly _doc As PdfDocument
        Private ReadOnly _numero As Integer
        Friend Tamano As SizeF
        Friend Margenes As New PdfMargins(0)
        Public ReadOnly Property Canvas As New PdfCanvas

        Friend Sub New(doc As PdfDocument, numero As Integer)
            _doc = doc
            _numero = numero
        End Sub

        Public Function ExtractText() As String
            Using d = _doc.Leer()
                Return UglyToad.PdfPig.DocumentLayoutAnalysis.TextExtractor.ContentOrderTextExtractor.GetText(d.GetPage(_numero), False)
            End Using
        End Function

        Public Function ExtractImages() As Image()
            Dim imagenes As New List(Of Image)
            Using d = _doc.Leer()
                For Each img In d.GetPage(_numero).GetImages()
                    Dim bytes As Byte() = Nothing
                    If Not img.TryGetPng(bytes) Then bytes = img.RawMemory.ToArray()
                    Try
                        imagenes.Add(Image.FromStream(New MemoryStream(bytes)))
                    Catch ex As ArgumentException
                        ' Imagen en un formato que GDI+ no lee.
                    End Try
                Next
            End Using
            Return imagenes.ToArray()
        End Function
    End Class
End Namespace

Namespace Global.Spire.Pdf.Graphics

    Public Enum PdfImageType
        Bitmap
    End Enum

    Public Class PdfMargins
        Public Left, Top, Right, Bottom As Single
        Public Sub New(margen As Single)
            Left = margen : Top = margen : Right = margen : Bottom = margen
        End Sub
    End Class

    Public Class PdfImage
        Friend Png As Byte()
        Public Property Width As Integer
        Public Property Height As Integer

        Public Shared Function FromImage(img As Image) As PdfImage
            Using ms As New IO.MemoryStream
                img.Save(ms, Imaging.ImageFormat.Png)
                Return New PdfImage With {.Png = ms.ToArray(), .Width = img.Width, .Height = img.Height}
            End Using
        End Function
    End Class

    Public Class PdfCanvas
        Friend ReadOnly Dibujos As New List(Of Tuple(Of PdfImage, RectangleF))
        Public Property ClientSize As SizeF

        Public Sub DrawImage(img As PdfImage, x As Single, y As Single, ancho As Single, alto As Single)
            Dibujos.Add(Tuple.Create(img, New RectangleF(x, y, ancho, alto)))
        End Sub
    End Class
End Namespace
