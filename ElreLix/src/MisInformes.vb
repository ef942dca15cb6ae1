' Defines one wrapper class per report layout, each deriving from InformesCrystal.ReportDocument
' and doing nothing but pass a fixed .rpt file name to the base constructor, so a caller chooses a
' layout by choosing which class to create. Each report class is followed by a matching Cached
' class that derives from Component, has no members and is hidden from the designer toolbox. The
' classes share no state and need no call order beyond construction; all further behaviour comes
' from the base classes. System.ComponentModel supplies Component and ToolboxItemAttribute.
Imports System.ComponentModel

Public Class rptFactura1Verifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        ' The string is the only thing that sets this class apart from its siblings, so it must
        ' match the .rpt name exactly; a misspelt name still compiles and fails only when the base
        ' class uses it.
        MyBase.New("rptFactura1Verifactu.rpt")
    End Sub
End Class

''' <summary>
''' ToolboxItem(False) keeps this component out of the designer toolbox; with no members it behaves
''' just like a plain Component.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptFactura1Verifactu
    Inherits Component
End Class

Public Class rptFactura2Verifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFactura2Verifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFactura2Verifactu
    Inherits Component
End Class

Public Class rptFactura2_rodVerifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFactura2_rodVerifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFactura2_rodVerifactu
    Inherits Component
End Class

''' <summary>
''' Same pattern as the classes above; only the file name given to the base constructor differs.
''' </summary>
Public Class rptFacturaMecanica
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaMecanica.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFacturaMecanica
    Inherits Component
End Class

Public Class rptMecanicaVerifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptMecanicaVerifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptMecanicaVerifactu
    Inherits Component
End Class

Public Class rptFactura4Verifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFactura4Verifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFactura4Verifactu
    Inherits Component
End Class

Public Class rptFacturaExt1Verifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt1Verifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFacturaExt1Verifactu
    Inherits Component
End Class

Public Class rptFacturaExt2Verifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt2Verifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFacturaExt2Verifactu
    Inherits Component
End Class

Public Class rptFacturaExt3Verifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt3Verifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFacturaExt3Verifactu
    Inherits Component
End Class

Public Class rptFacturaExt3RojoVerifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt3RojoVerifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFacturaExt3RojoVerifactu
    Inherits Component
End Class

Public Class rptFacturaExt4Verifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExt4Verifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFacturaExt4Verifactu
    Inherits Component
End Class

Public Class rptFacturaExtVerifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaExtVerifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFacturaExtVerifactu
    Inherits Component
End Class

Public Class rptFacturaVerifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFacturaVerifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFacturaVerifactu
    Inherits Component
End Class

''' <summary>
''' Sits beside the Verifactu-suffixed class that passes a different file name, so changing either
''' .rpt file affects only the class that names it.
''' </summary>
Public Class rptFactura2_rod
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFactura2_rod.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFactura2_rod
    Inherits Component
End Class

Public Class rptFactura3Verifactu
    Inherits InformesCrystal.ReportDocument
    Public Sub New()
        MyBase.New("rptFactura3Verifactu.rpt")
    End Sub
End Class

<ToolboxItem(False)> _
Public Class CachedrptFactura3Verifactu
    Inherits Component

End Class

''' <summary>
''' Same pattern again; the blank lines inside the constructor have no effect.
''' </summary>
Public Class rptFactura4
    Inherits InformesCrystal.ReportDocument

    Public Sub New()
        MyBase.New("rptFactura4.rpt")

    End Sub


End Class

''' <summary>
''' Like every other Cached class here, it adds nothing to Component beyond being hidden from the
''' toolbox.
''' </summary>
<ToolboxItem(False)> _
Public Class CachedrptFactura4
    Inherits Component

End Class
