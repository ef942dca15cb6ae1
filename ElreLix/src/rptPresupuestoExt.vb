' Ties the report file rptPresupuestoExt.rpt to a ReportDocument subclass.
Imports System.ComponentModel

Public Class rptPresupuestoExt
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptPresupuestoExt.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) hides this empty component from the designer toolbox.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptPresupuestoExt
    Inherits Component

End Class
