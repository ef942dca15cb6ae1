<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarContratoMantenimiento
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtNombreComercial = New System.Windows.Forms.ComboBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtNombreRepresentante = New System.Windows.Forms.ComboBox()
        Me.lbIdRepresentante = New System.Windows.Forms.Label()
        Me.lbCifRepresentante = New System.Windows.Forms.Label()
        Me.lbPoblacionRepresentante = New System.Windows.Forms.Label()
        Me.lbDireccionRepresentante = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.lbid = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btmWord = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cbProrrogable = New System.Windows.Forms.CheckBox()
        Me.txtPeriodoProrroga = New System.Windows.Forms.ComboBox()
        Me.udDuracionProrroga = New System.Windows.Forms.NumericUpDown()
        Me.txtPeriodoDuracion = New System.Windows.Forms.ComboBox()
        Me.udDuracion = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cbAlarmas = New System.Windows.Forms.CheckBox()
        Me.cbSeñales = New System.Windows.Forms.CheckBox()
        Me.cbBies = New System.Windows.Forms.CheckBox()
        Me.cbExtintores = New System.Windows.Forms.CheckBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.udDuracionProrroga, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDuracion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtNombreComercial)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.btnBuscarCliente)
        Me.GroupBox2.Controls.Add(Me.txtCif)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 125)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(549, 160)
        Me.GroupBox2.TabIndex = 74
        Me.GroupBox2.TabStop = False
        '
        'txtNombreComercial
        '
        Me.txtNombreComercial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtNombreComercial.FormattingEnabled = True
        Me.txtNombreComercial.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE"})
        Me.txtNombreComercial.Location = New System.Drawing.Point(119, 17)
        Me.txtNombreComercial.Name = "txtNombreComercial"
        Me.txtNombreComercial.Size = New System.Drawing.Size(421, 21)
        Me.txtNombreComercial.TabIndex = 51
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtNombreRepresentante)
        Me.GroupBox6.Controls.Add(Me.lbIdRepresentante)
        Me.GroupBox6.Controls.Add(Me.lbCifRepresentante)
        Me.GroupBox6.Controls.Add(Me.lbPoblacionRepresentante)
        Me.GroupBox6.Controls.Add(Me.lbDireccionRepresentante)
        Me.GroupBox6.Location = New System.Drawing.Point(279, 44)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(264, 107)
        Me.GroupBox6.TabIndex = 49
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Representante"
        '
        'txtNombreRepresentante
        '
        Me.txtNombreRepresentante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtNombreRepresentante.FormattingEnabled = True
        Me.txtNombreRepresentante.Location = New System.Drawing.Point(6, 17)
        Me.txtNombreRepresentante.Name = "txtNombreRepresentante"
        Me.txtNombreRepresentante.Size = New System.Drawing.Size(247, 21)
        Me.txtNombreRepresentante.TabIndex = 51
        '
        'lbIdRepresentante
        '
        Me.lbIdRepresentante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdRepresentante.Location = New System.Drawing.Point(226, 81)
        Me.lbIdRepresentante.Name = "lbIdRepresentante"
        Me.lbIdRepresentante.Size = New System.Drawing.Size(27, 15)
        Me.lbIdRepresentante.TabIndex = 2
        Me.lbIdRepresentante.Visible = False
        '
        'lbCifRepresentante
        '
        Me.lbCifRepresentante.Location = New System.Drawing.Point(13, 71)
        Me.lbCifRepresentante.Name = "lbCifRepresentante"
        Me.lbCifRepresentante.Size = New System.Drawing.Size(240, 15)
        Me.lbCifRepresentante.TabIndex = 2
        '
        'lbPoblacionRepresentante
        '
        Me.lbPoblacionRepresentante.Location = New System.Drawing.Point(13, 56)
        Me.lbPoblacionRepresentante.Name = "lbPoblacionRepresentante"
        Me.lbPoblacionRepresentante.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacionRepresentante.TabIndex = 2
        '
        'lbDireccionRepresentante
        '
        Me.lbDireccionRepresentante.Location = New System.Drawing.Point(13, 41)
        Me.lbDireccionRepresentante.Name = "lbDireccionRepresentante"
        Me.lbDireccionRepresentante.Size = New System.Drawing.Size(240, 15)
        Me.lbDireccionRepresentante.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lbidcliente)
        Me.GroupBox4.Controls.Add(Me.lbCif)
        Me.GroupBox4.Controls.Add(Me.lbPoblacion)
        Me.GroupBox4.Controls.Add(Me.lbdireccion)
        Me.GroupBox4.Controls.Add(Me.lbCliente)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 44)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 107)
        Me.GroupBox4.TabIndex = 49
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Datos de Cliente"
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(226, 81)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(27, 15)
        Me.lbidcliente.TabIndex = 2
        Me.lbidcliente.Visible = False
        '
        'lbCif
        '
        Me.lbCif.Location = New System.Drawing.Point(13, 71)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(240, 15)
        Me.lbCif.TabIndex = 2
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(13, 56)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacion.TabIndex = 2
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(13, 41)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(240, 15)
        Me.lbdireccion.TabIndex = 2
        '
        'lbCliente
        '
        Me.lbCliente.Location = New System.Drawing.Point(13, 26)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(240, 15)
        Me.lbCliente.TabIndex = 2
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(93, 17)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 48
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(7, 18)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 47
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(456, 28)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(27, 15)
        Me.lbid.TabIndex = 70
        Me.lbid.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtFecha)
        Me.GroupBox1.Controls.Add(Me.lbejercicio)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 85)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(549, 40)
        Me.GroupBox1.TabIndex = 72
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(439, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(479, 14)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 8
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(512, 17)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btmWord, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(567, 25)
        Me.ToolStrip1.TabIndex = 71
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btmWord
        '
        Me.btmWord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmWord.Image = My.Resources.Resources.report_word
        Me.btmWord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmWord.Name = "btmWord"
        Me.btmWord.Size = New System.Drawing.Size(23, 22)
        Me.btmWord.Text = "Imprimir"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator2.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Blue
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(12, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(549, 16)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Contrato de mantenimiento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(18, 401)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 75
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbProrrogable)
        Me.GroupBox3.Controls.Add(Me.txtPeriodoProrroga)
        Me.GroupBox3.Controls.Add(Me.udDuracionProrroga)
        Me.GroupBox3.Controls.Add(Me.txtPeriodoDuracion)
        Me.GroupBox3.Controls.Add(Me.udDuracion)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 285)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(549, 45)
        Me.GroupBox3.TabIndex = 76
        Me.GroupBox3.TabStop = False
        '
        'cbProrrogable
        '
        Me.cbProrrogable.AutoSize = True
        Me.cbProrrogable.Checked = True
        Me.cbProrrogable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbProrrogable.Location = New System.Drawing.Point(304, 15)
        Me.cbProrrogable.Name = "cbProrrogable"
        Me.cbProrrogable.Size = New System.Drawing.Size(80, 17)
        Me.cbProrrogable.TabIndex = 12
        Me.cbProrrogable.Text = "Prorrogable"
        Me.cbProrrogable.UseVisualStyleBackColor = True
        '
        'txtPeriodoProrroga
        '
        Me.txtPeriodoProrroga.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtPeriodoProrroga.FormattingEnabled = True
        Me.txtPeriodoProrroga.Items.AddRange(New Object() {"Mes", "Año"})
        Me.txtPeriodoProrroga.Location = New System.Drawing.Point(429, 13)
        Me.txtPeriodoProrroga.Name = "txtPeriodoProrroga"
        Me.txtPeriodoProrroga.Size = New System.Drawing.Size(106, 21)
        Me.txtPeriodoProrroga.TabIndex = 11
        '
        'udDuracionProrroga
        '
        Me.udDuracionProrroga.Location = New System.Drawing.Point(387, 14)
        Me.udDuracionProrroga.Name = "udDuracionProrroga"
        Me.udDuracionProrroga.Size = New System.Drawing.Size(37, 20)
        Me.udDuracionProrroga.TabIndex = 10
        Me.udDuracionProrroga.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPeriodoDuracion
        '
        Me.txtPeriodoDuracion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtPeriodoDuracion.FormattingEnabled = True
        Me.txtPeriodoDuracion.Items.AddRange(New Object() {"Mes", "Año"})
        Me.txtPeriodoDuracion.Location = New System.Drawing.Point(107, 13)
        Me.txtPeriodoDuracion.Name = "txtPeriodoDuracion"
        Me.txtPeriodoDuracion.Size = New System.Drawing.Size(106, 21)
        Me.txtPeriodoDuracion.TabIndex = 11
        '
        'udDuracion
        '
        Me.udDuracion.Location = New System.Drawing.Point(65, 14)
        Me.udDuracion.Name = "udDuracion"
        Me.udDuracion.Size = New System.Drawing.Size(37, 20)
        Me.udDuracion.TabIndex = 10
        Me.udDuracion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udDuracion.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Duración:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cbAlarmas)
        Me.GroupBox5.Controls.Add(Me.cbSeñales)
        Me.GroupBox5.Controls.Add(Me.cbBies)
        Me.GroupBox5.Controls.Add(Me.cbExtintores)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 330)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(549, 83)
        Me.GroupBox5.TabIndex = 77
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Servicios de mantenimiento"
        '
        'cbAlarmas
        '
        Me.cbAlarmas.AutoSize = True
        Me.cbAlarmas.Checked = True
        Me.cbAlarmas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAlarmas.Location = New System.Drawing.Point(107, 53)
        Me.cbAlarmas.Name = "cbAlarmas"
        Me.cbAlarmas.Size = New System.Drawing.Size(63, 17)
        Me.cbAlarmas.TabIndex = 12
        Me.cbAlarmas.Text = "Alarmas"
        Me.cbAlarmas.UseVisualStyleBackColor = True
        '
        'cbSeñales
        '
        Me.cbSeñales.AutoSize = True
        Me.cbSeñales.Checked = True
        Me.cbSeñales.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSeñales.Location = New System.Drawing.Point(107, 30)
        Me.cbSeñales.Name = "cbSeñales"
        Me.cbSeñales.Size = New System.Drawing.Size(64, 17)
        Me.cbSeñales.TabIndex = 12
        Me.cbSeñales.Text = "Señales"
        Me.cbSeñales.UseVisualStyleBackColor = True
        '
        'cbBies
        '
        Me.cbBies.AutoSize = True
        Me.cbBies.Checked = True
        Me.cbBies.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbBies.Location = New System.Drawing.Point(22, 53)
        Me.cbBies.Name = "cbBies"
        Me.cbBies.Size = New System.Drawing.Size(48, 17)
        Me.cbBies.TabIndex = 12
        Me.cbBies.Text = "BIEs"
        Me.cbBies.UseVisualStyleBackColor = True
        '
        'cbExtintores
        '
        Me.cbExtintores.AutoSize = True
        Me.cbExtintores.Checked = True
        Me.cbExtintores.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbExtintores.Location = New System.Drawing.Point(22, 30)
        Me.cbExtintores.Name = "cbExtintores"
        Me.cbExtintores.Size = New System.Drawing.Size(72, 17)
        Me.cbExtintores.TabIndex = 12
        Me.cbExtintores.Text = "Extintores"
        Me.cbExtintores.UseVisualStyleBackColor = True
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Location = New System.Drawing.Point(12, 45)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(549, 40)
        Me.gb1.TabIndex = 79
        Me.gb1.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(63, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(480, 21)
        Me.txtActividad.TabIndex = 95
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "Actividad:"
        '
        'frmEditarContratoMantenimiento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(567, 421)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarContratoMantenimiento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Contrato de Mantenimiento"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.udDuracionProrroga, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDuracion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNombreComercial As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lbidcliente As System.Windows.Forms.Label
    Friend WithEvents lbCif As System.Windows.Forms.Label
    Friend WithEvents lbPoblacion As System.Windows.Forms.Label
    Friend WithEvents lbdireccion As System.Windows.Forms.Label
    Friend WithEvents lbCliente As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents txtCif As System.Windows.Forms.TextBox
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbejercicio As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btmWord As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chBloqueo As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPeriodoDuracion As System.Windows.Forms.ComboBox
    Friend WithEvents udDuracion As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbProrrogable As System.Windows.Forms.CheckBox
    Friend WithEvents txtPeriodoProrroga As System.Windows.Forms.ComboBox
    Friend WithEvents udDuracionProrroga As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cbAlarmas As System.Windows.Forms.CheckBox
    Friend WithEvents cbSeñales As System.Windows.Forms.CheckBox
    Friend WithEvents cbBies As System.Windows.Forms.CheckBox
    Friend WithEvents cbExtintores As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents lbIdRepresentante As Label
    Friend WithEvents lbCifRepresentante As Label
    Friend WithEvents lbPoblacionRepresentante As Label
    Friend WithEvents lbDireccionRepresentante As Label
    Friend WithEvents txtNombreRepresentante As ComboBox
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
End Class
