' Declares rptInspeccionBies, the report loaded from rptInspeccionBies.rpt that both inspection
' routines fill, plus an empty component.
Imports ElreLix.InformesCrystal

Public Class rptInspeccionBies
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptInspeccionBies.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptInspeccionBies
    Inherits System.ComponentModel.Component

    Public Sub New()
        MyBase.New()
    End Sub
End Class
