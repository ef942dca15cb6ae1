''' <summary>
''' Binds the report class to "rptListadoProformas.rpt" through the base constructor; the companion
''' component adds no behaviour and is kept off the toolbox.
''' </summary>
Public Class rptListadoProformas
    Inherits InformesCrystal.ReportDocument

    Sub New()
        MyBase.New("rptListadoProformas.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(false)> _
Public Class CachedrptListadoProformas
    Inherits System.ComponentModel.Component

    Public Sub New()
        MyBase.New()
    End Sub
End Class
