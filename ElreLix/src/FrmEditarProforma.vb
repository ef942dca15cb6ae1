' Declares a window's controls (text boxes, labels, a toolbar of buttons and a save dialog) as
' WithEvents fields so Handles clauses can bind to them, builds them in the constructor, and frees
' the designer's component container on disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditarProforma
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label3 As Label
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnEnviarEmail As ToolStripButton
    Friend WithEvents btmImprimir As ToolStripButton
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents btnConvertirFactura As ToolStripButton

    Dim orden As String

    ''' <summary>
    ''' InitializeComponent must run before any code touches the WithEvents fields.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False on the finalizer path, where other managed objects must not be
            ' touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally runs the base Form cleanup even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
