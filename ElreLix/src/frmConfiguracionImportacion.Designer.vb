<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracionImportacion
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.udVelocidadImportacion = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chPausar555 = New System.Windows.Forms.CheckBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        CType(Me.udVelocidadImportacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'udVelocidadImportacion
        '
        Me.udVelocidadImportacion.Location = New System.Drawing.Point(12, 12)
        Me.udVelocidadImportacion.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udVelocidadImportacion.Name = "udVelocidadImportacion"
        Me.udVelocidadImportacion.Size = New System.Drawing.Size(44, 20)
        Me.udVelocidadImportacion.TabIndex = 82
        Me.udVelocidadImportacion.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(62, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 83
        Me.Label15.Text = "Velocidad"
        '
        'chPausar555
        '
        Me.chPausar555.AutoSize = True
        Me.chPausar555.Checked = True
        Me.chPausar555.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chPausar555.Location = New System.Drawing.Point(12, 44)
        Me.chPausar555.Name = "chPausar555"
        Me.chPausar555.Size = New System.Drawing.Size(302, 17)
        Me.chPausar555.TabIndex = 84
        Me.chPausar555.Text = "Pausar (555) PARTIDAS PENDIENTES DE APLICACIÓN "
        Me.chPausar555.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(287, 61)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 85
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'frmConfiguracionImportacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(317, 92)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.chPausar555)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.udVelocidadImportacion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmConfiguracionImportacion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuracion de Importación"
        CType(Me.udVelocidadImportacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents udVelocidadImportacion As NumericUpDown
    Friend WithEvents Label15 As Label
    Friend WithEvents chPausar555 As CheckBox
    Friend WithEvents btnAceptar As Button
End Class
