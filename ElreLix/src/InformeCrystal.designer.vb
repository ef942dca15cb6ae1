Option Strict Off
Option Explicit On

Public Class rptListadoPartesTrabajo
    Inherits InformesCrystal.ReportDocument
    
    Public Sub New()
        MyBase.New("rptListadoPartesTrabajo.rpt")
    End Sub
End Class
<System.ComponentModel.ToolboxItem(false)>  _
Public Class CachedrptListadoPartesTrabajo
    Inherits System.ComponentModel.Component
    
    Public Sub New()
        MyBase.New
    End Sub
End Class
Public Class rptParteTrabajo
    Inherits InformesCrystal.ReportDocument
    
    Public Sub New()
        MyBase.New("rptParteTrabajo.rpt")
    End Sub
End Class
<System.ComponentModel.ToolboxItem(false)>  _
Public Class CachedrptParteTrabajo
    Inherits System.ComponentModel.Component
    
    Public Sub New()
        MyBase.New
    End Sub
End Class
