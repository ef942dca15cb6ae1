' Defines a reservation-editing window: the control fields, a background worker, three timers, and
' some form-level state. That state is an activities table, check-in and check-out dates, a room
' list and two flags. The constructor must build the controls before anything uses them, and
' Dispose releases the components container before the base form.
Imports System.ComponentModel
Imports System.Threading
Imports ElreLix.beConfiguracion
Imports Newtonsoft.Json
Imports Spire.Pdf

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditarReserva
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means any method with a Handles clause for this worker or the controls below is
    ''' connected automatically whenever the field is assigned.
    ''' </summary>
    Friend WithEvents bgwClientes As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtFormaPago As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbejercicio As System.Windows.Forms.Label
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lbNumeroContrato As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbApellido2Cliente As System.Windows.Forms.Label
    Friend WithEvents lbApellido1Cliente As System.Windows.Forms.Label
    Friend WithEvents lbNombreCliente As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEnviarPrechekin As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbTitular As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMediador As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tmNunNoches As System.Windows.Forms.Timer
    Friend WithEvents tmHuespedes As System.Windows.Forms.Timer
    Friend WithEvents tmReferenciaCargo As System.Windows.Forms.Timer
    Friend WithEvents btnBloquear As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtCliente As System.Windows.Forms.Label

    ''' <summary>
    ''' Until assigned, tbActividades is Nothing, and checkin and checkout hold Date.MinValue.
    ''' </summary>
    Dim tbActividades As DataTable
    Dim checkin As Date, checkout As Date
    ''' <summary>
    ''' Friend lets other code in the same assembly fill or read this list; being an ArrayList, its
    ''' items come back as Object and need casting.
    ''' </summary>
    Friend arrayHabitaciones As New ArrayList
    ''' <summary>
    ''' Both flags start False, so group handling and searching are off until something sets them.
    ''' </summary>
    Dim grupo As Boolean = False
    Private activarBusqueda As Boolean = False

    ''' <summary>
    ''' InitializeComponent must come first; until it runs, every control field above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if disposing the container throws.
        Try
            ' When disposing is False the container is not touched, and the Nothing check covers
            ' the case where no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
