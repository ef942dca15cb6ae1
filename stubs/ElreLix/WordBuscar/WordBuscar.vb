' Parte del sustituto de Word (stubs/ElreLix/Office/Word.vb): buscar y reemplazar en el texto del
' documento, que es lo que modAcademia.generarDiploma usa para rellenar la plantilla.
Namespace Global.Microsoft.Office.Interop.Word

    Public Enum WdReplace
        wdReplaceNone = 0
        wdReplaceOne = 1
        wdReplaceAll = 2
    End Enum

    Partial Public Class Document
        Public ReadOnly Property Content As Range
            Get
                Return New Range(Me)
            End Get
        End Property
    End Class

    Public Class Range
        Public ReadOnly Property Find As Find

        Friend Sub New(doc As Document)
            Find = New Find(doc)
        End Sub
    End Class

    Public Class Find
        Private ReadOnly doc As Document

        Friend Sub New(doc As Document)
            Me.doc = doc
        End Sub

        ''' <summary>Reemplaza la primera aparición, o todas con wdReplaceAll. True si la encontró.</summary>
        Public Function Execute(Optional FindText As Object = Nothing, Optional ReplaceWith As Object = Nothing, Optional Replace As Object = Nothing) As Boolean
            Dim buscado As String = CStr(FindText), i As Integer = doc.texto.IndexOf(buscado, StringComparison.Ordinal)
            If buscado = "" OrElse i < 0 Then Return False
            If CInt(If(Replace, 0)) = WdReplace.wdReplaceAll Then
                doc.texto = doc.texto.Replace(buscado, CStr(ReplaceWith))
            ElseIf CInt(If(Replace, 0)) = WdReplace.wdReplaceOne Then
                doc.texto = doc.texto.Remove(i, buscado.Length).Insert(i, CStr(ReplaceWith))
            End If
            Return True
        End Function
    End Class

End Namespace
