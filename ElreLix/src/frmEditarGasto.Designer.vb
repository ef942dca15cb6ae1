<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarGasto
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar invalidaciones de formulario generadas por el Diseñador de Windows Forms durante la limpieza del componente.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label13 As Label
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnCambiarEmpresa As Button
    Friend WithEvents txtCif As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents lbIdProveedor As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtFormaPago As ComboBox
    Friend WithEvents lbId As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents txtPlazos As NumericUpDown
    Friend WithEvents Label19 As Label
    Friend WithEvents lvVencimientos As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents Label10 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtTipoRet4 As TextBox
    Friend WithEvents txtTipoRe4 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtCuotaRet4 As TextBox
    Friend WithEvents txtCuotaRe4 As TextBox
    Friend WithEvents txtCuotaIva4 As TextBox
    Friend WithEvents txtTipoRet3 As TextBox
    Friend WithEvents txtTipoRe3 As TextBox
    Friend WithEvents txtTipoIva4 As TextBox
    Friend WithEvents txtCuotaRet3 As TextBox
    Friend WithEvents txtCuotaRe3 As TextBox
    Friend WithEvents txtCuotaIva3 As TextBox
    Friend WithEvents txtBase4 As TextBox
    Friend WithEvents txtTipoRet2 As TextBox
    Friend WithEvents txtTipoRe2 As TextBox
    Friend WithEvents txtCuotaRet2 As TextBox
    Friend WithEvents txtTipoIva3 As TextBox
    Friend WithEvents txtCuotaRe2 As TextBox
    Friend WithEvents txtCuotaIva2 As TextBox
    Friend WithEvents txtBase3 As TextBox
    Friend WithEvents txtCuotaRet1 As TextBox
    Friend WithEvents txtTipoIva2 As TextBox
    Friend WithEvents txtCuotaRe1 As TextBox
    Friend WithEvents txtCuotaIva1 As TextBox
    Friend WithEvents txtBase2 As TextBox
    Friend WithEvents txtTipoRet1 As TextBox
    Friend WithEvents txtTipoIva1 As TextBox
    Friend WithEvents txtTipoRe1 As TextBox
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents txtBase1 As TextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents txtTipoCompra As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents pnPlazos As Panel
    Friend WithEvents Label20 As Label
    Friend WithEvents txtPlazo4 As TextBox
    Friend WithEvents txtPlazo3 As TextBox
    Friend WithEvents txtPlazo2 As TextBox
    Friend WithEvents txtPlazo1 As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
End Class
