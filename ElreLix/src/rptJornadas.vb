' Binds the report file rptJornadas.rpt to a report class, and declares an empty component hidden
' from the toolbox.
Imports System.ComponentModel


Public Class rptJornadas
Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptJornadas.rpt")
    End Sub

End Class

<ToolboxItem(False)>
Public Class CachedrptJornadas
    Inherits Component

End Class
