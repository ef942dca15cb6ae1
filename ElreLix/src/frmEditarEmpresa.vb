' Declares the fields of a Windows Forms window: text boxes, combo boxes, a check box, group
' boxes, a tab page, two list views with their column headers, buttons, an open-file dialog and a
' string array. The class is Partial, so these declarations join its other partial declarations
' into one form type. Most controls are declared WithEvents, so their events can be bound with
' Handles clauses, while the two Private combo boxes are not.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to any WithEvents field detaches the Handles-bound handlers from the
    ''' old instance and attaches them to the new one, so replacing a control at run time keeps its
    ''' handlers.
    ''' </summary>
    Friend WithEvents txtNombreComercial As TextBox
    Friend WithEvents btnEliminarRepresentante As Button
    Friend WithEvents lvRepresentantes As ListView
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents ColumnHeader35 As ColumnHeader
    Friend WithEvents ColumnHeader36 As ColumnHeader
    Friend WithEvents ColumnHeader12 As ColumnHeader
    Friend WithEvents ColumnHeader23 As ColumnHeader
    Friend WithEvents ColumnHeader24 As ColumnHeader
    Friend WithEvents ColumnHeader25 As ColumnHeader
    Friend WithEvents ColumnHeader26 As ColumnHeader
    Friend WithEvents ColumnHeader27 As ColumnHeader
    Friend WithEvents ColumnHeader28 As ColumnHeader
    Friend WithEvents ColumnHeader29 As ColumnHeader
    Friend WithEvents ColumnHeader30 As ColumnHeader
    Friend WithEvents ColumnHeader31 As ColumnHeader
    Friend WithEvents ColumnHeader32 As ColumnHeader
    Friend WithEvents ColumnHeader33 As ColumnHeader
    Friend WithEvents ColumnHeader34 As ColumnHeader
    Friend WithEvents ColumnHeader37 As ColumnHeader
    Friend WithEvents ColumnHeader38 As ColumnHeader
    Friend WithEvents btnAñadirRepresentante As Button
    Friend WithEvents btnModificarRepresentante As Button
    Friend WithEvents tpConfiguracion As TabPage
    Friend WithEvents gbConfiguracion1 As GroupBox
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents txtEmailContraseña As TextBox
    Friend WithEvents txtEmailServidorSmtp As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents txtTipoIva As ComboBox
    Friend WithEvents txtRegInsdustrial As TextBox
    Friend WithEvents gbObligaciones3 As GroupBox
    Friend WithEvents txtPeriodo347 As ComboBox
    Friend WithEvents cbOblicacion347 As CheckBox
    Friend WithEvents btnEliminarReparto As Button
    Friend WithEvents lvLocal As ListView
    ''' <summary>
    ''' The column headers are separate fields, so removing one here also requires removing every
    ''' statement that refers to it by name.
    ''' </summary>
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader39 As ColumnHeader
    Friend WithEvents ColumnHeader40 As ColumnHeader
    Friend WithEvents ColumnHeader41 As ColumnHeader
    Friend WithEvents ColumnHeader42 As ColumnHeader
    Friend WithEvents ColumnHeader43 As ColumnHeader
    Friend WithEvents ColumnHeader44 As ColumnHeader
    Friend WithEvents ColumnHeader45 As ColumnHeader
    Friend WithEvents ColumnHeader46 As ColumnHeader
    Friend WithEvents ColumnHeader47 As ColumnHeader
    Friend WithEvents ColumnHeader48 As ColumnHeader
    Friend WithEvents btnAñadirReparto As Button
    Friend WithEvents btnModificarReparto As Button
    Friend WithEvents Label40 As Label
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents ColumnHeader49 As ColumnHeader
    Friend WithEvents ColumnHeader50 As ColumnHeader
    Friend WithEvents txtVia As TextBox
    Friend WithEvents txtRutaCertificadoElectronico As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents ofdCertificadoElectronico As OpenFileDialog
    ''' <summary>
    ''' These two combo boxes lack WithEvents, so no Handles clause can name them, and any event
    ''' handling must be attached with AddHandler.
    ''' </summary>
    Private txtPeriodo200 As ComboBox
    Private txtPeriodo202 As ComboBox
    ''' <summary>
    ''' Dim at class level gives a Private field, and the array stays Nothing until assigned, so
    ''' reading or indexing it earlier throws a NullReferenceException.
    ''' </summary>
    Dim permisos As String()
End Class
