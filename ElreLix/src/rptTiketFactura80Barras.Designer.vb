Public Class rptTiketFactura80Barras
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptTiketFactura80Barras.rpt")
    End Sub
End Class

<Global.System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptTiketFactura80Barras
    Inherits Global.System.ComponentModel.Component

End Class
