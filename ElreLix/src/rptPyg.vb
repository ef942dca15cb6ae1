''' <summary>
''' Ties a report document to rptPyg.rpt.
''' </summary>
Public Class rptPyg
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptPyg.rpt")
    End Sub
End Class

''' <summary>
''' Empty component that the attribute keeps out of the toolbox.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptPyg
    Inherits System.ComponentModel.Component
End Class
