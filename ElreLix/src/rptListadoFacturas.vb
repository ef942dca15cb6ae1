''' <summary>
''' Passes rptListadoFacturas.rpt to the base ReportDocument constructor; CachedrptListadoFacturas
''' declares no members and is kept off the toolbox.
''' </summary>
Public Class rptListadoFacturas
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptListadoFacturas.rpt")
    End Sub

End Class

<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoFacturas
    Inherits Global.System.ComponentModel.Component

End Class
