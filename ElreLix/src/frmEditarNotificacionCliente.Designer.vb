<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarNotificacionCliente
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnBuscarPartida = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.txtPeriodicidad = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtProximo = New System.Windows.Forms.TextBox()
        Me.pnConcurrencia = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFinVigencia = New System.Windows.Forms.TextBox()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.udAntelacionEmail = New System.Windows.Forms.NumericUpDown()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udAntelacionWhatsapp = New System.Windows.Forms.NumericUpDown()
        Me.chEmail = New System.Windows.Forms.CheckBox()
        Me.chWhatsapp = New System.Windows.Forms.CheckBox()
        Me.lbIdCliente = New System.Windows.Forms.Label()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.lbId_fila = New System.Windows.Forms.Label()
        Me.pnConcurrencia.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.udAntelacionEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.udAntelacionWhatsapp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBuscarPartida
        '
        Me.btnBuscarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPartida.Image = Global.ElreLix.My.Resources.Resources.edit_find_51
        Me.btnBuscarPartida.Location = New System.Drawing.Point(528, 14)
        Me.btnBuscarPartida.Name = "btnBuscarPartida"
        Me.btnBuscarPartida.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarPartida.TabIndex = 28
        Me.btnBuscarPartida.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Mensaje"
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(6, 35)
        Me.txtConcepto.Multiline = True
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(542, 66)
        Me.txtConcepto.TabIndex = 26
        '
        'txtPeriodicidad
        '
        Me.txtPeriodicidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtPeriodicidad.FormattingEnabled = True
        Me.txtPeriodicidad.Items.AddRange(New Object() {"", "MENSUAL", "BIMENSUAL", "TRIMESTRAL", "CUATRIMESTRAL", "SEMESTRAL", "ANUAL"})
        Me.txtPeriodicidad.Location = New System.Drawing.Point(564, 35)
        Me.txtPeriodicidad.Name = "txtPeriodicidad"
        Me.txtPeriodicidad.Size = New System.Drawing.Size(160, 21)
        Me.txtPeriodicidad.TabIndex = 29
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(561, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Periodicidad:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "F. Proximo:"
        '
        'txtProximo
        '
        Me.txtProximo.Location = New System.Drawing.Point(7, 20)
        Me.txtProximo.Name = "txtProximo"
        Me.txtProximo.Size = New System.Drawing.Size(77, 20)
        Me.txtProximo.TabIndex = 32
        '
        'pnConcurrencia
        '
        Me.pnConcurrencia.Controls.Add(Me.Label9)
        Me.pnConcurrencia.Controls.Add(Me.txtFinVigencia)
        Me.pnConcurrencia.Controls.Add(Me.txtProximo)
        Me.pnConcurrencia.Controls.Add(Me.Label10)
        Me.pnConcurrencia.Location = New System.Drawing.Point(557, 58)
        Me.pnConcurrencia.Name = "pnConcurrencia"
        Me.pnConcurrencia.Size = New System.Drawing.Size(167, 44)
        Me.pnConcurrencia.TabIndex = 33
        Me.pnConcurrencia.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(87, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "F. fin vigencia:"
        '
        'txtFinVigencia
        '
        Me.txtFinVigencia.Location = New System.Drawing.Point(90, 20)
        Me.txtFinVigencia.Name = "txtFinVigencia"
        Me.txtFinVigencia.Size = New System.Drawing.Size(77, 20)
        Me.txtFinVigencia.TabIndex = 34
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = Global.ElreLix.My.Resources.Resources.dialog_accept1
        Me.btnAceptarPartida.Location = New System.Drawing.Point(718, 133)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptarPartida.TabIndex = 34
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.chEmail)
        Me.GroupBox1.Controls.Add(Me.chWhatsapp)
        Me.GroupBox1.Controls.Add(Me.lbIdCliente)
        Me.GroupBox1.Controls.Add(Me.txtConcepto)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.pnConcurrencia)
        Me.GroupBox1.Controls.Add(Me.btnBuscarPartida)
        Me.GroupBox1.Controls.Add(Me.txtPeriodicidad)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(733, 148)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Blue
        Me.Panel3.Location = New System.Drawing.Point(8, 107)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(716, 2)
        Me.Panel3.TabIndex = 38
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.udAntelacionEmail)
        Me.Panel2.Location = New System.Drawing.Point(564, 112)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(161, 26)
        Me.Panel2.TabIndex = 37
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(48, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Dias de antelación"
        '
        'udAntelacionEmail
        '
        Me.udAntelacionEmail.Location = New System.Drawing.Point(6, 3)
        Me.udAntelacionEmail.Name = "udAntelacionEmail"
        Me.udAntelacionEmail.Size = New System.Drawing.Size(36, 20)
        Me.udAntelacionEmail.TabIndex = 36
        Me.udAntelacionEmail.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.udAntelacionWhatsapp)
        Me.Panel1.Location = New System.Drawing.Point(194, 109)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(161, 26)
        Me.Panel1.TabIndex = 37
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(48, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Dias de antelación"
        '
        'udAntelacionWhatsapp
        '
        Me.udAntelacionWhatsapp.Location = New System.Drawing.Point(6, 3)
        Me.udAntelacionWhatsapp.Name = "udAntelacionWhatsapp"
        Me.udAntelacionWhatsapp.Size = New System.Drawing.Size(36, 20)
        Me.udAntelacionWhatsapp.TabIndex = 36
        Me.udAntelacionWhatsapp.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'chEmail
        '
        Me.chEmail.AutoSize = True
        Me.chEmail.Location = New System.Drawing.Point(407, 116)
        Me.chEmail.Name = "chEmail"
        Me.chEmail.Size = New System.Drawing.Size(155, 17)
        Me.chEmail.TabIndex = 35
        Me.chEmail.Text = "Notificar al cliente por email"
        Me.chEmail.UseVisualStyleBackColor = True
        '
        'chWhatsapp
        '
        Me.chWhatsapp.AutoSize = True
        Me.chWhatsapp.Enabled = False
        Me.chWhatsapp.Location = New System.Drawing.Point(13, 113)
        Me.chWhatsapp.Name = "chWhatsapp"
        Me.chWhatsapp.Size = New System.Drawing.Size(180, 17)
        Me.chWhatsapp.TabIndex = 35
        Me.chWhatsapp.Text = "Notificar al cliente por Whatsapp"
        Me.chWhatsapp.UseVisualStyleBackColor = True
        '
        'lbIdCliente
        '
        Me.lbIdCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdCliente.Location = New System.Drawing.Point(458, 13)
        Me.lbIdCliente.Name = "lbIdCliente"
        Me.lbIdCliente.Size = New System.Drawing.Size(52, 18)
        Me.lbIdCliente.TabIndex = 34
        Me.lbIdCliente.Visible = False
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(18, 135)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(100, 18)
        Me.lbDestino.TabIndex = 34
        Me.lbDestino.Visible = False
        '
        'lbId_fila
        '
        Me.lbId_fila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId_fila.Location = New System.Drawing.Point(124, 136)
        Me.lbId_fila.Name = "lbId_fila"
        Me.lbId_fila.Size = New System.Drawing.Size(52, 18)
        Me.lbId_fila.TabIndex = 34
        Me.lbId_fila.Visible = False
        '
        'frmEditarNotificacionCliente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(747, 159)
        Me.Controls.Add(Me.lbId_fila)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.btnAceptarPartida)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarNotificacionCliente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notificacion"
        Me.pnConcurrencia.ResumeLayout(False)
        Me.pnConcurrencia.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.udAntelacionEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.udAntelacionWhatsapp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnBuscarPartida As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtConcepto As TextBox
    Friend WithEvents txtPeriodicidad As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtProximo As TextBox
    Friend WithEvents pnConcurrencia As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents txtFinVigencia As TextBox
    Friend WithEvents btnAceptarPartida As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbDestino As Label
    Friend WithEvents lbId_fila As Label
    Friend WithEvents lbIdCliente As Label
    Friend WithEvents chEmail As CheckBox
    Friend WithEvents chWhatsapp As CheckBox
    Friend WithEvents udAntelacionWhatsapp As NumericUpDown
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents udAntelacionEmail As NumericUpDown
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel3 As Panel
End Class
