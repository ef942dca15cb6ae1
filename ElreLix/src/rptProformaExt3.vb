' Subclasses ReportDocument with a fixed report file name; the companion Component subclass
' declares nothing.
Imports System.ComponentModel

Public Class rptProformaExt3
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New(rptProformaExt3FileName)
    End Sub

    Private Const rptProformaExt3FileName As String = "rptProformaExt3.rpt"

End Class

''' <summary>
''' ToolboxItem(False) keeps this class out of the designer toolbox.
''' </summary>
<ToolboxItem(False)>
Public Class CachedrptProformaExt3
    Inherits Component
End Class
