' Declares a report document for rptListadoEmpresas.rpt and a component class hidden from the
' toolbox.
Imports ElreLix.InformesCrystal

Public Class rptListadoEmpresas

	Inherits ReportDocument

	Public Sub New()
		MyBase.New("rptListadoEmpresas.rpt")

	End Sub

End Class

<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptListadoEmpresas

	Inherits System.ComponentModel.Component

	Public Sub New()

	End Sub
End Class
