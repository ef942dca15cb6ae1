Public Class rptComisionesComercial
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptComisionesComercial.rpt")
    End Sub

End Class

<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptComisionesComercial
    Inherits System.ComponentModel.Component


End Class
