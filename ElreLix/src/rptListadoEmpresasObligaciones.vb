' Passes a fixed report file name to the base report constructor and declares an empty component
' hidden from the designer toolbox.
Imports System.ComponentModel

Public Class rptListadoEmpresasObligaciones 
    Inherits InformesCrystal.ReportDocument
    Public Sub New() 
        MyBase.New("rptListadoEmpresasObligaciones.rpt") 
    End Sub 
End Class

<ToolboxItem(False)>Public Class CachedrptListadoEmpresasObligaciones 
    Inherits Component 

    Public Sub New() 
    End Sub 
End Class
