''' <summary>
''' Ties the rptListadoProveedores.rpt report layout to a report document class.
''' </summary>
Public Class rptListadoProveedores
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptListadoProveedores.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) hides this empty component from the designer toolbox.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptListadoProveedores
    Inherits System.ComponentModel.Component

End Class
