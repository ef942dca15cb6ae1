''' <summary>
''' Ties a report document to rptSumasySaldos.rpt by file name.
''' </summary>
Public Class rptSumasySaldos
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptSumasySaldos.rpt")
    End Sub
End Class

''' <summary>
''' Declares no members and stays hidden from the toolbox.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptSumasySaldos
    Inherits System.ComponentModel.Component
End Class
