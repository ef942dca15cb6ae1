Public Class rptListadoProductos
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoProductos.rpt")
    End Sub

End Class

    <System.ComponentModel.ToolboxItem(False)> _
    Public Class CachedrptListadoProductos
        Inherits System.ComponentModel.Component
#Region "IComponent Implementation"
        Public Sub New()
            MyBase.New()
        End Sub
#End Region
    End Class
