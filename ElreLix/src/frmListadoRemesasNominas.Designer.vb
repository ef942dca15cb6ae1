<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmListadoRemesasNominas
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
        Me.btnAñadir.Location = New Point(149, 8)
        Me.btnAñadir.Size = New Size(90, 22)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Text = "Añadir"
        Me.btnModificar.Location = New Point(245, 8)
        Me.btnModificar.Size = New Size(90, 22)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Text = "Ver"
        Me.lbDestino.Visible = False
        Me.lbDestino.Location = New Point(341, 8)
        Me.lbDestino.Size = New Size(10, 22)
        Me.lbDestino.Name = "lbDestino"
        Me.lvListado.Location = New Point(8, 34)
        Me.lvListado.Size = New Size(768, 438)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.Width = 80
        Me.ColumnHeader3.Text = "Cuenta"
        Me.ColumnHeader3.Width = 220
        Me.ColumnHeader4.Text = "Sufijo"
        Me.ColumnHeader4.Width = 60
        Me.ColumnHeader5.Text = "Total"
        Me.ColumnHeader5.Width = 90
        Me.ColumnHeader6.Text = "Situación"
        Me.ColumnHeader6.Width = 120
        Me.ColumnHeader7.Text = "Contabilizada"
        Me.ColumnHeader7.Width = 90
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(800, 520)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnAñadir)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmListadoRemesasNominas"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Listado de remesas de nóminas"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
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
End Class
