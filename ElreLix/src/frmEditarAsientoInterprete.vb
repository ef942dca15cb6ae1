' Declares a Windows Forms form class, marked as designer-generated, with its buttons, labels,
' panels, check box, group box, column header and context menu item, and the per-instance state it
' keeps: data tables, a data row, integer and double coordinates, a permission string array, and
' two dictionaries keyed by controls and column headers.
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Button
Imports ElreLix.ClasesPropias
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that methods with a Handles clause on these fields are attached to
    ''' the control's events, and are moved to the new control whenever a field is given another
    ''' one.
    ''' </summary>
    Friend WithEvents btnDescargarDocumento As System.Windows.Forms.Button
    Friend WithEvents btnCentrarDocumento As System.Windows.Forms.Button
    Friend WithEvents btnInterpretarAutomatico As System.Windows.Forms.Button
    Friend WithEvents lbFila As System.Windows.Forms.Label
    Friend WithEvents pnPaginas As System.Windows.Forms.Panel
    Friend WithEvents lbTipoPdf As System.Windows.Forms.Label
    Friend WithEvents chAuto As System.Windows.Forms.CheckBox
    Friend WithEvents lbTotalPaginas As System.Windows.Forms.Label
    Friend WithEvents lbPagina As System.Windows.Forms.Label
    Friend WithEvents btnMaginaMas As System.Windows.Forms.Button
    Friend WithEvents btnPaginaMenos As System.Windows.Forms.Button
    Friend WithEvents gbInterprete As System.Windows.Forms.GroupBox
    Friend WithEvents pnInterprete As System.Windows.Forms.Panel
    Friend WithEvents btnDescomponerPdf As System.Windows.Forms.Button
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents lbRevisarDocumento As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnInterpretacionIa As System.Windows.Forms.Button
    Friend WithEvents cmsEjercicio As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EjercicioActualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Private, unlike the Friend fields, so only this class can reach it.
    ''' </summary>
    Private tbCoordenadas As System.Data.DataTable
    Friend rwActividad As System.Data.DataRow
    Friend interpretacionY As Integer
    Friend interpretacionH As Integer
    ''' <summary>
    ''' Kept as Double rather than Integer, so fractional values are not rounded.
    ''' </summary>
    Friend PBORIGEN_W As Double
    Friend PBORIGEN_H As Double
    ''' <summary>
    ''' Not declared WithEvents, so no Handles clause can bind to this panel's events.
    ''' </summary>
    Friend pnMarcadorSeleccionado As System.Windows.Forms.Panel
    Private tbSujetos As System.Data.DataTable
    Private permisoEscrituraContabilidad As String()
    ''' <summary>
    ''' Both fields share one Integer declaration, and each starts at zero on a new form.
    ''' </summary>
    Private mouseX, mouseY As Integer
    Private ejercicioOrigen As Integer
    Private _botonesLaterales As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' Keyed by control instance, so each control maps to at most one Rectangle; the field stays
    ''' Nothing until it is assigned.
    ''' </summary>
    Private _original As Dictionary(Of System.Windows.Forms.Control, System.Drawing.Rectangle)
    ''' <summary>
    ''' Uses the same keying rule, with at most one Integer for each ColumnHeader.
    ''' </summary>
    Private _columnasOriginales As Dictionary(Of System.Windows.Forms.ColumnHeader, Integer)
End Class
