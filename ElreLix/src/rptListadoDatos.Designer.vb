Imports System.ComponentModel

Public Class rptListadoDatos
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoDatos.rpt")
    End Sub

End Class

<ToolboxItem(False)> _
Public Class CachedrptListadoDatos
    Inherits Component
End Class
