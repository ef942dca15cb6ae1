Option Strict Off
Option Explicit On

Public Class rptListadoAlbaranes
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoAlbaranes.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoAlbaranes
    Inherits System.ComponentModel.Component

    Public Sub New()
        MyBase.New()
    End Sub
End Class
