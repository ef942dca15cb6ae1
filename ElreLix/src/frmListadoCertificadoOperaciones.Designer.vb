<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmListadoCertificadoOperaciones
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
        Me.lvListado = New ListView()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.ColumnHeader2 = New ColumnHeader()
        Me.ColumnHeader3 = New ColumnHeader()
        Me.ColumnHeader4 = New ColumnHeader()
        Me.ColumnHeader5 = New ColumnHeader()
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
        Me.Label3.Size = New Size(55, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Cliente"
        Me.txtBuscar.Location = New Point(511, 8)
        Me.txtBuscar.Size = New Size(180, 22)
        Me.txtBuscar.Name = "txtBuscar"
        Me.btnAñadir.Location = New Point(8, 34)
        Me.btnAñadir.Size = New Size(90, 22)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Text = "Añadir"
        Me.btnModificar.Location = New Point(104, 34)
        Me.btnModificar.Size = New Size(90, 22)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Text = "Modificar"
        Me.lvListado.Location = New Point(8, 60)
        Me.lvListado.Size = New Size(828, 432)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.Width = 90
        Me.ColumnHeader3.Text = "Número"
        Me.ColumnHeader3.Width = 90
        Me.ColumnHeader4.Text = "Cliente"
        Me.ColumnHeader4.Width = 330
        Me.ColumnHeader5.Text = "Técnico"
        Me.ColumnHeader5.Width = 250
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(860, 540)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnAñadir)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmListadoCertificadoOperaciones"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Certificados de operaciones"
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
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
End Class
