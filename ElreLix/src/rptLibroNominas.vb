''' <summary>
''' Ties the report to the layout file rptLibroNominas.rpt by passing its name to the base
''' constructor.
''' </summary>
Public Class rptLibroNominas
    Inherits InformesCrystal.ReportDocument

    Sub New()
        MyBase.New("rptLibroNominas.rpt")
    End Sub
End Class

''' <summary>
''' Hidden from the designer toolbox, and adds no members to Component.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptLibroNominas
    Inherits System.ComponentModel.Component
End Class
