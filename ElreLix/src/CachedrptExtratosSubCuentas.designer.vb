Imports ElreLix.InformesCrystal
Imports System.ComponentModel

Public Class rptExtratosSubCuentas
Inherits ReportDocument

    Public Sub New()
        MyBase.New("rptExtratosSubCuentas.rpt")
    End Sub

End Class

<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptExtratosSubCuentas
    Inherits System.ComponentModel.Component

End Class
