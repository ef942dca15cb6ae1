' Ties the report class to its rptInspeccionSeñalizacion.rpt layout; the cached companion is an
' empty component hidden from the toolbox.
Imports ElreLix.InformesCrystal
Imports System.ComponentModel

Public Class rptInspeccionSeñalizacion
    Inherits ElreLix.InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptInspeccionSeñalizacion.rpt")
    End Sub

End Class

<ToolboxItem(False)> Public Class CachedrptInspeccionSeñalizacion
    Inherits ComponentModel.Component

    Public Sub New()
    End Sub

End Class
