' Ties the report file rptPresupuesto2.rpt to a ReportDocument subclass.
Imports System.ComponentModel

Public Class rptPresupuesto2
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptPresupuesto2.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) hides this empty component from the designer toolbox.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptPresupuesto2
    Inherits Component

End Class
