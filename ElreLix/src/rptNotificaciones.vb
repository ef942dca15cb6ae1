' Crystal report class that loads rptNotificaciones.rpt through its base class.
Imports System.ComponentModel
Public Class rptNotificaciones
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptNotificaciones.rpt")
    End Sub
End Class

<ToolboxItem(False)> Public Class CachedrptNotificaciones
    Inherits Component
End Class
