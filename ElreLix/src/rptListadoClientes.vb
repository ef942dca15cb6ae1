''' <summary>
''' Ties the rptListadoClientes.rpt report layout to a report document class.
''' </summary>
Public Class rptListadoClientes
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptListadoClientes.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) hides this empty component from the designer toolbox.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptListadoClientes
    Inherits System.ComponentModel.Component

End Class
