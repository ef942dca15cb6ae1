<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCobrarTpv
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
        Me.components = New System.ComponentModel.Container()
        Me.btnTicketRegalo = New System.Windows.Forms.Button()
        Me.chCerrar = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtCobro = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDevolucion = New System.Windows.Forms.Label()
        Me.lbDevolucion = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.Label()
        Me.lbIdPersonal = New System.Windows.Forms.Label()
        Me.lbIdAlbaran = New System.Windows.Forms.Label()
        Me.lbFormaCobro = New System.Windows.Forms.Label()
        Me.lbTiempo = New System.Windows.Forms.Label()
        Me.tm = New System.Windows.Forms.Timer(Me.components)
        Me.Btn1c = New System.Windows.Forms.Button()
        Me.btn50e = New System.Windows.Forms.Button()
        Me.btn2c = New System.Windows.Forms.Button()
        Me.btn20e = New System.Windows.Forms.Button()
        Me.btn5c = New System.Windows.Forms.Button()
        Me.btn10e = New System.Windows.Forms.Button()
        Me.btn10c = New System.Windows.Forms.Button()
        Me.btnTarjeta = New System.Windows.Forms.Button()
        Me.btn500e = New System.Windows.Forms.Button()
        Me.btn20c = New System.Windows.Forms.Button()
        Me.btn200e = New System.Windows.Forms.Button()
        Me.btn50c = New System.Windows.Forms.Button()
        Me.btn100e = New System.Windows.Forms.Button()
        Me.btn1e = New System.Windows.Forms.Button()
        Me.btn5e = New System.Windows.Forms.Button()
        Me.btn2e = New System.Windows.Forms.Button()
        Me.btnCobrar = New System.Windows.Forms.Button()
        Me.btnFacturarCobrar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnTarjeta = New System.Windows.Forms.Panel()
        Me.bgwFacturar = New System.ComponentModel.BackgroundWorker()
        Me.btnCobrarSinTiket = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.pnTarjeta.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnTicketRegalo
        '
        Me.btnTicketRegalo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnTicketRegalo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTicketRegalo.Location = New System.Drawing.Point(625, 5)
        Me.btnTicketRegalo.Name = "btnTicketRegalo"
        Me.btnTicketRegalo.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnTicketRegalo.Size = New System.Drawing.Size(112, 53)
        Me.btnTicketRegalo.TabIndex = 77
        Me.btnTicketRegalo.Text = "Ticket regalo"
        Me.btnTicketRegalo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTicketRegalo.UseVisualStyleBackColor = False
        Me.btnTicketRegalo.Visible = False
        '
        'chCerrar
        '
        Me.chCerrar.AutoSize = True
        Me.chCerrar.Location = New System.Drawing.Point(418, 366)
        Me.chCerrar.Name = "chCerrar"
        Me.chCerrar.Size = New System.Drawing.Size(54, 17)
        Me.chCerrar.TabIndex = 76
        Me.chCerrar.Text = "Cerrar"
        Me.chCerrar.UseVisualStyleBackColor = True
        Me.chCerrar.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.txtCobro)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtDevolucion)
        Me.Panel2.Controls.Add(Me.lbDevolucion)
        Me.Panel2.Controls.Add(Me.txtTotal)
        Me.Panel2.Location = New System.Drawing.Point(399, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(221, 137)
        Me.Panel2.TabIndex = 54
        '
        'txtCobro
        '
        Me.txtCobro.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCobro.Location = New System.Drawing.Point(117, 49)
        Me.txtCobro.Name = "txtCobro"
        Me.txtCobro.Size = New System.Drawing.Size(100, 29)
        Me.txtCobro.TabIndex = 0
        Me.txtCobro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Blue
        Me.Panel3.Location = New System.Drawing.Point(4, 79)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(213, 2)
        Me.Panel3.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 24)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Total:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cobro:"
        '
        'txtDevolucion
        '
        Me.txtDevolucion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDevolucion.Location = New System.Drawing.Point(119, 84)
        Me.txtDevolucion.Name = "txtDevolucion"
        Me.txtDevolucion.Size = New System.Drawing.Size(98, 24)
        Me.txtDevolucion.TabIndex = 0
        Me.txtDevolucion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbDevolucion
        '
        Me.lbDevolucion.AutoSize = True
        Me.lbDevolucion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDevolucion.Location = New System.Drawing.Point(3, 84)
        Me.lbDevolucion.Name = "lbDevolucion"
        Me.lbDevolucion.Size = New System.Drawing.Size(110, 24)
        Me.lbDevolucion.TabIndex = 0
        Me.lbDevolucion.Text = "Devolucion:"
        '
        'txtTotal
        '
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(119, 25)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(98, 24)
        Me.txtTotal.TabIndex = 0
        Me.txtTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbIdPersonal
        '
        Me.lbIdPersonal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdPersonal.Location = New System.Drawing.Point(340, 365)
        Me.lbIdPersonal.Name = "lbIdPersonal"
        Me.lbIdPersonal.Size = New System.Drawing.Size(24, 18)
        Me.lbIdPersonal.TabIndex = 75
        Me.lbIdPersonal.Text = "0"
        Me.lbIdPersonal.Visible = False
        '
        'lbIdAlbaran
        '
        Me.lbIdAlbaran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdAlbaran.Location = New System.Drawing.Point(296, 365)
        Me.lbIdAlbaran.Name = "lbIdAlbaran"
        Me.lbIdAlbaran.Size = New System.Drawing.Size(24, 18)
        Me.lbIdAlbaran.TabIndex = 74
        Me.lbIdAlbaran.Text = "0"
        Me.lbIdAlbaran.Visible = False
        '
        'lbFormaCobro
        '
        Me.lbFormaCobro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFormaCobro.Location = New System.Drawing.Point(4, 365)
        Me.lbFormaCobro.Name = "lbFormaCobro"
        Me.lbFormaCobro.Size = New System.Drawing.Size(273, 18)
        Me.lbFormaCobro.TabIndex = 73
        Me.lbFormaCobro.Text = "CAJA"
        Me.lbFormaCobro.Visible = False
        '
        'lbTiempo
        '
        Me.lbTiempo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempo.Location = New System.Drawing.Point(384, 365)
        Me.lbTiempo.Name = "lbTiempo"
        Me.lbTiempo.Size = New System.Drawing.Size(14, 18)
        Me.lbTiempo.TabIndex = 72
        Me.lbTiempo.Text = "0"
        Me.lbTiempo.Visible = False
        '
        'tm
        '
        Me.tm.Interval = 1000
        '
        'Btn1c
        '
        Me.Btn1c.BackColor = System.Drawing.SystemColors.Control
        Me.Btn1c.Image = My.Resources.Resources._001e
        Me.Btn1c.Location = New System.Drawing.Point(5, 5)
        Me.Btn1c.Name = "Btn1c"
        Me.Btn1c.Size = New System.Drawing.Size(68, 69)
        Me.Btn1c.TabIndex = 69
        Me.Btn1c.UseVisualStyleBackColor = False
        '
        'btn50e
        '
        Me.btn50e.BackColor = System.Drawing.SystemColors.Control
        Me.btn50e.Image = My.Resources.Resources._50e
        Me.btn50e.Location = New System.Drawing.Point(477, 152)
        Me.btn50e.Name = "btn50e"
        Me.btn50e.Size = New System.Drawing.Size(150, 100)
        Me.btn50e.TabIndex = 68
        Me.btn50e.UseVisualStyleBackColor = False
        '
        'btn2c
        '
        Me.btn2c.BackColor = System.Drawing.SystemColors.Control
        Me.btn2c.Image = My.Resources.Resources._002e
        Me.btn2c.Location = New System.Drawing.Point(73, 5)
        Me.btn2c.Name = "btn2c"
        Me.btn2c.Size = New System.Drawing.Size(68, 69)
        Me.btn2c.TabIndex = 67
        Me.btn2c.UseVisualStyleBackColor = False
        '
        'btn20e
        '
        Me.btn20e.BackColor = System.Drawing.SystemColors.Control
        Me.btn20e.Image = My.Resources.Resources._20e
        Me.btn20e.Location = New System.Drawing.Point(317, 152)
        Me.btn20e.Name = "btn20e"
        Me.btn20e.Size = New System.Drawing.Size(150, 100)
        Me.btn20e.TabIndex = 55
        Me.btn20e.UseVisualStyleBackColor = False
        '
        'btn5c
        '
        Me.btn5c.BackColor = System.Drawing.SystemColors.Control
        Me.btn5c.Image = My.Resources.Resources._005e
        Me.btn5c.Location = New System.Drawing.Point(142, 5)
        Me.btn5c.Name = "btn5c"
        Me.btn5c.Size = New System.Drawing.Size(68, 69)
        Me.btn5c.TabIndex = 65
        Me.btn5c.UseVisualStyleBackColor = False
        '
        'btn10e
        '
        Me.btn10e.BackColor = System.Drawing.SystemColors.Control
        Me.btn10e.Image = My.Resources.Resources._10e
        Me.btn10e.Location = New System.Drawing.Point(161, 152)
        Me.btn10e.Name = "btn10e"
        Me.btn10e.Size = New System.Drawing.Size(150, 100)
        Me.btn10e.TabIndex = 64
        Me.btn10e.UseVisualStyleBackColor = False
        '
        'btn10c
        '
        Me.btn10c.BackColor = System.Drawing.SystemColors.Control
        Me.btn10c.Image = My.Resources.Resources._010e
        Me.btn10c.Location = New System.Drawing.Point(210, 5)
        Me.btn10c.Name = "btn10c"
        Me.btn10c.Size = New System.Drawing.Size(68, 69)
        Me.btn10c.TabIndex = 63
        Me.btn10c.UseVisualStyleBackColor = False
        '
        'btnTarjeta
        '
        Me.btnTarjeta.BackColor = System.Drawing.SystemColors.Control
        Me.btnTarjeta.Image = My.Resources.Resources.tarjeta
        Me.btnTarjeta.Location = New System.Drawing.Point(5, 5)
        Me.btnTarjeta.Name = "btnTarjeta"
        Me.btnTarjeta.Size = New System.Drawing.Size(150, 100)
        Me.btnTarjeta.TabIndex = 62
        Me.btnTarjeta.UseVisualStyleBackColor = False
        '
        'btn500e
        '
        Me.btn500e.BackColor = System.Drawing.SystemColors.Control
        Me.btn500e.Image = My.Resources.Resources._500e
        Me.btn500e.Location = New System.Drawing.Point(317, 258)
        Me.btn500e.Name = "btn500e"
        Me.btn500e.Size = New System.Drawing.Size(150, 100)
        Me.btn500e.TabIndex = 61
        Me.btn500e.UseVisualStyleBackColor = False
        '
        'btn20c
        '
        Me.btn20c.BackColor = System.Drawing.SystemColors.Control
        Me.btn20c.Image = My.Resources.Resources._020e
        Me.btn20c.Location = New System.Drawing.Point(5, 77)
        Me.btn20c.Name = "btn20c"
        Me.btn20c.Size = New System.Drawing.Size(68, 69)
        Me.btn20c.TabIndex = 60
        Me.btn20c.UseVisualStyleBackColor = False
        '
        'btn200e
        '
        Me.btn200e.BackColor = System.Drawing.SystemColors.Control
        Me.btn200e.Image = My.Resources.Resources._200e
        Me.btn200e.Location = New System.Drawing.Point(161, 258)
        Me.btn200e.Name = "btn200e"
        Me.btn200e.Size = New System.Drawing.Size(150, 100)
        Me.btn200e.TabIndex = 59
        Me.btn200e.UseVisualStyleBackColor = False
        '
        'btn50c
        '
        Me.btn50c.BackColor = System.Drawing.SystemColors.Control
        Me.btn50c.Image = My.Resources.Resources._050e
        Me.btn50c.Location = New System.Drawing.Point(73, 77)
        Me.btn50c.Name = "btn50c"
        Me.btn50c.Size = New System.Drawing.Size(68, 69)
        Me.btn50c.TabIndex = 58
        Me.btn50c.UseVisualStyleBackColor = False
        '
        'btn100e
        '
        Me.btn100e.BackColor = System.Drawing.SystemColors.Control
        Me.btn100e.Image = My.Resources.Resources._100e
        Me.btn100e.Location = New System.Drawing.Point(4, 258)
        Me.btn100e.Name = "btn100e"
        Me.btn100e.Size = New System.Drawing.Size(150, 100)
        Me.btn100e.TabIndex = 57
        Me.btn100e.UseVisualStyleBackColor = False
        '
        'btn1e
        '
        Me.btn1e.BackColor = System.Drawing.SystemColors.Control
        Me.btn1e.Image = My.Resources.Resources._1e
        Me.btn1e.Location = New System.Drawing.Point(141, 77)
        Me.btn1e.Name = "btn1e"
        Me.btn1e.Size = New System.Drawing.Size(68, 69)
        Me.btn1e.TabIndex = 56
        Me.btn1e.UseVisualStyleBackColor = False
        '
        'btn5e
        '
        Me.btn5e.BackColor = System.Drawing.SystemColors.Control
        Me.btn5e.Image = My.Resources.Resources._5e
        Me.btn5e.Location = New System.Drawing.Point(5, 152)
        Me.btn5e.Name = "btn5e"
        Me.btn5e.Size = New System.Drawing.Size(150, 100)
        Me.btn5e.TabIndex = 70
        Me.btn5e.UseVisualStyleBackColor = False
        '
        'btn2e
        '
        Me.btn2e.BackColor = System.Drawing.SystemColors.Control
        Me.btn2e.Image = My.Resources.Resources._2e
        Me.btn2e.Location = New System.Drawing.Point(209, 77)
        Me.btn2e.Name = "btn2e"
        Me.btn2e.Size = New System.Drawing.Size(68, 69)
        Me.btn2e.TabIndex = 66
        Me.btn2e.UseVisualStyleBackColor = False
        '
        'btnCobrar
        '
        Me.btnCobrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnCobrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCobrar.Location = New System.Drawing.Point(632, 297)
        Me.btnCobrar.Name = "btnCobrar"
        Me.btnCobrar.Size = New System.Drawing.Size(97, 66)
        Me.btnCobrar.TabIndex = 78
        Me.btnCobrar.Text = "Cobrar"
        Me.btnCobrar.UseVisualStyleBackColor = False
        '
        'btnFacturarCobrar
        '
        Me.btnFacturarCobrar.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnFacturarCobrar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFacturarCobrar.Location = New System.Drawing.Point(632, 156)
        Me.btnFacturarCobrar.Name = "btnFacturarCobrar"
        Me.btnFacturarCobrar.Size = New System.Drawing.Size(97, 66)
        Me.btnFacturarCobrar.TabIndex = 78
        Me.btnFacturarCobrar.Text = "Facturar y cobrar"
        Me.btnFacturarCobrar.UseVisualStyleBackColor = False
        Me.btnFacturarCobrar.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(4, 361)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(617, 2)
        Me.Panel1.TabIndex = 79
        '
        'pnTarjeta
        '
        Me.pnTarjeta.Controls.Add(Me.btnTarjeta)
        Me.pnTarjeta.Location = New System.Drawing.Point(466, 253)
        Me.pnTarjeta.Name = "pnTarjeta"
        Me.pnTarjeta.Size = New System.Drawing.Size(160, 110)
        Me.pnTarjeta.TabIndex = 80
        '
        'bgwFacturar
        '
        Me.bgwFacturar.WorkerReportsProgress = True
        '
        'btnCobrarSinTiket
        '
        Me.btnCobrarSinTiket.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnCobrarSinTiket.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCobrarSinTiket.Location = New System.Drawing.Point(631, 225)
        Me.btnCobrarSinTiket.Name = "btnCobrarSinTiket"
        Me.btnCobrarSinTiket.Size = New System.Drawing.Size(97, 66)
        Me.btnCobrarSinTiket.TabIndex = 78
        Me.btnCobrarSinTiket.Text = "Cobrar sin tikect"
        Me.btnCobrarSinTiket.UseVisualStyleBackColor = False
        '
        'frmCobrarTpv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(737, 371)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnTarjeta)
        Me.Controls.Add(Me.btnFacturarCobrar)
        Me.Controls.Add(Me.btnCobrarSinTiket)
        Me.Controls.Add(Me.btnCobrar)
        Me.Controls.Add(Me.btnTicketRegalo)
        Me.Controls.Add(Me.chCerrar)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lbIdPersonal)
        Me.Controls.Add(Me.lbIdAlbaran)
        Me.Controls.Add(Me.lbFormaCobro)
        Me.Controls.Add(Me.lbTiempo)
        Me.Controls.Add(Me.Btn1c)
        Me.Controls.Add(Me.btn50e)
        Me.Controls.Add(Me.btn2c)
        Me.Controls.Add(Me.btn20e)
        Me.Controls.Add(Me.btn5c)
        Me.Controls.Add(Me.btn10e)
        Me.Controls.Add(Me.btn10c)
        Me.Controls.Add(Me.btn500e)
        Me.Controls.Add(Me.btn20c)
        Me.Controls.Add(Me.btn200e)
        Me.Controls.Add(Me.btn50c)
        Me.Controls.Add(Me.btn100e)
        Me.Controls.Add(Me.btn1e)
        Me.Controls.Add(Me.btn5e)
        Me.Controls.Add(Me.btn2e)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmCobrarTpv"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnTarjeta.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnTicketRegalo As Button
    Friend WithEvents chCerrar As CheckBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents txtCobro As TextBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtDevolucion As Label
    Friend WithEvents lbDevolucion As Label
    Friend WithEvents txtTotal As Label
    Friend WithEvents lbIdPersonal As Label
    Friend WithEvents lbIdAlbaran As Label
    Friend WithEvents lbFormaCobro As Label
    Friend WithEvents lbTiempo As Label
    Friend WithEvents Btn1c As Button
    Friend WithEvents btn50e As Button
    Friend WithEvents btn2c As Button
    Friend WithEvents btn20e As Button
    Friend WithEvents btn5c As Button
    Friend WithEvents btn10e As Button
    Friend WithEvents btn10c As Button
    Friend WithEvents btnTarjeta As Button
    Friend WithEvents btn500e As Button
    Friend WithEvents btn20c As Button
    Friend WithEvents btn200e As Button
    Friend WithEvents btn50c As Button
    Friend WithEvents btn100e As Button
    Friend WithEvents btn1e As Button
    Friend WithEvents btn5e As Button
    Friend WithEvents btn2e As Button
    Friend WithEvents tm As Timer
    Friend WithEvents btnCobrar As Button
    Friend WithEvents btnFacturarCobrar As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents pnTarjeta As Panel
    Friend WithEvents bgwFacturar As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnCobrarSinTiket As Button
End Class
