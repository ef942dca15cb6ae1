<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAsientoCapitalMobiliario
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.pnCabecera = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.lbidAsiento = New System.Windows.Forms.Label()
        Me.lbIdSujeto = New System.Windows.Forms.Label()
        Me.pnRendimientos = New System.Windows.Forms.Panel()
        Me.pnCabecera.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnCabecera
        '
        Me.pnCabecera.Controls.Add(Me.Label1)
        Me.pnCabecera.Controls.Add(Me.txtFecha)
        Me.pnCabecera.Controls.Add(Me.lbejercicio)
        Me.pnCabecera.Controls.Add(Me.lbidAsiento)
        Me.pnCabecera.Controls.Add(Me.lbIdSujeto)
        Me.pnCabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnCabecera.Name = "pnCabecera"
        Me.pnCabecera.Size = New System.Drawing.Size(1000, 30)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(50, 5)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.ReadOnly = True
        Me.txtFecha.Size = New System.Drawing.Size(45, 20)
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(97, 8)
        Me.lbejercicio.Name = "lbejercicio"
        '
        'lbidAsiento
        '
        Me.lbidAsiento.Name = "lbidAsiento"
        Me.lbidAsiento.Visible = False
        '
        'lbIdSujeto
        '
        Me.lbIdSujeto.Name = "lbIdSujeto"
        Me.lbIdSujeto.Visible = False
        '
        'pnRendimientos
        '
        Me.pnRendimientos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnRendimientos.Name = "pnRendimientos"
        '
        'frmAsientoCapitalMobiliario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 560)
        Me.Controls.Add(Me.pnRendimientos)
        Me.Controls.Add(Me.pnCabecera)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAsientoCapitalMobiliario"
        Me.pnCabecera.ResumeLayout(False)
        Me.pnCabecera.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents pnCabecera As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents lbidAsiento As Label
    Friend WithEvents lbIdSujeto As Label
    Friend WithEvents pnRendimientos As Panel
End Class
