''' <summary>
''' Ties a report document to rptBalanceSituacion.rpt.
''' </summary>
Public Class rptBalanceSituacion
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptBalanceSituacion.rpt")
    End Sub
End Class

''' <summary>
''' Hidden from the designer toolbox and declares no members.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptBalanceSituacion
    Inherits System.ComponentModel.Component
End Class
