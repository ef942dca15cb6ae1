<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarPartidasPresupuestoEx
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

    Friend WithEvents Label1 As Label
    Friend WithEvents txtConcepto As TextBox
    Friend WithEvents txtReferencia As TextBox
    Friend WithEvents btnBuscarServicio As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtDetalle As TextBox
    Friend WithEvents gbPartida As GroupBox
    Friend WithEvents lbTipoRetencion As Label
    Friend WithEvents lbtipoIva As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtRet As ComboBox
    Friend WithEvents txtIva As ComboBox
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents txtDto As TextBox
    Friend WithEvents txtSubTotal As TextBox
    Friend WithEvents txtPrecio As TextBox
    Friend WithEvents txtCantidad As TextBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbFila As Label
    Friend WithEvents lbTiempoBusquedaServicio As Label
    Friend WithEvents tmBusqueda As Timer
    Friend WithEvents lbFecha As Label
    Friend WithEvents tcPartida As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lvListadoMaterial As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents btnEliminarMaterial As Button
    Friend WithEvents btnModificarMaterial As Button
    Friend WithEvents btnAñadirMaterial As Button
    Friend WithEvents pnEditarMaterial As GroupBox
    Friend WithEvents pnMetrosLineales As Panel
    Friend WithEvents txtMLinealesMaterial As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents pnMetrosCuadrados As Panel
    Friend WithEvents txtMedida2Material As TextBox
    Friend WithEvents txtMedida1Material As TextBox
    Friend WithEvents lbmedidas As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents btnBuscarMaterial As Button
    Friend WithEvents txtImporteMaterial As TextBox
    Friend WithEvents txtPrecioMaterial As TextBox
    Friend WithEvents txtCantidadMaterial As TextBox
    Friend WithEvents txtConceptoMaterial As TextBox
    Friend WithEvents txtReferenciaMaterial As TextBox
    Friend WithEvents lbidMaterial As Label
    Friend WithEvents btnCancelarMaterial As Button
    Friend WithEvents btnAceptarMaterial As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lbTiempoBusquedaMaterial As Label
    Friend WithEvents pnCantidadMaterial As Panel
    Friend WithEvents lbUnidad As Label
    Friend WithEvents lbFilaMaterial As Label
    Friend WithEvents lbSumaTotalMateriales As Label
    Friend WithEvents btnGenerarDetalle As Button
    Friend WithEvents gbGenerarDetalle As GroupBox
    Friend WithEvents chCantidadMaterial As CheckBox
    Friend WithEvents chMedidasMaterial As CheckBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents pnEditarServicio As GroupBox
    Friend WithEvents lbIdObrero As Label
    Friend WithEvents btnCancelarServicio As Button
    Friend WithEvents btnAceptarServicio As Button
    Friend WithEvents btnEliminarServicio As Button
    Friend WithEvents btnModificarServicio As Button
    Friend WithEvents btnAñadirServicio As Button
    Friend WithEvents lvListadoServicio As ListView
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader12 As ColumnHeader
    Friend WithEvents lbSumaTotalServicio As Label
    Friend WithEvents btnBuscarObrero As Button
    Friend WithEvents txtNombreObrero As TextBox
    Friend WithEvents txtCif As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtHorasServicio As TextBox
    Friend WithEvents txtPrecioServicio As TextBox
    Friend WithEvents txtTotalServicio As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents lbFilaServicio As Label
End Class
