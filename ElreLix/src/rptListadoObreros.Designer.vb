Public Class rptListadoObreros
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoObreros.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoObreros
    Inherits System.ComponentModel.Component

End Class
