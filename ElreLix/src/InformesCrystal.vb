''' <summary>
''' Binds the report to the "rptCarta347.rpt" file through the base constructor, with no other
''' members.
''' </summary>
Public Class rptCarta347
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptCarta347.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptCarta347
    Inherits System.ComponentModel.Component

End Class
