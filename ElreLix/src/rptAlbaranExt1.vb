Imports ElreLix.InformesCrystal
Imports System.ComponentModel

''' <summary>
''' Summary description for rptAlbaranExt1.
''' </summary>
Public Class rptAlbaranExt1
    Inherits ReportDocument

    Public Sub New()
        ' Must match the extended template's .rpt file name, which is how the template is found.
        MyBase.New("rptAlbaranExt1.rpt")
    End Sub ' New

End Class ' rptAlbaranExt1

''' <summary>
''' Hidden from the toolbox; kept for design-time report caching.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptAlbaranExt1 ' NOTE: This class must be in the exact namespace as the Report Designer file (.rpt) in the Resources tree.
    Inherits Component

    Public Sub New()
    End Sub ' New

End Class ' CachedrptAlbaranExt1
