Public Class rptListadoPartesPiezas
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoPartesPiezas.rpt")
    End Sub
End Class

<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoPartesPiezas
    Inherits System.ComponentModel.Component

    Public Sub New()

    End Sub

End Class
