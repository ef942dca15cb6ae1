' Ties a ReportDocument subclass to one fixed report file name, which the constructor passes to
' the base class.
Imports System.ComponentModel

Public Class rptProformaExt
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New(rptProformaExtFileName)
    End Sub

    Private Const rptProformaExtFileName As String = "rptProformaExt.rpt"

End Class

<ToolboxItem(False)>
Public Class CachedrptProformaExt
    Inherits Component
End Class
