Public Class rptListadoRecibosNominas
  Inherits ElreLix.InformesCrystal.ReportDocument

  Public Sub New()
    MyBase.New("rptListadoRecibosNominas.rpt")
  End Sub

End Class

<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoRecibosNominas
  Inherits Global.System.ComponentModel.Component

#Region "Designer Generated Code "

  Public Sub New()
    MyBase.New()
  End Sub

#End Region

End Class
