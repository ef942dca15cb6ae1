' Binds the attendance report class to its .rpt layout file, and adds an empty cached component
' hidden from the toolbox.
Imports ElreLix.InformesCrystal
Imports System.ComponentModel

Public Class rptControlAsistencia
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptControlAsistencia.rpt")
    End Sub
End Class


<ToolboxItem(False)> _
Public Class CachedrptControlAsistencia
    Inherits Component


    Public Sub New()
        MyBase.New
    End Sub
End Class
