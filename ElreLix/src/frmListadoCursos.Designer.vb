<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmListadoCursos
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
        Me.txtActividad = New ComboBox()
        Me.Label2 = New Label()
        Me.txtModalidad = New ComboBox()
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
        Me.SuspendLayout()
        Me.Label1.Location = New Point(8, 11)
        Me.Label1.Size = New Size(69, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Actividad"
        Me.txtActividad.Location = New Point(83, 8)
        Me.txtActividad.Size = New Size(220, 22)
        Me.txtActividad.Name = "txtActividad"
        Me.Label2.Location = New Point(309, 11)
        Me.Label2.Size = New Size(69, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Modalidad"
        Me.txtModalidad.Location = New Point(384, 8)
        Me.txtModalidad.Size = New Size(100, 22)
        Me.txtModalidad.Items.AddRange(New Object() {"Todas", "Presencial", "Online"})
        Me.txtModalidad.Name = "txtModalidad"
        Me.Label3.Location = New Point(490, 11)
        Me.Label3.Size = New Size(48, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Buscar"
        Me.txtBuscar.Location = New Point(544, 8)
        Me.txtBuscar.Size = New Size(160, 22)
        Me.txtBuscar.Name = "txtBuscar"
        Me.btnAñadir.Location = New Point(8, 34)
        Me.btnAñadir.Size = New Size(90, 22)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Text = "Añadir"
        Me.btnModificar.Location = New Point(104, 34)
        Me.btnModificar.Size = New Size(90, 22)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Text = "Modificar"
        Me.lbDestino.Visible = False
        Me.lbDestino.Location = New Point(200, 34)
        Me.lbDestino.Size = New Size(10, 22)
        Me.lbDestino.Name = "lbDestino"
        Me.lvListado.Location = New Point(8, 60)
        Me.lvListado.Size = New Size(768, 432)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Curso"
        Me.ColumnHeader2.Width = 330
        Me.ColumnHeader3.Text = "Modalidad"
        Me.ColumnHeader3.Width = 100
        Me.ColumnHeader4.Text = "Horas teoría"
        Me.ColumnHeader4.Width = 90
        Me.ColumnHeader5.Text = "Horas práctica"
        Me.ColumnHeader5.Width = 90
        Me.ColumnHeader6.Text = "Aforo"
        Me.ColumnHeader6.Width = 70
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(800, 540)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnAñadir)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtModalidad)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmListadoCursos"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Listado de cursos"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtModalidad As ComboBox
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
End Class
