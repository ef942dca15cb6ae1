''' <summary>
''' Passes "rptProforma.rpt" to the base report constructor; the companion component only calls its
''' base constructor and is hidden from the toolbox.
''' </summary>
Public Class rptProforma
    Inherits InformesCrystal.ReportDocument

    Sub New()
        MyBase.New("rptProforma.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(false)> _
Public Class CachedrptProforma
    Inherits System.ComponentModel.Component

    Public Sub New()
        MyBase.New()
    End Sub
End Class
