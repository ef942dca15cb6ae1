' Ties the rptAlbaranExt.rpt report file to a report class, with an empty companion component.
Imports ElreLix.InformesCrystal

Public Class rptAlbaranExt
    Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptAlbaranExt.rpt")
    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptAlbaranExt
    Inherits System.ComponentModel.Component
End Class
