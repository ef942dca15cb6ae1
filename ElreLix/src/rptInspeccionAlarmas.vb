Imports System.ComponentModel
Imports ElreLix.InformesCrystal

''' <summary>
'''This is a report class
''' </summary>
Public Class rptInspeccionAlarmas
    Inherits ReportDocument

    Public Sub New()
        ' The layout is loaded from this relative file name, so the file must be found at run
        ' time.
        MyBase.New("rptInspeccionAlarmas.rpt")
    End Sub

End Class

''' <summary>
''' This is a cached report class.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptInspeccionAlarmas
    Inherits Component

    Public Sub New()
    End Sub

End Class
