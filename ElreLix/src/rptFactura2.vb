''' <summary>
''' Passes "rptFactura2.rpt" to the base report constructor; the companion component only calls its
''' base constructor and is hidden from the toolbox.
''' </summary>
Public Class rptFactura2
    Inherits InformesCrystal.ReportDocument

    Sub New()
        MyBase.New("rptFactura2.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(false)> _
Public Class CachedrptFactura2
    Inherits System.ComponentModel.Component

    Public Sub New()
        MyBase.New()
    End Sub
End Class
