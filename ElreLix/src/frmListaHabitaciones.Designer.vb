<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmListaHabitaciones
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
        Me.gbBuscar = New GroupBox()
        Me.txtCriterioBusqueda = New ComboBox()
        Me.txtBuscar = New TextBox()
        Me.btnAñadir = New Button()
        Me.btnModificar = New Button()
        Me.btnEliminar = New Button()
        Me.chTodos = New CheckBox()
        Me.btnAceptar = New Button()
        Me.lbDestino = New Label()
        Me.lvListado = New ListView()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.ColumnHeader2 = New ColumnHeader()
        Me.ColumnHeader3 = New ColumnHeader()
        Me.ColumnHeader4 = New ColumnHeader()
        Me.ColumnHeader5 = New ColumnHeader()
        Me.SuspendLayout()
        Me.gbBuscar.Location = New Point(8, 8)
        Me.gbBuscar.Size = New Size(420, 44)
        Me.gbBuscar.Name = "gbBuscar"
        Me.txtCriterioBusqueda.Location = New Point(8, 18)
        Me.txtCriterioBusqueda.Size = New Size(120, 22)
        Me.txtCriterioBusqueda.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        Me.txtCriterioBusqueda.Name = "txtCriterioBusqueda"
        Me.txtBuscar.Location = New Point(134, 18)
        Me.txtBuscar.Size = New Size(260, 22)
        Me.txtBuscar.Name = "txtBuscar"
        Me.btnAñadir.Location = New Point(434, 8)
        Me.btnAñadir.Size = New Size(90, 22)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Text = "Añadir"
        Me.btnModificar.Location = New Point(530, 8)
        Me.btnModificar.Size = New Size(90, 22)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Text = "Modificar"
        Me.btnEliminar.Location = New Point(8, 56)
        Me.btnEliminar.Size = New Size(90, 22)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Text = "Eliminar"
        Me.chTodos.Visible = False
        Me.chTodos.Location = New Point(8, 82)
        Me.chTodos.Size = New Size(59, 22)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Text = "Todas"
        Me.btnAceptar.Location = New Point(73, 82)
        Me.btnAceptar.Size = New Size(90, 22)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Aceptar"
        Me.lbDestino.Visible = False
        Me.lbDestino.Location = New Point(169, 82)
        Me.lbDestino.Size = New Size(10, 22)
        Me.lbDestino.Name = "lbDestino"
        Me.lvListado.Location = New Point(8, 108)
        Me.lvListado.Size = New Size(668, 384)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Habitación"
        Me.ColumnHeader2.Width = 220
        Me.ColumnHeader3.Text = "Tipo"
        Me.ColumnHeader3.Width = 150
        Me.ColumnHeader4.Text = "Capacidad"
        Me.ColumnHeader4.Width = 110
        Me.ColumnHeader5.Text = "Situación"
        Me.ColumnHeader5.Width = 150
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(700, 540)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnAñadir)
        Me.gbBuscar.Controls.Add(Me.txtBuscar)
        Me.gbBuscar.Controls.Add(Me.txtCriterioBusqueda)
        Me.Controls.Add(Me.gbBuscar)
        Me.Name = "frmListaHabitaciones"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Habitaciones"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents gbBuscar As GroupBox
    Friend WithEvents txtCriterioBusqueda As ComboBox
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents btnAñadir As Button
    Friend WithEvents btnModificar As Button
    Friend WithEvents btnEliminar As Button
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbDestino As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
End Class
