''' <summary>
''' Creates a report object by passing the file name rptCertificadoOperaciones.rpt to the
''' InformesCrystal.ReportDocument base constructor.
''' </summary>
Public Class rptCertificadoOperaciones
  Inherits InformesCrystal.ReportDocument

  Public Sub New()
    MyBase.New("rptCertificadoOperaciones.rpt")
  End Sub

End Class
