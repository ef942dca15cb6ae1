' Declares a form whose controls include five tab pages, each holding a grid with two text columns
' and three check-box columns, plus a three-column list view, a button, and text boxes with
' labels. It also keeps a permissions table and a string array, neither of which is used here. The
' constructor builds the controls through InitializeComponent, and Dispose releases the component
' container before the base form tears down its own resources.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditarUsuario
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers attach to these controls through Handles clauses, and Friend
    ''' access lets any code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents DataGridViewCheckBoxColumn18 As DataGridViewCheckBoxColumn
    Friend WithEvents tpVehiculosLogistica As TabPage
    Friend WithEvents dgvVehiculosLogistica As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn13 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn19 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn20 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn21 As DataGridViewCheckBoxColumn
    Friend WithEvents tpAlmacen As TabPage
    Friend WithEvents dgvAlmacen As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn15 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn22 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn23 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn24 As DataGridViewCheckBoxColumn
    Friend WithEvents tpExtintores As TabPage
    Friend WithEvents dgvExtintores As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn17 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn25 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn26 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn27 As DataGridViewCheckBoxColumn
    Friend WithEvents tpAcademia As TabPage
    Friend WithEvents dgvAcademia As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn19 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn28 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn29 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn30 As DataGridViewCheckBoxColumn
    Friend WithEvents tpHospedaje As TabPage
    Friend WithEvents dgvHospedaje As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn21 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn31 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn32 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn33 As DataGridViewCheckBoxColumn
    ''' <summary>
    ''' The list view shows its rows in three columns, one for each header declared below.
    ''' </summary>
    Friend WithEvents lvEmpresas As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents btnAñadirEmpresa As Button
    Friend WithEvents lbFila As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn13 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn14 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn15 As DataGridViewCheckBoxColumn
    Friend WithEvents txtLicencia As TextBox
    Friend WithEvents lbLicencia As Label

    ''' <summary>
    ''' A class-level Dim is Private, so tbPermisos is reachable only inside this form; both it and
    ''' permisoUsuarios stay Nothing until assigned, and code reading them must allow for that.
    ''' </summary>
    Dim tbPermisos As DataTable
    Friend permisoUsuarios() As String

    ''' <summary>
    ''' InitializeComponent must run before any control is touched, since every WithEvents field
    ''' above is Nothing until it creates and assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects must not be touched, so the container is released only on an explicit
            ' Dispose and only when it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
