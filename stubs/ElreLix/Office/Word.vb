' Stand-in for Word automation (Microsoft.Office.Interop.Word): no Office can be had here.
' A document holds its text, one paragraph per line (read from a .docx's paragraphs, an .rtf's
' text, or a plain file); Save and SaveAs write it in the file's format: a .docx of those
' paragraphs, with wdFormatPDF a PDF of them (stubs/ElreLix/Pdf/TextoPdf.vb), else plain text.
' Printing has no device here: PrintOut is accepted.
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Global.Microsoft.Office.Interop.Word

    Public Enum WdSaveFormat
        ''' <summary>
        ''' In Word wdFormatPDF is 17; SaveAs here matches only this enum value, so a literal 17
        ''' saves plain text or a .docx instead of a PDF.
        ''' </summary>
        wdFormatPDF = 1
    End Enum

    <ComVisible(True), ProgId("Word.Application")>
    Public Class Application
        Public ReadOnly Property Documents As New Documents
        Public Property Visible As Boolean
        Public ReadOnly Property WordBasic As New WordBasic

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As Document
            Get
                ' With no document open this gives Nothing, where Word raises an error.
                Return Documents.lista.LastOrDefault()
            End Get
        End Property

        Public Sub PrintOut(Optional Background As Object = Nothing)
        End Sub

        Public Sub Quit(Optional SaveChanges As Object = Nothing, Optional OriginalFormat As Object = Nothing, Optional RouteDocument As Object = Nothing)
            ' Documents are dropped without saving whatever SaveChanges holds, where Word asks
            ' about unsaved changes when SaveChanges is omitted.
            Documents.lista.Clear()
        End Sub
    End Class

    ''' <summary>The old macro interface: FilePrintSetup picks the printer, of which there is none here.</summary>
    Public Class WordBasic
        Public Sub FilePrintSetup(Optional Order As Object = Nothing, Optional Printer As Object = Nothing, Optional DoNotSetAsSysDefault As Object = Nothing)
        End Sub
    End Class

    Public Class Documents
        Implements IEnumerable
        Friend ReadOnly lista As New List(Of Document)

        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional AddToRecentFiles As Object = Nothing,
                             Optional PasswordDocument As Object = Nothing, Optional PasswordTemplate As Object = Nothing, Optional Revert As Object = Nothing,
                             Optional WritePasswordDocument As Object = Nothing, Optional WritePasswordTemplate As Object = Nothing, Optional Format As Object = Nothing,
                             Optional Encoding As Object = Nothing, Optional Visible As Object = Nothing, Optional OpenAndRepair As Object = Nothing,
                             Optional DocumentDirection As Object = Nothing, Optional NoEncodingDialog As Object = Nothing, Optional XMLTransform As Object = Nothing) As Document
            Dim ruta As String = Path.GetFullPath(CStr(FileName).Replace("\"c, Path.DirectorySeparatorChar))
            Dim doc As New Document(Me) With {.FullName = ruta}
            If Path.GetExtension(ruta).ToLowerInvariant() = ".docx" Then
                Using zip As ZipArchive = ZipFile.OpenRead(ruta), xml As Stream = zip.GetEntry("word/document.xml").Open()
                    Dim w As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"
                    doc.texto = String.Join(vbCr, From p In XDocument.Load(xml).Descendants(w + "p") Select String.Concat(From t In p.Descendants(w + "t") Select t.Value))
                End Using
            ElseIf Path.GetExtension(ruta).ToLowerInvariant() = ".rtf" Then
                ' The text of the RTF: the font table and control words go, \par and \line end a paragraph.
                Dim rtf = Regex.Replace(File.ReadAllText(ruta), "\{\\fonttbl(\{[^}]*\}|[^{}])*\}", "")
                doc.texto = Regex.Replace(rtf, "\\u(-?\d+)\??|\\'([0-9a-f]{2})|\\(par|line|tab)\b ?|\\([\\{}])|\\[a-z]+-?\d* ?|[{}\r\n]",
                    Function(m) If(m.Groups(1).Success, ChrW(CInt(m.Groups(1).Value) And &HFFFF).ToString, If(m.Groups(2).Success, ChrW(Convert.ToInt32(m.Groups(2).Value, 16)).ToString,
                        If(m.Groups(3).Success, If(m.Groups(3).Value = "tab", vbTab, vbCr), m.Groups(4).Value))), RegexOptions.IgnoreCase).TrimEnd(ChrW(13))
            Else
                doc.texto = File.ReadAllText(ruta)
            End If
            lista.Add(doc)
            Return doc
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lista.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Document
        Private ReadOnly documentos As Documents
        Friend texto As String = ""
        Public Property FullName As String

        Friend Sub New(documentos As Documents)
            Me.documentos = documentos
        End Sub

        Public Sub Save()
            If Path.GetExtension(FullName).ToLowerInvariant() <> ".docx" Then File.WriteAllText(FullName, texto) : Return
            Dim w As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"
            Dim cuerpo As New XElement(w + "document", New XAttribute(XNamespace.Xmlns + "w", w.NamespaceName), New XElement(w + "body",
                From p In texto.Split(ChrW(13)) Select New XElement(w + "p", New XElement(w + "r", New XElement(w + "t", New XAttribute(XNamespace.Xml + "space", "preserve"), p)))))
            Dim partes As New Dictionary(Of String, String) From {
                {"[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/word/document.xml"" ContentType=""application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml""/></Types>"},
                {"_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""word/document.xml""/></Relationships>"},
                {"word/document.xml", cuerpo.ToString(SaveOptions.DisableFormatting)}}
            File.Delete(FullName)
            Using zip As ZipArchive = ZipFile.Open(FullName, ZipArchiveMode.Create)
                For Each parte In partes
                    Using escritor As New StreamWriter(zip.CreateEntry(parte.Key).Open())
                        escritor.Write("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" & parte.Value)
                    End Using
                Next
            End Using
        End Sub

        Public Sub SaveAs(FileName As Object, Optional FileFormat As Object = Nothing, Optional LockComments As Object = Nothing, Optional Password As Object = Nothing,
                          Optional AddToRecentFiles As Object = Nothing, Optional WritePassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                          Optional EmbedTrueTypeFonts As Object = Nothing, Optional SaveNativePictureFormat As Object = Nothing, Optional SaveFormsData As Object = Nothing,
                          Optional SaveAsAOCELetter As Object = Nothing, Optional Encoding As Object = Nothing, Optional InsertLineBreaks As Object = Nothing,
                          Optional AllowSubstitutions As Object = Nothing, Optional LineEnding As Object = Nothing, Optional AddBiDiMarks As Object = Nothing)
            FullName = Path.GetFullPath(CStr(FileName).Replace("\"c, Path.DirectorySeparatorChar))
            If WdSaveFormat.wdFormatPDF.Equals(FileFormat) Then ElreLix.Stubs.TextoPdf.Escribir(FullName, texto.Split({vbCrLf, vbCr, vbLf}, StringSplitOptions.None)) Else Save()
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' Without SaveChanges True the changes are dropped silently, where Word asks the user.
            If TypeOf SaveChanges Is Boolean AndAlso CBool(SaveChanges) Then Save()
            documentos.lista.Remove(Me)
        End Sub
    End Class

End Namespace
