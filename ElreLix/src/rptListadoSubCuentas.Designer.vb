Option Strict On

Imports ElreLix.InformesCrystal
Imports System.ComponentModel

Public Class rptListadoSubCuentas
    Inherits ReportDocument
	
	Public Sub New()
        MyBase.New("rptListadoSubCuentas.rpt")
    End Sub
	
End Class

<ToolboxItem(False)> _
Public Class CachedrptListadoSubCuentas
	Inherits Component
	
	
End Class
