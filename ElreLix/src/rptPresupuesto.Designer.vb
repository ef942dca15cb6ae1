Option Strict Off
Option Explicit On

Public Class rptPresupuesto
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptPresupuesto.rpt")
    End Sub



End Class

<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptPresupuesto
    Inherits System.ComponentModel.Component


End Class
