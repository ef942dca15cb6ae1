Option Strict Off
Option Explicit On


Public Class rptIncidencias
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptIncidencias.rpt")
    End Sub

End Class

<Global.System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptIncidencias
    Inherits System.ComponentModel.Component
End Class
