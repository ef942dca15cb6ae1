' Ties rptPiezasFabricadas.rpt to a ReportDocument subclass; the cached class is an empty
' component hidden from the toolbox.
Imports ElreLix.InformesCrystal
Public Class rptPiezasFabricadas
Inherits ReportDocument

Public Sub New()
    MyBase.New("rptPiezasFabricadas.rpt")
End Sub

End Class

<Global.System.ComponentModel.ToolboxItemAttribute(false)>  _
Public Class CachedrptPiezasFabricadas
    Inherits Global.System.ComponentModel.Component

    Public Sub New()
        MyBase.New
    End Sub

End Class
