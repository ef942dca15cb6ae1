Public Class rptModelo347
  Inherits ElreLix.InformesCrystal.ReportDocument

  Public Sub New()
    MyBase.New("rptModelo347.rpt")
  End Sub

End Class

<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptModelo347
  Inherits Global.System.ComponentModel.Component

#Region "Designer Generated Code "

  Public Sub New()
    MyBase.New()
  End Sub

#End Region

End Class
