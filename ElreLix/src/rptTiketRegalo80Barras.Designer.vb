Public Class rptTiketRegalo80Barras
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptTiketRegalo80Barras.rpt")
    End Sub
End Class

<Global.System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptTiketRegalo80Barras
    Inherits Global.System.ComponentModel.Component

End Class
