Option Strict Off
Option Explicit On

Public Class rptAlbaran
		Inherits InformesCrystal.ReportDocument

	Public Sub New()
        MyBase.New("rptAlbaran.rpt")
	End Sub
End Class

<System.ComponentModel.ToolboxItem(False)>
Public Class CachedrptAlbaran
	Inherits System.ComponentModel.Component

	Public Sub New()
        MyBase.New()
	End Sub
End Class
