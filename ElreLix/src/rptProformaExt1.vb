' Construction passes a fixed report file name to the base ReportDocument; the paired component
' class is empty.
Imports System.ComponentModel

Public Class rptProformaExt1
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New(rptProformaExt1FileName)
    End Sub

    Private Const rptProformaExt1FileName As String = "rptProformaExt1.rpt"

End Class

<ToolboxItem(False)>
Public Class CachedrptProformaExt1
    Inherits Component
End Class
