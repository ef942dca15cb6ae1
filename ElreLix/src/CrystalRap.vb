' Declares one report class per .rpt file, each passing a fixed file name to the
' InformesCrystal.ReportDocument base constructor, and pairs each with a Cached companion derived
' from Component. The classes share no state and need no call order, so a caller chooses a layout
' just by constructing the matching class.
Imports System.ComponentModel
Imports Microsoft.VisualBasic

''' <summary>
''' The constructor takes no arguments, so the report file this class uses is fixed by the literal
''' below; renaming the .rpt file means editing that literal too.
''' </summary>
Public Class rptFactura1
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFactura1.rpt")

    End Sub
End Class

''' <summary>
''' ToolboxItem(False) keeps this component out of the designer toolbox; the class adds no members
''' to Component.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptFactura1
    Inherits Component

End Class

Public Class rptProforma2
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptProforma2.rpt")

    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptProforma2
    Inherits Component

End Class

Public Class rptFactura3
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFactura3.rpt")

    End Sub
End Class

<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptFactura3
    Inherits Component

End Class
''' <summary>
''' Same pattern, with each numbered class bound to its own numbered file name.
''' </summary>
Public Class rptFacturaExt4
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt4.rpt")

    End Sub
End Class
<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptFacturaExt4
    Inherits Component

End Class
Public Class rptFacturaExt3
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt3.rpt")

    End Sub
End Class
<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptFacturaExt3
    Inherits Component

End Class
Public Class rptFacturaExt2
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt2.rpt")

    End Sub
End Class
<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptFacturaExt2
    Inherits Component

End Class
Public Class rptFacturaExt1
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt1.rpt")

    End Sub
End Class
<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptFacturaExt1
    Inherits Component

End Class
''' <summary>
''' The unnumbered class maps to the unnumbered file.
''' </summary>
Public Class rptFacturaExt
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt.rpt")

    End Sub
End Class
<System.ComponentModel.ToolboxItem(False)> _
Public Class CachedrptFacturaExt
    Inherits Component

End Class
