' Wraps the rptListadoRecibosCompra.rpt file name in a ReportDocument subclass, alongside an empty
' companion component.
Imports System.ComponentModel
Imports ElreLix.InformesCrystal


Public Class rptListadoRecibosCompra
    Inherits ReportDocument
    Public Sub New()
        MyBase.New("rptListadoRecibosCompra.rpt")
    End Sub

End Class

''' <summary>
''' Kept out of the designer toolbox, and it adds no members to Component.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptListadoRecibosCompra
    Inherits Component
End Class
