' Ties the report file rptPresupuestoExt1.rpt to a ReportDocument subclass.
Imports System.ComponentModel

Public Class rptPresupuestoExt1
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptPresupuestoExt1.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) hides this empty component from the designer toolbox.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptPresupuestoExt1
    Inherits Component

End Class
