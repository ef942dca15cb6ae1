''' <summary>
''' Binds the report class to "rptProforma4.rpt" through the base constructor; the companion
''' component adds no behaviour and is kept off the toolbox.
''' </summary>
Public Class rptProforma4
    Inherits InformesCrystal.ReportDocument

    Sub New()
        MyBase.New("rptProforma4.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(false)> _
Public Class CachedrptProforma4
    Inherits System.ComponentModel.Component

    Public Sub New()
        MyBase.New()
    End Sub
End Class
