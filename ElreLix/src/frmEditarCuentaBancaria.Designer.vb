<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarCuentaBancaria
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
        Me.txtNombreBanco = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtSufijo = New System.Windows.Forms.TextBox()
        Me.txtCcc6 = New System.Windows.Forms.TextBox()
        Me.txtCcc1 = New System.Windows.Forms.TextBox()
        Me.txtCcc5 = New System.Windows.Forms.TextBox()
        Me.txtCcc2 = New System.Windows.Forms.TextBox()
        Me.txtCcc4 = New System.Windows.Forms.TextBox()
        Me.txtCcc3 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbPreferente = New System.Windows.Forms.CheckBox()
        Me.txtUid = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnUidSincronizacion = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtNombreBanco
        '
        Me.txtNombreBanco.Enabled = False
        Me.txtNombreBanco.Location = New System.Drawing.Point(278, 17)
        Me.txtNombreBanco.Name = "txtNombreBanco"
        Me.txtNombreBanco.Size = New System.Drawing.Size(315, 20)
        Me.txtNombreBanco.TabIndex = 52
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(24, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, 13)
        Me.Label24.TabIndex = 44
        Me.Label24.Text = "IBAN:"
        '
        'txtSufijo
        '
        Me.txtSufijo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSufijo.Location = New System.Drawing.Point(70, 43)
        Me.txtSufijo.MaxLength = 3
        Me.txtSufijo.Name = "txtSufijo"
        Me.txtSufijo.Size = New System.Drawing.Size(49, 20)
        Me.txtSufijo.TabIndex = 51
        Me.txtSufijo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCcc6
        '
        Me.txtCcc6.Location = New System.Drawing.Point(240, 17)
        Me.txtCcc6.MaxLength = 4
        Me.txtCcc6.Name = "txtCcc6"
        Me.txtCcc6.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc6.TabIndex = 50
        '
        'txtCcc1
        '
        Me.txtCcc1.Location = New System.Drawing.Point(70, 17)
        Me.txtCcc1.MaxLength = 4
        Me.txtCcc1.Name = "txtCcc1"
        Me.txtCcc1.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc1.TabIndex = 45
        Me.txtCcc1.Text = "ES"
        '
        'txtCcc5
        '
        Me.txtCcc5.Location = New System.Drawing.Point(205, 17)
        Me.txtCcc5.MaxLength = 4
        Me.txtCcc5.Name = "txtCcc5"
        Me.txtCcc5.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc5.TabIndex = 49
        '
        'txtCcc2
        '
        Me.txtCcc2.Location = New System.Drawing.Point(103, 17)
        Me.txtCcc2.MaxLength = 4
        Me.txtCcc2.Name = "txtCcc2"
        Me.txtCcc2.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc2.TabIndex = 46
        '
        'txtCcc4
        '
        Me.txtCcc4.Location = New System.Drawing.Point(171, 17)
        Me.txtCcc4.MaxLength = 4
        Me.txtCcc4.Name = "txtCcc4"
        Me.txtCcc4.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc4.TabIndex = 48
        '
        'txtCcc3
        '
        Me.txtCcc3.Location = New System.Drawing.Point(137, 17)
        Me.txtCcc3.MaxLength = 4
        Me.txtCcc3.Name = "txtCcc3"
        Me.txtCcc3.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc3.TabIndex = 47
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Sufijo:"
        '
        'cbPreferente
        '
        Me.cbPreferente.AutoSize = True
        Me.cbPreferente.Location = New System.Drawing.Point(599, 16)
        Me.cbPreferente.Name = "cbPreferente"
        Me.cbPreferente.Size = New System.Drawing.Size(75, 17)
        Me.cbPreferente.TabIndex = 53
        Me.cbPreferente.Text = "Preferente"
        Me.cbPreferente.UseVisualStyleBackColor = True
        '
        'txtUid
        '
        Me.txtUid.Location = New System.Drawing.Point(253, 43)
        Me.txtUid.Name = "txtUid"
        Me.txtUid.Size = New System.Drawing.Size(317, 20)
        Me.txtUid.TabIndex = 52
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(647, 39)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 58
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(281, -1)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(36, 17)
        Me.lbFila.TabIndex = 44
        Me.lbFila.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(151, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Uid sincronizacion:"
        '
        'btnUidSincronizacion
        '
        Me.btnUidSincronizacion.Image = My.Resources.Resources.edit_find_51
        Me.btnUidSincronizacion.Location = New System.Drawing.Point(565, 41)
        Me.btnUidSincronizacion.Name = "btnUidSincronizacion"
        Me.btnUidSincronizacion.Size = New System.Drawing.Size(28, 23)
        Me.btnUidSincronizacion.TabIndex = 59
        Me.btnUidSincronizacion.UseVisualStyleBackColor = True
        '
        'frmEditarCuentaBancaria
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(684, 69)
        Me.Controls.Add(Me.btnUidSincronizacion)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.txtUid)
        Me.Controls.Add(Me.txtNombreBanco)
        Me.Controls.Add(Me.cbPreferente)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbFila)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtCcc3)
        Me.Controls.Add(Me.txtCcc4)
        Me.Controls.Add(Me.txtSufijo)
        Me.Controls.Add(Me.txtCcc2)
        Me.Controls.Add(Me.txtCcc5)
        Me.Controls.Add(Me.txtCcc6)
        Me.Controls.Add(Me.txtCcc1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarCuentaBancaria"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cuenta Bancaria"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNombreBanco As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents txtSufijo As TextBox
    Friend WithEvents txtCcc6 As TextBox
    Friend WithEvents txtCcc1 As TextBox
    Friend WithEvents txtCcc5 As TextBox
    Friend WithEvents txtCcc2 As TextBox
    Friend WithEvents txtCcc4 As TextBox
    Friend WithEvents txtCcc3 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cbPreferente As CheckBox
    Friend WithEvents txtUid As TextBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbFila As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnUidSincronizacion As Button
End Class
