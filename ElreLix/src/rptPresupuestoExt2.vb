' Ties the report file rptPresupuestoExt2.rpt to a ReportDocument subclass.
Imports System.ComponentModel

Public Class rptPresupuestoExt2
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptPresupuestoExt2.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) hides this empty component from the designer toolbox.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptPresupuestoExt2
    Inherits Component

End Class
