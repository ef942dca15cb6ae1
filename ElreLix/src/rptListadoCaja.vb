' Defines a report class that hands its .rpt file name to the base constructor, plus an empty
' component hidden from the toolbox.
Option Explicit On

Imports ElreLix.InformesCrystal

Public Class rptListadoCaja
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptListadoCaja.rpt")
    End Sub
End Class

'''<summary>
'''Summary description for CachedrptListadoCaja.
'''</summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptListadoCaja
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Empty constructor; this component adds no state or members of its own.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
