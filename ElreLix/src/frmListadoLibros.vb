' Declares the fields of a Windows Forms form: the controls for its toolbar, panels and buttons, a
' save dialog for PDF files, a background worker, a timer, and the form's filter and SII state.
' The constructor creates the controls, and Dispose releases the component container before the
' base form.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmListadoLibros
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnPeriodos As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAñadir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnModificar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btmImpListado As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PnLibro As System.Windows.Forms.Panel
    Friend WithEvents btnIngresos As System.Windows.Forms.Button
    Friend WithEvents btnGastos As System.Windows.Forms.Button
    Friend WithEvents sfdPdf As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnExportarExcel As ToolStripButton
    Friend WithEvents btnRequerimientoAeat As ToolStripButton
    Friend WithEvents btnExportarExcel2 As ToolStripSplitButton
    Friend WithEvents btnExportarExcelCai As ToolStripMenuItem
    Friend WithEvents ExcelGestorsolToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnAeatSii As ToolStripButton
    Friend WithEvents btnDescargarFacturas As ToolStripButton
    Friend WithEvents bwSii As System.ComponentModel.BackgroundWorker
    Friend WithEvents ExcelCAICONTAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnNominas As System.Windows.Forms.Button
    Friend WithEvents tmBusqueda As System.Windows.Forms.Timer

    ''' <summary>
    ''' Private and uninitialized, so it stays Nothing until assigned.
    ''' </summary>
    Dim tbActividades As DataTable
    ''' <summary>
    ''' Friend filter strings default to Nothing, not empty, until other code in the assembly sets
    ''' them.
    ''' </summary>
    Friend filtradoFechaDesde As String
    Friend filtradoFechaHasta As String
    Friend filtradoMes As String
    ''' <summary>
    ''' Defaults to False until set from outside.
    ''' </summary>
    Friend permisoEscritura As Boolean
    Friend sii As Boolean
    ''' <summary>
    ''' Unlike the Friend strings above, these start as empty strings.
    ''' </summary>
    Dim ejercicioSii As String = ""
    Dim periodoSii As String = ""

    ''' <summary>
    ''' InitializeComponent must run first; until then every WithEvents control field is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base form is disposed even if disposing the container throws.
        Try
            ' Managed components are released only on explicit disposal, and only if a container
            ' was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
