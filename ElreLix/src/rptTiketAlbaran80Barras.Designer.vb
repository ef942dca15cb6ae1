Public Class rptTiketAlbaran80Barras
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptTiketAlbaran80Barras.rpt")
    End Sub
End Class

<Global.System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptTiketAlbaran80Barras
    Inherits Global.System.ComponentModel.Component

End Class
