''' <summary>
''' Passes "rptProforma3.rpt" to the base report constructor; the companion component only calls its
''' base constructor and is hidden from the toolbox.
''' </summary>
Public Class rptProforma3
    Inherits InformesCrystal.ReportDocument

    Sub New()
        MyBase.New("rptProforma3.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(false)> _
Public Class CachedrptProforma3
    Inherits System.ComponentModel.Component

    Public Sub New()
        MyBase.New()
    End Sub
End Class
