' Binds a ReportDocument subclass to its own report file through the base constructor.
Imports System.ComponentModel

Public Class rptProformaExt2
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New(rptProformaExt2FileName)
    End Sub

    ''' <summary>
    ''' Being a constant, it can be declared after the constructor that uses it.
    ''' </summary>
    Private Const rptProformaExt2FileName As String = "rptProformaExt2.rpt"

End Class

<ToolboxItem(False)>
Public Class CachedrptProformaExt2
    Inherits Component
End Class
