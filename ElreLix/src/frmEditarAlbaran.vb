' Designer half of a form for editing an albarán. It declares the controls for a collections list
' with four column headers, collected and pending amount boxes, a work box, a client signature
' picture, an Excel export button and a background worker. The constructor runs
' InitializeComponent, and Dispose releases the designer's component container.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarAlbaran
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is only disposed on an explicit Dispose call, not when disposing is
            ' False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base form's cleanup still runs even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents lvCobros As ListView
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader12 As ColumnHeader
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader30 As ColumnHeader
    Friend WithEvents lbpte As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents txtImportePendiente As TextBox
    Friend WithEvents txtTotalCobrado As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtObra As TextBox
    Friend WithEvents btnExportarExcel As ToolStripButton
    Friend WithEvents pbFirma As PictureBox
    Friend WithEvents gbFirmaCliente As GroupBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

    Private actualizarProducto As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
