' Supplies the base ReportDocument with a fixed report file name at construction; its companion
' component is empty.
Imports System.ComponentModel

Public Class rptProformaExt4
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New(rptProformaExt4FileName)
    End Sub

    Private Const rptProformaExt4FileName As String = "rptProformaExt4.rpt"

End Class

<ToolboxItem(False)>
Public Class CachedrptProformaExt4
    Inherits Component
End Class
