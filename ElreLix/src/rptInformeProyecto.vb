' Typed report loading rptInformeProyecto.rpt, plus an empty cached component kept out of the
' designer toolbox.
Imports System.ComponentModel
Imports ElreLix.InformesCrystal

Public Class rptInformeProyecto
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptInformeProyecto.rpt")
    End Sub
End Class

<ToolboxItem(False)>
Public Class CachedrptInformeProyecto
    Inherits Component

    Public Sub New()
        MyBase.New()
    End Sub
End Class
