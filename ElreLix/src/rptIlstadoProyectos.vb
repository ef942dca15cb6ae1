' Typed report loading rptIlstadoProyectos.rpt, plus an empty cached component kept out of the
' designer toolbox.
Imports System.ComponentModel
Imports ElreLix.InformesCrystal

Public Class rptIlstadoProyectos
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptIlstadoProyectos.rpt")
    End Sub
End Class

<ToolboxItem(False)>
Public Class CachedrptIlstadoProyectos
    Inherits Component

    Public Sub New()
        MyBase.New()
    End Sub
End Class
