Public Class rptListadoNominas
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoNominas.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoNominas
    Inherits System.ComponentModel.Component

End Class
