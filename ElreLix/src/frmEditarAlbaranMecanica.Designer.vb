<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditarAlbaranMecanica
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gb2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtVehiculo As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lbidcliente As System.Windows.Forms.Label
    Friend WithEvents lbCif As System.Windows.Forms.Label
    Friend WithEvents lbPoblacion As System.Windows.Forms.Label
    Friend WithEvents lbdireccion As System.Windows.Forms.Label
    Friend WithEvents lbCliente As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents txtCif As System.Windows.Forms.TextBox
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents lbejercicio As System.Windows.Forms.Label
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btmImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTotalPartidas As System.Windows.Forms.TextBox
    Friend WithEvents lvTotalesPartida As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnEditarPartida As System.Windows.Forms.GroupBox
    Friend WithEvents txtIvaPartida As System.Windows.Forms.ComboBox
    Friend WithEvents lbtipoIvaPartida As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCantidadPartida As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarPartida As System.Windows.Forms.Button
    Friend WithEvents txtTotalPartida As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecioPartida As System.Windows.Forms.TextBox
    Friend WithEvents txtConceptoPartida As System.Windows.Forms.TextBox
    Friend WithEvents txtReferenciaPartida As System.Windows.Forms.TextBox
    Friend WithEvents lbFilaPartida As System.Windows.Forms.Label
    Friend WithEvents btnCancelarPartida As System.Windows.Forms.Button
    Friend WithEvents btnAceptarPartida As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnEliminarPartida As System.Windows.Forms.Button
    Friend WithEvents btnModificarPartida As System.Windows.Forms.Button
    Friend WithEvents btnAñadirPartida As System.Windows.Forms.Button
    Friend WithEvents lvPartidas As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBloqueo As System.Windows.Forms.CheckBox
    Friend WithEvents gb4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnModificarEspecificaciones As System.Windows.Forms.Button
    Friend WithEvents txtEspecificaciones As System.Windows.Forms.TextBox
    Friend WithEvents tmBuscarPartida As System.Windows.Forms.Timer
    Friend WithEvents lbIdProducto As Label
    Friend WithEvents txtNombreComercial As ComboBox
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnGenerarFactura As ToolStripButton
    Friend WithEvents chFacturado As CheckBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtKms As TextBox
    Friend WithEvents txtDtoPartida As TextBox
    Friend WithEvents txtSubTotalPartida As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents lbTelefono As Label

    Dim actualizarEspecificacionAlbaran As Boolean = False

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
End Class
