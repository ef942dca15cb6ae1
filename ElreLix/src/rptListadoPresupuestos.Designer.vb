Option Strict Off
Option Explicit On

Public Class rptListadoPresupuestos
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoPresupuestos.rpt")
    End Sub



End Class

<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoPresupuestos
    Inherits System.ComponentModel.Component


End Class
