' Declares the controls of a partial Windows Forms form class as fields: text boxes, combo boxes,
' a check box, labels, group boxes, buttons, a timer, and two tab pages each holding a list view
' with column headers. Every control field is Friend WithEvents, so code in the same assembly can
' reach it, and handlers attached with Handles clauses follow whatever control is assigned to the
' field. The only field that is not a control is one Boolean flag.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditarCliente
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtCodigoTramitadora As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents txtNombreGestor As TextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents txtTarifa As ComboBox
    Friend WithEvents Label38 As Label
    Friend WithEvents chIgic As CheckBox
    Friend WithEvents gbComerciales As GroupBox
    Friend WithEvents btnBuscarComercial As Button
    Friend WithEvents lbNombreComercial As Label
    Friend WithEvents lbIdComercial As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents txtCodMunicipio As TextBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers may touch the form's
    ''' controls directly.
    ''' </summary>
    Friend WithEvents tmCodigoPostal As Timer
    Friend WithEvents lbDestino As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents txtSoporteDocumento As TextBox
    Friend WithEvents pnOtrosDni As Panel
    Friend WithEvents txtPais As ComboBox
    Friend WithEvents tpEstancia As TabPage
    Friend WithEvents lvReservas As ListView
    Friend WithEvents ColumnHeader71 As ColumnHeader
    Friend WithEvents ColumnHeader72 As ColumnHeader
    Friend WithEvents ColumnHeader73 As ColumnHeader
    Friend WithEvents ColumnHeader74 As ColumnHeader
    Friend WithEvents ColumnHeader75 As ColumnHeader
    Friend WithEvents ColumnHeader76 As ColumnHeader
    Friend WithEvents ColumnHeader77 As ColumnHeader
    Friend WithEvents tpVehiculos As TabPage
    Friend WithEvents btnEliminarVehiculo As Button
    Friend WithEvents btnAñadirVehiculo As Button
    Friend WithEvents btnModificarVehiculo As Button
    Friend WithEvents lvVehiculos As ListView
    Friend WithEvents ColumnHeader78 As ColumnHeader
    Friend WithEvents ColumnHeader79 As ColumnHeader
    Friend WithEvents ColumnHeader80 As ColumnHeader
    Friend WithEvents ColumnHeader81 As ColumnHeader
    Friend WithEvents ColumnHeader82 As ColumnHeader
    Friend WithEvents ColumnHeader83 As ColumnHeader
    ''' <summary>
    ''' Field declaration order has no effect on the column order shown by a ListView; that comes
    ''' from the order in which headers are added to its Columns collection.
    ''' </summary>
    Friend WithEvents ColumnHeader85 As ColumnHeader
    Friend WithEvents ColumnHeader84 As ColumnHeader
    Friend WithEvents ColumnHeader86 As ColumnHeader
    Friend WithEvents ColumnHeader87 As ColumnHeader
    Friend WithEvents ColumnHeader88 As ColumnHeader
    Friend WithEvents ColumnHeader89 As ColumnHeader
    Friend WithEvents ColumnHeader90 As ColumnHeader
    Friend WithEvents ColumnHeader91 As ColumnHeader
    Friend WithEvents ColumnHeader92 As ColumnHeader
    Friend WithEvents ColumnHeader93 As ColumnHeader
    Friend WithEvents ColumnHeader94 As ColumnHeader

    ''' <summary>
    ''' Dim at class level makes this a Private field, which starts as False.
    ''' </summary>
    Dim guardarCodigoPostal As Boolean
End Class
