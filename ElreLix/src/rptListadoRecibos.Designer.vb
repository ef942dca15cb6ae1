Public Class rptListadoRecibos
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoRecibos.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoRecibos
    Inherits System.ComponentModel.Component

End Class
