' Partial Windows Forms class holding the form's import controls, a background worker, an Excel
' worksheet reference and row-tracking fields. The constructor builds the controls, and Dispose
' releases the designer's component container before the base form.
Imports System.Math
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer


    Friend WithEvents lbIdBienInversion1 As System.Windows.Forms.Label
    Friend WithEvents pnImportacion As System.Windows.Forms.Panel
    Friend WithEvents pbTiempoImportacion As System.Windows.Forms.ProgressBar
    Friend WithEvents btnContinuarImportacion As System.Windows.Forms.Button
    Friend WithEvents btnPausarImportacion As System.Windows.Forms.Button
    Friend WithEvents btnPararImportacion As System.Windows.Forms.Button
    Friend WithEvents bwImportacion As System.ComponentModel.BackgroundWorker
    Friend WithEvents lbControlImportacion As System.Windows.Forms.Label
    Friend WithEvents btnSaltarImportacion As System.Windows.Forms.Button
    Friend WithEvents btnConfigurarImportacion As System.Windows.Forms.Button
    Public WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents cmsModelosAfectados As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmBorrar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm347 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbUsuario As Label

    Private xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet

    Private filaImportacion As Integer
    Private rwImportacion As DataRow

    ''' <summary>
    ''' Field initializers run before the constructor body, so these values are set before
    ''' InitializeComponent runs.
    ''' </summary>
    Private tiempoEsperaImportacion As Integer = 5
    Private tiempoDormirImportacion As Integer = 100

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent creates them, so no
    ''' control can be used before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, the container's components are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
