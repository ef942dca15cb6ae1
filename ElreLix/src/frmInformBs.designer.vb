Partial Class frmInformBs
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtActividad = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtDesdeFecha = New System.Windows.Forms.TextBox
        Me.lbid = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lbDesdeEjercicio = New System.Windows.Forms.Label
        Me.txtHastaFecha = New System.Windows.Forms.TextBox
        Me.lbHastaEjercicio = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btmImpListado = New System.Windows.Forms.ToolStripButton
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton
        Me.lvListadoActivo = New System.Windows.Forms.ListView
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.pnCotejadoActivo = New System.Windows.Forms.Panel
        Me.lbSumaSeleccionActivo = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbTotalActivo = New System.Windows.Forms.Label
        Me.dieg = New System.Windows.Forms.TabPage
        Me.pnCotejadoPasivo = New System.Windows.Forms.Panel
        Me.lbSumaSeleccionPasivo = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbTotalPasivo = New System.Windows.Forms.Label
        Me.lvListadoPasivo = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog
        Me.GroupBox1.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnCotejadoActivo.SuspendLayout()
        Me.dieg.SuspendLayout()
        Me.pnCotejadoPasivo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(6, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(741, 16)
        Me.Label7.TabIndex = 88
        Me.Label7.Text = "Balance de situación"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtActividad)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtDesdeFecha)
        Me.GroupBox1.Controls.Add(Me.lbid)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lbDesdeEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtHastaFecha)
        Me.GroupBox1.Controls.Add(Me.lbHastaEjercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.udEjercicio)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(738, 65)
        Me.GroupBox1.TabIndex = 87
        Me.GroupBox1.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(65, 14)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(660, 21)
        Me.txtActividad.TabIndex = 100
        Me.txtActividad.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(11, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 99
        Me.Label15.Text = "Actividad:"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.Location = New System.Drawing.Point(46, 39)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtDesdeFecha.TabIndex = 5
        Me.txtDesdeFecha.Text = "01/01"
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(251, 46)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(31, 15)
        Me.lbid.TabIndex = 7
        Me.lbid.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Desde:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(140, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "hasta:"
        '
        'lbDesdeEjercicio
        '
        Me.lbDesdeEjercicio.AutoSize = True
        Me.lbDesdeEjercicio.Location = New System.Drawing.Point(79, 42)
        Me.lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        Me.lbDesdeEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbDesdeEjercicio.TabIndex = 4
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.Location = New System.Drawing.Point(179, 39)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtHastaFecha.TabIndex = 5
        Me.txtHastaFecha.Text = "31/12"
        '
        'lbHastaEjercicio
        '
        Me.lbHastaEjercicio.AutoSize = True
        Me.lbHastaEjercicio.Location = New System.Drawing.Point(212, 42)
        Me.lbHastaEjercicio.Name = "lbHastaEjercicio"
        Me.lbHastaEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbHastaEjercicio.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(615, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(671, 40)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 3
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btmImpListado, Me.btnGuardarPdf})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(755, 25)
        Me.ToolStrip1.TabIndex = 86
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btmImpListado
        '
        Me.btmImpListado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImpListado.Image = My.Resources.Resources.document_print_4
        Me.btmImpListado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImpListado.Name = "btmImpListado"
        Me.btmImpListado.Size = New System.Drawing.Size(23, 22)
        Me.btmImpListado.Text = "Limprimir"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar listado en Pdf"
        '
        'lvListadoActivo
        '
        Me.lvListadoActivo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvListadoActivo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader20, Me.ColumnHeader3})
        Me.lvListadoActivo.FullRowSelect = True
        Me.lvListadoActivo.GridLines = True
        Me.lvListadoActivo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvListadoActivo.HideSelection = False
        Me.lvListadoActivo.Location = New System.Drawing.Point(6, 6)
        Me.lvListadoActivo.Name = "lvListadoActivo"
        Me.lvListadoActivo.Size = New System.Drawing.Size(715, 468)
        Me.lvListadoActivo.TabIndex = 85
        Me.lvListadoActivo.UseCompatibleStateImageBehavior = False
        Me.lvListadoActivo.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "id"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Cuenta"
        Me.ColumnHeader20.Width = 600
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Importe"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 90
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.dieg)
        Me.TabControl1.Location = New System.Drawing.Point(9, 117)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(738, 525)
        Me.TabControl1.TabIndex = 89
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.pnCotejadoActivo)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.lbTotalActivo)
        Me.TabPage1.Controls.Add(Me.lvListadoActivo)
        Me.TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(730, 499)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "ACTIVO"
        '
        'pnCotejadoActivo
        '
        Me.pnCotejadoActivo.BackColor = System.Drawing.Color.Lime
        Me.pnCotejadoActivo.Controls.Add(Me.lbSumaSeleccionActivo)
        Me.pnCotejadoActivo.Controls.Add(Me.Label6)
        Me.pnCotejadoActivo.Location = New System.Drawing.Point(0, 1)
        Me.pnCotejadoActivo.Name = "pnCotejadoActivo"
        Me.pnCotejadoActivo.Size = New System.Drawing.Size(730, 19)
        Me.pnCotejadoActivo.TabIndex = 87
        Me.pnCotejadoActivo.Visible = False
        '
        'lbSumaSeleccionActivo
        '
        Me.lbSumaSeleccionActivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSumaSeleccionActivo.Location = New System.Drawing.Point(607, 3)
        Me.lbSumaSeleccionActivo.Name = "lbSumaSeleccionActivo"
        Me.lbSumaSeleccionActivo.Size = New System.Drawing.Size(85, 13)
        Me.lbSumaSeleccionActivo.TabIndex = 0
        Me.lbSumaSeleccionActivo.Text = "0"
        Me.lbSumaSeleccionActivo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(4, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Cotejados:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(7, 477)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(595, 18)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "TOTAL ACTIVO (A+B)"
        '
        'lbTotalActivo
        '
        Me.lbTotalActivo.Location = New System.Drawing.Point(600, 477)
        Me.lbTotalActivo.Name = "lbTotalActivo"
        Me.lbTotalActivo.Size = New System.Drawing.Size(96, 18)
        Me.lbTotalActivo.TabIndex = 86
        Me.lbTotalActivo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dieg
        '
        Me.dieg.BackColor = System.Drawing.Color.White
        Me.dieg.Controls.Add(Me.pnCotejadoPasivo)
        Me.dieg.Controls.Add(Me.Label5)
        Me.dieg.Controls.Add(Me.lbTotalPasivo)
        Me.dieg.Controls.Add(Me.lvListadoPasivo)
        Me.dieg.Location = New System.Drawing.Point(4, 22)
        Me.dieg.Name = "dieg"
        Me.dieg.Padding = New System.Windows.Forms.Padding(3)
        Me.dieg.Size = New System.Drawing.Size(730, 499)
        Me.dieg.TabIndex = 1
        Me.dieg.Text = "PATRIMONIO NETO Y PASIVO"
        '
        'pnCotejadoPasivo
        '
        Me.pnCotejadoPasivo.BackColor = System.Drawing.Color.Lime
        Me.pnCotejadoPasivo.Controls.Add(Me.lbSumaSeleccionPasivo)
        Me.pnCotejadoPasivo.Controls.Add(Me.Label8)
        Me.pnCotejadoPasivo.Location = New System.Drawing.Point(1, 2)
        Me.pnCotejadoPasivo.Name = "pnCotejadoPasivo"
        Me.pnCotejadoPasivo.Size = New System.Drawing.Size(729, 19)
        Me.pnCotejadoPasivo.TabIndex = 89
        Me.pnCotejadoPasivo.Visible = False
        '
        'lbSumaSeleccionPasivo
        '
        Me.lbSumaSeleccionPasivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSumaSeleccionPasivo.Location = New System.Drawing.Point(608, 3)
        Me.lbSumaSeleccionPasivo.Name = "lbSumaSeleccionPasivo"
        Me.lbSumaSeleccionPasivo.Size = New System.Drawing.Size(85, 13)
        Me.lbSumaSeleccionPasivo.TabIndex = 0
        Me.lbSumaSeleccionPasivo.Text = "0"
        Me.lbSumaSeleccionPasivo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(4, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Cotejados:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(4, 477)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(595, 18)
        Me.Label5.TabIndex = 87
        Me.Label5.Text = "TOTAL PASIVO (A+B+C)"
        '
        'lbTotalPasivo
        '
        Me.lbTotalPasivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalPasivo.Location = New System.Drawing.Point(600, 477)
        Me.lbTotalPasivo.Name = "lbTotalPasivo"
        Me.lbTotalPasivo.Size = New System.Drawing.Size(96, 18)
        Me.lbTotalPasivo.TabIndex = 88
        Me.lbTotalPasivo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lvListadoPasivo
        '
        Me.lvListadoPasivo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvListadoPasivo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4})
        Me.lvListadoPasivo.FullRowSelect = True
        Me.lvListadoPasivo.GridLines = True
        Me.lvListadoPasivo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvListadoPasivo.HideSelection = False
        Me.lvListadoPasivo.Location = New System.Drawing.Point(6, 6)
        Me.lvListadoPasivo.Name = "lvListadoPasivo"
        Me.lvListadoPasivo.Size = New System.Drawing.Size(715, 468)
        Me.lvListadoPasivo.TabIndex = 86
        Me.lvListadoPasivo.UseCompatibleStateImageBehavior = False
        Me.lvListadoPasivo.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Cuenta"
        Me.ColumnHeader2.Width = 600
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Importe"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 90
        '
        'frmInformBs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(755, 661)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmInformBs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Balance de situacion"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.pnCotejadoActivo.ResumeLayout(False)
        Me.pnCotejadoActivo.PerformLayout()
        Me.dieg.ResumeLayout(False)
        Me.pnCotejadoPasivo.ResumeLayout(False)
        Me.pnCotejadoPasivo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtDesdeFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
