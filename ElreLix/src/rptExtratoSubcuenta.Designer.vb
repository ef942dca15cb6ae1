Option Strict On

Imports ElreLix.InformesCrystal
Imports System.ComponentModel

Public Class rptExtratoSubcuenta
    Inherits ReportDocument
	
	Public Sub New()
        MyBase.New("rptExtratoSubcuenta.rpt")
    End Sub
	
End Class

<ToolboxItem(False)> _
Public Class CachedrptExtratoSubcuenta
	Inherits Component
	
	
End Class
