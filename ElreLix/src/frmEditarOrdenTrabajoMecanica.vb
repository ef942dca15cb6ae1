' A Windows Forms window that holds text boxes for service, material and order totals, subtotals
' and discounts, plus kilometres and specifications, a PDF save dialog, a toolbar button and a
' completion check box. The constructor builds the controls through InitializeComponent. Dispose
' releases the components container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditarOrdenTrabajoMecanica
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose call, not during finalization,
            ' and only when it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtTotalServ As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txtTotalMater As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents txtTotalOrd As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader25 As ColumnHeader
    Friend WithEvents txtKilometros As TextBox
    Friend WithEvents gb4 As GroupBox
    Friend WithEvents btnModificarEspecificaciones As Button
    Friend WithEvents txtEspecificaciones As TextBox
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents btnGenerarAlbaran As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents chCompletado As CheckBox
    Friend WithEvents lbTelefono As Label
    Friend WithEvents lbIdProducto As Label
    Friend WithEvents ColumnHeader26 As ColumnHeader
    Friend WithEvents ColumnHeader28 As ColumnHeader
    Friend WithEvents ColumnHeader27 As ColumnHeader
    Friend WithEvents ColumnHeader30 As ColumnHeader
    Friend WithEvents ColumnHeader31 As ColumnHeader
    Friend WithEvents txtSubtotalOrden As TextBox
    Friend WithEvents txtDtoOrden As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents txtDtoMaterial As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents txtSubtotalMaterial As TextBox
    Friend WithEvents Label25 As Label

    Dim actualizarEspecificacionOrdenTrabajo As Boolean = False

    ''' <summary>
    ''' WithEvents fields stay Nothing until they are assigned, so InitializeComponent must run
    ''' before the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
