<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmHospedajePlaning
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
        Me.btnAnterior = New Button()
        Me.lbFecha = New Label()
        Me.btnSiguiente = New Button()
        Me.btnFecha = New Button()
        Me.btnBuscar = New Button()
        Me.dgPlaning = New DataGridView()
        Me.SuspendLayout()
        Me.btnAnterior.Location = New Point(8, 8)
        Me.btnAnterior.Size = New Size(90, 22)
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.Text = "<< Semana"
        Me.lbFecha.Location = New Point(104, 11)
        Me.lbFecha.Size = New Size(160, 22)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Text = ""
        Me.btnSiguiente.Location = New Point(270, 8)
        Me.btnSiguiente.Size = New Size(90, 22)
        Me.btnSiguiente.Name = "btnSiguiente"
        Me.btnSiguiente.Text = "Semana >>"
        Me.btnFecha.Location = New Point(366, 8)
        Me.btnFecha.Size = New Size(90, 22)
        Me.btnFecha.Name = "btnFecha"
        Me.btnFecha.Text = "Ir a fecha"
        Me.btnBuscar.Location = New Point(462, 8)
        Me.btnBuscar.Size = New Size(110, 22)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Text = "Buscar reserva"
        Me.dgPlaning.Location = New Point(8, 34)
        Me.dgPlaning.Size = New Size(1068, 538)
        Me.dgPlaning.Anchor = CType(15, AnchorStyles)
        Me.dgPlaning.AllowUserToAddRows = False
        Me.dgPlaning.Name = "dgPlaning"
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(1100, 620)
        Me.Controls.Add(Me.dgPlaning)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.btnFecha)
        Me.Controls.Add(Me.btnSiguiente)
        Me.Controls.Add(Me.lbFecha)
        Me.Controls.Add(Me.btnAnterior)
        Me.Name = "frmHospedajePlaning"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Planning de reservas"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents btnAnterior As Button
    Friend WithEvents lbFecha As Label
    Friend WithEvents btnSiguiente As Button
    Friend WithEvents btnFecha As Button
    Friend WithEvents btnBuscar As Button
    Friend WithEvents dgPlaning As DataGridView
End Class
