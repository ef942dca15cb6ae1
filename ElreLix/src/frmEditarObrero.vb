' The designer-managed half of the form: the constructor runs InitializeComponent, the control
' fields are declared WithEvents so handlers written with Handles clauses attach to whatever
' control each field holds, and Dispose releases the components container before letting the base
' form release itself. The text boxes cover name and surnames, address parts, contact numbers and
' email, bank details and contract start and end dates.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditarObrero
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form cleanup still runs even if disposing the components
        ' container throws.
        Try
            ' disposing is False when the call comes from the finalizer, where managed objects
            ' must not be touched. The container can also be Nothing if no component needed it, so
            ' both checks are needed before calling it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control to one of them moves its
    ''' Handles-bound handlers to the new instance. Friend lets other code in the same assembly read
    ''' and set the controls directly.
    ''' </summary>
    Friend WithEvents btnAceptar As Button
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents lbid As Label
    Friend WithEvents txtTelefono2 As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtFax As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents txtTelefono As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtPuerta As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents txtProvincia As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtMunicipio As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtCp As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtPiso As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtEsc As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDireccion As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCif As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents txtApellido2 As TextBox
    Friend WithEvents txtApellido1 As TextBox
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents txtVia As TextBox
    Friend WithEvents txtPais As TextBox
    Friend WithEvents btnBuscarDato As Button
    Friend WithEvents tpOtros As TabPage
    Friend WithEvents gb2 As GroupBox
    Friend WithEvents pnIbam As Panel
    Friend WithEvents txtNombreBanco As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtCcc6 As TextBox
    Friend WithEvents txtCcc1 As TextBox
    Friend WithEvents txtCcc5 As TextBox
    Friend WithEvents txtCcc2 As TextBox
    Friend WithEvents txtJornada2 As TextBox
    Friend WithEvents txtJornada1 As TextBox
    Friend WithEvents lbdia As Label
    Friend WithEvents btnAceptarPartida As Button
    Friend WithEvents lbHoras As Label
    Friend WithEvents lbCantidadHoras As Label
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents txtFechaInicioContrato As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtFechaFinContrato As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents lbPermisosUsuario As Label
    Friend WithEvents Label25 As Label
End Class
