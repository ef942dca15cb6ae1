' Declares the controls and state of an invoice-editing Windows Forms window, and handles its
' construction and disposal. Each control is held in a WithEvents field, so any handler declared
' with Handles on that field is attached to whatever control the field currently holds. The
' constructor runs InitializeComponent before any other use of the form.
Imports System.Data.OleDb
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditarFactura
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly, not only from this
    ''' form.
    ''' </summary>
    Friend WithEvents btnImportarPartidas As Button
    Friend WithEvents btnModificarEspecificaciones As Button
    Friend WithEvents gb4 As GroupBox
    Friend WithEvents txtEspecificaciones As TextBox
    Friend WithEvents btnEnviarEmail As ToolStripButton
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents lbRuta As Label
    Friend WithEvents lbObra As Label
    Friend WithEvents txtObra As TextBox
    Friend WithEvents btnFacturaAbono As ToolStripButton
    Friend WithEvents pnMencion As Panel
    Friend WithEvents lbIdMencion As Label
    Friend WithEvents lbMencion As Label
    Friend WithEvents btnFacturae As ToolStripButton
    Friend WithEvents btnAnterior As Button
    Friend WithEvents btnPosterior As Button
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents btnImprimirTitulares As ToolStripSplitButton
    Friend WithEvents ImprimirSoloTitularesDeAlbaranToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnGuardarPdfTitulares As ToolStripSplitButton
    Friend WithEvents GuardarPDFSoloTitularesDeAlbaranesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnVerifactu As ToolStripButton
    Friend WithEvents chIgic As CheckBox
    Friend WithEvents imgVerifactu As PictureBox
    Friend WithEvents btnDuplicar As ToolStripButton
    Friend WithEvents lbIdVehiculo As System.Windows.Forms.Label
    Friend WithEvents lbDestino As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtKms As System.Windows.Forms.TextBox

    Dim orden As String
    ''' <summary>
    ''' The Friend scope lets other code in the assembly read or replace this table directly.
    ''' </summary>
    Friend tbFacturas As DataTable
    ''' <summary>
    ''' Both flags start False for each new form instance.
    ''' </summary>
    Dim impresionTitulares As Boolean = False
    Dim enviadoVerifactu As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the components
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call, never when disposing is
            ' False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
