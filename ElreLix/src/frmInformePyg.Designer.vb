<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInformePyg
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
        Me.Label3 = New Label()
        Me.txtDesdeFecha = New TextBox()
        Me.lbDesdeEjercicio = New Label()
        Me.Label4 = New Label()
        Me.txtHastaFecha = New TextBox()
        Me.lbHastaEjercicio = New Label()
        Me.Label5 = New Label()
        Me.txtActividad = New ComboBox()
        Me.Label6 = New Label()
        Me.lbResultado = New Label()
        Me.lvListado = New ListView()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.ColumnHeader2 = New ColumnHeader()
        Me.ColumnHeader3 = New ColumnHeader()
        Me.ColumnHeader4 = New ColumnHeader()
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
        Me.Label3.Location = New Point(149, 11)
        Me.Label3.Size = New Size(41, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Desde"
        Me.txtDesdeFecha.Location = New Point(196, 8)
        Me.txtDesdeFecha.Size = New Size(50, 22)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Text = "01/01"
        Me.lbDesdeEjercicio.Location = New Point(252, 11)
        Me.lbDesdeEjercicio.Size = New Size(40, 22)
        Me.lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        Me.lbDesdeEjercicio.Text = "/2000"
        Me.Label4.Location = New Point(298, 11)
        Me.Label4.Size = New Size(41, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Hasta"
        Me.txtHastaFecha.Location = New Point(345, 8)
        Me.txtHastaFecha.Size = New Size(50, 22)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Text = "31/12"
        Me.lbHastaEjercicio.Location = New Point(401, 11)
        Me.lbHastaEjercicio.Size = New Size(40, 22)
        Me.lbHastaEjercicio.Name = "lbHastaEjercicio"
        Me.lbHastaEjercicio.Text = "/2000"
        Me.Label5.Location = New Point(447, 11)
        Me.Label5.Size = New Size(69, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Actividad"
        Me.txtActividad.Location = New Point(522, 8)
        Me.txtActividad.Size = New Size(200, 22)
        Me.txtActividad.Name = "txtActividad"
        Me.Label6.Location = New Point(8, 37)
        Me.Label6.Size = New Size(69, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Resultado"
        Me.lbResultado.Location = New Point(83, 37)
        Me.lbResultado.Size = New Size(120, 22)
        Me.lbResultado.Name = "lbResultado"
        Me.lbResultado.Text = "0,00"
        Me.lvListado.Location = New Point(8, 60)
        Me.lvListado.Size = New Size(728, 452)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Cuenta"
        Me.ColumnHeader2.Width = 90
        Me.ColumnHeader3.Text = "Descripción"
        Me.ColumnHeader3.Width = 450
        Me.ColumnHeader4.Text = "Importe"
        Me.ColumnHeader4.Width = 110
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(760, 560)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.lbResultado)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbHastaEjercicio)
        Me.Controls.Add(Me.txtHastaFecha)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbDesdeEjercicio)
        Me.Controls.Add(Me.txtDesdeFecha)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmInformePyg"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Pérdidas y ganancias"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents lbDesdeEjercicio As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents lbHastaEjercicio As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents lbResultado As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
End Class
