<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarProformaExt
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents gb4 As GroupBox
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSerie As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents gb3 As GroupBox
    Friend WithEvents pnMencion As Panel
    Friend WithEvents lbIdMencion As Label
    Friend WithEvents lbMencion As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label13 As Label
    Friend WithEvents lvVencimientos As ListView
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader30 As ColumnHeader
    Friend WithEvents Label12 As Label
    Friend WithEvents btnImportarPresupuesto As Button
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents btnModificarEspecificaciones As Button
    Friend WithEvents txtEspecificaciones As TextBox
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents lbidProyecto As Label
    Friend WithEvents btnEliminarPartida As Button
    Friend WithEvents btnModificarPartida As Button
    Friend WithEvents btnAñadirPartida As Button
    Friend WithEvents lvTotales As ListView
    Friend WithEvents ColumnHeader21 As ColumnHeader
    Friend WithEvents ColumnHeader22 As ColumnHeader
    Friend WithEvents ColumnHeader23 As ColumnHeader
    Friend WithEvents ColumnHeader24 As ColumnHeader
    Friend WithEvents ColumnHeader25 As ColumnHeader
    Friend WithEvents ColumnHeader26 As ColumnHeader
    Friend WithEvents ColumnHeader27 As ColumnHeader
    Friend WithEvents ColumnHeader28 As ColumnHeader
    Friend WithEvents ColumnHeader29 As ColumnHeader
    Friend WithEvents Label2 As Label
    Friend WithEvents gb2 As GroupBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtObra As TextBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents chImprIbam As CheckBox
    Friend WithEvents txtFormaPago As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents pnIbam As Panel
    Friend WithEvents Label17 As Label
    Friend WithEvents txtCcc6 As TextBox
    Friend WithEvents txtCcc1 As TextBox
    Friend WithEvents txtCcc5 As TextBox
    Friend WithEvents txtCcc2 As TextBox
    Friend WithEvents txtCcc4 As TextBox
    Friend WithEvents txtCcc3 As TextBox
    Friend WithEvents pnPlazos As Panel
    Friend WithEvents txtPlazos As NumericUpDown
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents txtPlazo4 As TextBox
    Friend WithEvents txtPlazo3 As TextBox
    Friend WithEvents txtPlazo2 As TextBox
    Friend WithEvents txtPlazo1 As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents chRecargo As CheckBox
    Friend WithEvents lbidcliente As Label
    Friend WithEvents lbRuta As Label
    Friend WithEvents lbCif As Label
    Friend WithEvents lbPoblacion As Label
    Friend WithEvents lbdireccion As Label
    Friend WithEvents lbCliente As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents txtNombreCliente As TextBox
    Friend WithEvents txtCif As TextBox
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents lbId As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnEnviarEmail As ToolStripButton
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents btnConvertirFactura As ToolStripButton
End Class
