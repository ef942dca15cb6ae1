' Report type whose only behaviour is handing its .rpt file name to the ReportDocument base
' constructor.
Imports ElreLix.InformesCrystal

Public Class rptListadoFacturaComerciales
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptListadoFacturaComerciales.rpt")
    End Sub
End Class
