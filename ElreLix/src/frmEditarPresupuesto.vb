' Declares this Windows Form's controls and one data row field, calls InitializeComponent from the
' constructor, and on disposal releases the component container before the base form cleans up.
Imports System.ComponentModel
Imports System.Threading
Imports System.Net.Mail

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditarPresupuesto
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class attach event handlers to these controls.
    ''' </summary>
    Friend WithEvents txtObra As TextBox
    Friend WithEvents btnGenerarOrdenTrabajo As ToolStripButton
    Friend WithEvents chAceptado As CheckBox
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents lbTipoPartida As Label
    Friend WithEvents ColumnHeader12 As ColumnHeader
    Friend WithEvents lbIdMaterial As Label
    Friend WithEvents ColumnHeader13 As ColumnHeader

    ''' <summary>
    ''' Dim at class level makes this field private to the form.
    ''' </summary>
    Dim rwActividad As DataRow

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed cleanup runs only on explicit disposal, and only when a component container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This is in Finally, so the base form still disposes even if releasing components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
