' Windows Forms partial class holding the declared controls and shared state of a report form with
' two tabbed ListView listings, each with three columns and its own total and selection-sum
' labels, a year NumericUpDown, toolbar buttons and a SaveFileDialog. The constructor builds the
' controls, and Dispose tears them down. A string, a DataTable, a string set and three fonts are
' kept as private instance state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInformBs
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any code added to the constructor belongs after InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose call (disposing True), and the
            ' Nothing check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label3 As Label
    Friend WithEvents lbDesdeEjercicio As Label
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents lbHastaEjercicio As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btmImpListado As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents lvListadoActivo As ListView
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents dieg As TabPage
    Friend WithEvents lbTotalActivo As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lvListadoPasivo As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents Label5 As Label
    Friend WithEvents lbTotalPasivo As Label
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents pnCotejadoActivo As Panel
    Friend WithEvents lbSumaSeleccionActivo As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents pnCotejadoPasivo As Panel
    Friend WithEvents lbSumaSeleccionPasivo As Label
    Friend WithEvents Label8 As Label

    Private filtradoActividad As String
    Private _saldos As System.Data.DataTable

    '== PDF-Utils (variables constantes y helpers) ============================
    Private ReadOnly _prefijosUsados As New HashSet(Of String)

    ''' <summary>
    ''' Each form instance gets its own three fonts, all Arial 9 point and differing only in style.
    ''' </summary>
    Private ReadOnly _negrita As New System.Drawing.Font("Arial", 9, System.Drawing.FontStyle.Bold)
    Private ReadOnly _cursiva As New System.Drawing.Font("Arial", 9, System.Drawing.FontStyle.Italic)
    Private ReadOnly _normal As New System.Drawing.Font("Arial", 9, System.Drawing.FontStyle.Regular)

End Class
