<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmListadoPresupuestos
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New Label()
        Me.udEjercicio = New NumericUpDown()
        Me.Label2 = New Label()
        Me.txtActividad = New ComboBox()
        Me.Label3 = New Label()
        Me.txtBuscar = New TextBox()
        Me.btnAñadir = New Button()
        Me.btnModificar = New Button()
        Me.lbDestino = New Label()
        Me.lvListado = New ListView()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.ColumnHeader2 = New ColumnHeader()
        Me.ColumnHeader3 = New ColumnHeader()
        Me.ColumnHeader4 = New ColumnHeader()
        Me.ColumnHeader5 = New ColumnHeader()
        Me.ColumnHeader6 = New ColumnHeader()
        Me.ColumnHeader7 = New ColumnHeader()
        Me.ColumnHeader8 = New ColumnHeader()
        Me.ColumnHeader9 = New ColumnHeader()
        Me.SuspendLayout()
        Me.Label1.Location = New Point(8, 11)
        Me.Label1.Size = New Size(69, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Ejercicio"
        Me.udEjercicio.Location = New Point(83, 8)
        Me.udEjercicio.Size = New Size(60, 22)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.udEjercicio.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.Label2.Location = New Point(149, 11)
        Me.Label2.Size = New Size(69, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Actividad"
        Me.txtActividad.Location = New Point(224, 8)
        Me.txtActividad.Size = New Size(220, 22)
        Me.txtActividad.Name = "txtActividad"
        Me.Label3.Location = New Point(450, 11)
        Me.Label3.Size = New Size(48, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Buscar"
        Me.txtBuscar.Location = New Point(504, 8)
        Me.txtBuscar.Size = New Size(200, 22)
        Me.txtBuscar.Name = "txtBuscar"
        Me.btnAñadir.Location = New Point(710, 8)
        Me.btnAñadir.Size = New Size(90, 22)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Text = "Añadir"
        Me.btnModificar.Location = New Point(806, 8)
        Me.btnModificar.Size = New Size(90, 22)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Text = "Modificar"
        Me.lbDestino.Visible = False
        Me.lbDestino.Location = New Point(902, 8)
        Me.lbDestino.Size = New Size(10, 22)
        Me.lbDestino.Name = "lbDestino"
        Me.lvListado.Location = New Point(8, 34)
        Me.lvListado.Size = New Size(928, 518)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.Width = 80
        Me.ColumnHeader3.Text = "Número"
        Me.ColumnHeader3.Width = 90
        Me.ColumnHeader4.Text = "Cliente"
        Me.ColumnHeader4.Width = 250
        Me.ColumnHeader5.Text = "Obra"
        Me.ColumnHeader5.Width = 180
        Me.ColumnHeader6.Text = "Base"
        Me.ColumnHeader6.Width = 80
        Me.ColumnHeader7.Text = "IVA"
        Me.ColumnHeader7.Width = 70
        Me.ColumnHeader8.Text = "Total"
        Me.ColumnHeader8.Width = 80
        Me.ColumnHeader9.Text = "Situación"
        Me.ColumnHeader9.Width = 80
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(960, 600)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnAñadir)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmListadoPresupuestos"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Listado de presupuestos"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents btnAñadir As Button
    Friend WithEvents btnModificar As Button
    Friend WithEvents lbDestino As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
End Class
