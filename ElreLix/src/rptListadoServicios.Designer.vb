Public Class rptListadoServicios
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoServicios.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoServicios
    Inherits System.ComponentModel.Component

End Class
