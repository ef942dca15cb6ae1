' Part of the stand-ins for the report engine (stubs/CrystalDecisions) and Word (stubs/ElreLix/Office):
' a plain PDF of lines of text, one line per text line (a line wider than the page goes on below),
' A4 pages as needed, written with PdfSharpCore. No layout: DejaVu Sans (Debian's fonts-dejavu-core)
' draws each line as it comes.
Imports System.Collections.Generic
Imports PdfSharpCore.Drawing
Imports PdfSharpCore.Pdf

Namespace Global.ElreLix.Stubs

    Friend Module TextoPdf

        Friend Sub Escribir(ruta As String, lineas As IEnumerable(Of String))
            Dim fuente As New XFont("DejaVu Sans", 9, XFontStyle.Regular, New XPdfFontOptions(PdfFontEncoding.Unicode))
            Using doc As New PdfDocument
                Dim pagina As PdfPage = Nothing, g As XGraphics = Nothing, y As Double = 0
                For Each linea In lineas
                    Dim resto = linea.Replace(vbTab, "    ")
                    Do
                        If g Is Nothing OrElse y > pagina.Height.Point - 40 Then
                            If g IsNot Nothing Then g.Dispose()
                            pagina = doc.AddPage()
                            pagina.Size = PdfSharpCore.PageSize.A4
                            g = XGraphics.FromPdfPage(pagina)
                            y = 40
                        End If
                        ' A line wider than the page goes on below, broken after a space if it has one.
                        Dim n = resto.Length
                        While n > 1 AndAlso g.MeasureString(resto.Substring(0, n), fuente).Width > pagina.Width.Point - 80
                            Dim espacio = resto.LastIndexOf(" "c, n - 2)
                            n = If(espacio > 0, espacio + 1, n - 1)
                        End While
                        g.DrawString(resto.Substring(0, n), fuente, XBrushes.Black, 40, y, XStringFormats.TopLeft)
                        resto = resto.Substring(n)
                        y += 12
                    Loop While resto <> ""
                Next
                If g Is Nothing Then doc.AddPage() Else g.Dispose()
                doc.Save(ruta)
            End Using
        End Sub

    End Module

End Namespace
