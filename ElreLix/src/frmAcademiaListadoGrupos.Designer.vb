<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAcademiaListadoGrupos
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
        Me.txtMes = New ComboBox()
        Me.Label3 = New Label()
        Me.txtDesdeFecha = New TextBox()
        Me.Label4 = New Label()
        Me.txtHastaFecha = New TextBox()
        Me.Label5 = New Label()
        Me.txtActividad = New ComboBox()
        Me.Label6 = New Label()
        Me.txtModalidad = New ComboBox()
        Me.Label7 = New Label()
        Me.txtBuscar = New TextBox()
        Me.btnAñadir = New Button()
        Me.btnModificar = New Button()
        Me.lvListado = New ListView()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.ColumnHeader2 = New ColumnHeader()
        Me.ColumnHeader3 = New ColumnHeader()
        Me.ColumnHeader4 = New ColumnHeader()
        Me.ColumnHeader5 = New ColumnHeader()
        Me.ColumnHeader6 = New ColumnHeader()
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
        Me.Label2.Size = New Size(30, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Mes"
        Me.txtMes.Location = New Point(185, 8)
        Me.txtMes.Size = New Size(100, 22)
        Me.txtMes.Items.AddRange(New Object() {"", "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.txtMes.Name = "txtMes"
        Me.Label3.Location = New Point(291, 11)
        Me.Label3.Size = New Size(41, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Desde"
        Me.txtDesdeFecha.Location = New Point(338, 8)
        Me.txtDesdeFecha.Size = New Size(50, 22)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.Label4.Location = New Point(394, 11)
        Me.Label4.Size = New Size(41, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Hasta"
        Me.txtHastaFecha.Location = New Point(441, 8)
        Me.txtHastaFecha.Size = New Size(50, 22)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.Label5.Location = New Point(497, 11)
        Me.Label5.Size = New Size(69, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Actividad"
        Me.txtActividad.Location = New Point(572, 8)
        Me.txtActividad.Size = New Size(220, 22)
        Me.txtActividad.Name = "txtActividad"
        Me.Label6.Location = New Point(8, 37)
        Me.Label6.Size = New Size(69, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Modalidad"
        Me.txtModalidad.Location = New Point(83, 34)
        Me.txtModalidad.Size = New Size(100, 22)
        Me.txtModalidad.Items.AddRange(New Object() {"Todas", "Presencial", "Online"})
        Me.txtModalidad.Name = "txtModalidad"
        Me.Label7.Location = New Point(189, 37)
        Me.Label7.Size = New Size(41, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Curso"
        Me.txtBuscar.Location = New Point(236, 34)
        Me.txtBuscar.Size = New Size(200, 22)
        Me.txtBuscar.Name = "txtBuscar"
        Me.btnAñadir.Location = New Point(442, 34)
        Me.btnAñadir.Size = New Size(90, 22)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Text = "Añadir"
        Me.btnModificar.Location = New Point(538, 34)
        Me.btnModificar.Size = New Size(90, 22)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Text = "Modificar"
        Me.lvListado.Location = New Point(8, 60)
        Me.lvListado.Size = New Size(828, 452)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Inicio"
        Me.ColumnHeader2.Width = 90
        Me.ColumnHeader3.Text = "Fin"
        Me.ColumnHeader3.Width = 90
        Me.ColumnHeader4.Text = "Curso"
        Me.ColumnHeader4.Width = 330
        Me.ColumnHeader5.Text = "Modalidad"
        Me.ColumnHeader5.Width = 100
        Me.ColumnHeader6.Text = "Alumnos"
        Me.ColumnHeader6.Width = 70
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(860, 560)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnAñadir)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtModalidad)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtHastaFecha)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDesdeFecha)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtMes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmAcademiaListadoGrupos"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Listado de grupos"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents txtMes As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtModalidad As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents btnAñadir As Button
    Friend WithEvents btnModificar As Button
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
End Class
