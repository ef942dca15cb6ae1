<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmListadoEmpresas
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
        Me.txtbusca = New TextBox()
        Me.Label2 = New Label()
        Me.txtEstado = New ComboBox()
        Me.lbdestino = New Label()
        Me.lbIdUsuario = New Label()
        Me.lvListado = New ListView()
        Me.btnAñadir = New Button()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.ColumnHeader2 = New ColumnHeader()
        Me.ColumnHeader3 = New ColumnHeader()
        Me.ColumnHeader4 = New ColumnHeader()
        Me.ColumnHeader5 = New ColumnHeader()
        Me.SuspendLayout()
        Me.Label1.Location = New Point(8, 11)
        Me.Label1.Size = New Size(48, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Buscar"
        Me.txtbusca.Location = New Point(62, 8)
        Me.txtbusca.Size = New Size(250, 22)
        Me.txtbusca.Name = "txtbusca"
        Me.Label2.Location = New Point(318, 11)
        Me.Label2.Size = New Size(48, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Estado"
        Me.txtEstado.Location = New Point(372, 8)
        Me.txtEstado.Size = New Size(100, 22)
        Me.txtEstado.Items.AddRange(New Object() {"Activas", "Inactivas", "Todas"})
        Me.txtEstado.Name = "txtEstado"
        Me.lbdestino.Visible = False
        Me.lbdestino.Location = New Point(478, 8)
        Me.lbdestino.Size = New Size(10, 22)
        Me.lbdestino.Name = "lbdestino"
        Me.lbIdUsuario.Visible = False
        Me.lbIdUsuario.Location = New Point(494, 8)
        Me.lbIdUsuario.Size = New Size(10, 22)
        Me.lbIdUsuario.Name = "lbIdUsuario"
        Me.btnAñadir.Image = My.Resources.Resources.list_add_5
        Me.btnAñadir.Location = New Point(813, 6)
        Me.btnAñadir.Size = New Size(23, 23)
        Me.btnAñadir.Name = "btnAñadir"
        Me.lvListado.Location = New Point(8, 34)
        Me.lvListado.Size = New Size(828, 458)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Nombre"
        Me.ColumnHeader2.Width = 280
        Me.ColumnHeader3.Text = "CIF"
        Me.ColumnHeader3.Width = 100
        Me.ColumnHeader4.Text = "Nombre comercial"
        Me.ColumnHeader4.Width = 220
        Me.ColumnHeader5.Text = "Población"
        Me.ColumnHeader5.Width = 160
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(860, 540)
        Me.Controls.Add(Me.btnAñadir)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.lbIdUsuario)
        Me.Controls.Add(Me.lbdestino)
        Me.Controls.Add(Me.txtEstado)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtbusca)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmListadoEmpresas"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Empresas"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtbusca As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtEstado As ComboBox
    Friend WithEvents lbdestino As Label
    Friend WithEvents lbIdUsuario As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents btnAñadir As Button
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
End Class
