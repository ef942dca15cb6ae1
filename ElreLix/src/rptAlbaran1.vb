Imports ElreLix.InformesCrystal
Imports System.ComponentModel

''' <summary>
''' Summary description for rptAlbaran1.
''' </summary>
Public Class rptAlbaran1
    Inherits ReportDocument

    Public Sub New()
        ' The template is loaded by this file name, so it must match the .rpt file.
        MyBase.New("rptAlbaran1.rpt")
    End Sub ' New

End Class ' rptAlbaran1

''' <summary>
''' Hidden from the toolbox; kept for design-time report caching.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptAlbaran1 ' NOTE: This class must be in the exact namespace as the Report Designer file (.rpt) in the Resources tree.
    Inherits Component

    Public Sub New()
    End Sub ' New

End Class ' CachedrptAlbaran1
