' Ties the report file rptPresupuesto1.rpt to a ReportDocument subclass.
Imports System.ComponentModel

Public Class rptPresupuesto1
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptPresupuesto1.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) hides this empty component from the designer toolbox.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptPresupuesto1
    Inherits Component

End Class
