<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCuadranteJornadas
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTrabajador = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lbDiaVacaciones = New System.Windows.Forms.Label()
        Me.lbDiaLibre = New System.Windows.Forms.Label()
        Me.lbDiaAusente = New System.Windows.Forms.Label()
        Me.lbDiaPresente = New System.Windows.Forms.Label()
        Me.lbDiaLaborable = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.cmsJornada = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LaborableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertarVacacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FestivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiaPresenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarPdfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btmImpListado = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAñadir = New System.Windows.Forms.Button()
        Me.gbJornadas = New System.Windows.Forms.GroupBox()
        Me.mes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgwJornadas = New System.Windows.Forms.DataGridView()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox5.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsJornada.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gbJornadas.SuspendLayout()
        CType(Me.dgwJornadas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader6})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.Location = New System.Drawing.Point(7, 18)
        Me.lvListado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(667, 104)
        Me.lvListado.TabIndex = 74
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 20
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "H. Entrada"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "H. Salida"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Tiempo"
        Me.ColumnHeader6.Width = 200
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 58)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 15)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "Trabajador:"
        '
        'txtTrabajador
        '
        Me.txtTrabajador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTrabajador.FormattingEnabled = True
        Me.txtTrabajador.Location = New System.Drawing.Point(83, 54)
        Me.txtTrabajador.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtTrabajador.Name = "txtTrabajador"
        Me.txtTrabajador.Size = New System.Drawing.Size(543, 23)
        Me.txtTrabajador.TabIndex = 71
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Magenta
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(6, 31)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(847, 18)
        Me.Label7.TabIndex = 70
        Me.Label7.Text = "Listado de Jornadas"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lbDiaVacaciones)
        Me.GroupBox5.Controls.Add(Me.lbDiaLibre)
        Me.GroupBox5.Controls.Add(Me.lbDiaAusente)
        Me.GroupBox5.Controls.Add(Me.lbDiaPresente)
        Me.GroupBox5.Controls.Add(Me.lbDiaLaborable)
        Me.GroupBox5.Location = New System.Drawing.Point(698, 421)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox5.Size = New System.Drawing.Size(152, 132)
        Me.GroupBox5.TabIndex = 69
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Leyenda"
        '
        'lbDiaVacaciones
        '
        Me.lbDiaVacaciones.BackColor = System.Drawing.Color.Aqua
        Me.lbDiaVacaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDiaVacaciones.Location = New System.Drawing.Point(7, 40)
        Me.lbDiaVacaciones.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbDiaVacaciones.Name = "lbDiaVacaciones"
        Me.lbDiaVacaciones.Size = New System.Drawing.Size(138, 17)
        Me.lbDiaVacaciones.TabIndex = 0
        Me.lbDiaVacaciones.Text = "Vacaciones"
        Me.lbDiaVacaciones.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDiaLibre
        '
        Me.lbDiaLibre.BackColor = System.Drawing.Color.Gray
        Me.lbDiaLibre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDiaLibre.ForeColor = System.Drawing.Color.White
        Me.lbDiaLibre.Location = New System.Drawing.Point(7, 62)
        Me.lbDiaLibre.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbDiaLibre.Name = "lbDiaLibre"
        Me.lbDiaLibre.Size = New System.Drawing.Size(138, 17)
        Me.lbDiaLibre.TabIndex = 0
        Me.lbDiaLibre.Text = "Libre"
        Me.lbDiaLibre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDiaAusente
        '
        Me.lbDiaAusente.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbDiaAusente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDiaAusente.Location = New System.Drawing.Point(7, 106)
        Me.lbDiaAusente.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbDiaAusente.Name = "lbDiaAusente"
        Me.lbDiaAusente.Size = New System.Drawing.Size(138, 17)
        Me.lbDiaAusente.TabIndex = 0
        Me.lbDiaAusente.Text = "Ausente"
        Me.lbDiaAusente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDiaPresente
        '
        Me.lbDiaPresente.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbDiaPresente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDiaPresente.Location = New System.Drawing.Point(7, 84)
        Me.lbDiaPresente.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbDiaPresente.Name = "lbDiaPresente"
        Me.lbDiaPresente.Size = New System.Drawing.Size(138, 17)
        Me.lbDiaPresente.TabIndex = 0
        Me.lbDiaPresente.Text = "Presente"
        Me.lbDiaPresente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDiaLaborable
        '
        Me.lbDiaLaborable.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbDiaLaborable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDiaLaborable.Location = New System.Drawing.Point(7, 18)
        Me.lbDiaLaborable.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbDiaLaborable.Name = "lbDiaLaborable"
        Me.lbDiaLaborable.Size = New System.Drawing.Size(138, 17)
        Me.lbDiaLaborable.TabIndex = 0
        Me.lbDiaLaborable.Text = "Laborable"
        Me.lbDiaLaborable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(723, 58)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(54, 15)
        Me.Label31.TabIndex = 68
        Me.Label31.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(789, 55)
        Me.udEjercicio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(63, 23)
        Me.udEjercicio.TabIndex = 67
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'cmsJornada
        '
        Me.cmsJornada.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LaborableToolStripMenuItem, Me.InsertarVacacionesToolStripMenuItem, Me.FestivoToolStripMenuItem, Me.DiaPresenteToolStripMenuItem, Me.AusenteToolStripMenuItem, Me.ImprimirToolStripMenuItem, Me.GuardarPdfToolStripMenuItem})
        Me.cmsJornada.Name = "cmsJornada"
        Me.cmsJornada.Size = New System.Drawing.Size(181, 180)
        '
        'LaborableToolStripMenuItem
        '
        Me.LaborableToolStripMenuItem.Name = "LaborableToolStripMenuItem"
        Me.LaborableToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.LaborableToolStripMenuItem.Text = "Laborable"
        '
        'InsertarVacacionesToolStripMenuItem
        '
        Me.InsertarVacacionesToolStripMenuItem.Name = "InsertarVacacionesToolStripMenuItem"
        Me.InsertarVacacionesToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.InsertarVacacionesToolStripMenuItem.Text = "Vacaciones"
        '
        'FestivoToolStripMenuItem
        '
        Me.FestivoToolStripMenuItem.Name = "FestivoToolStripMenuItem"
        Me.FestivoToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.FestivoToolStripMenuItem.Text = "Libre"
        Me.FestivoToolStripMenuItem.Visible = False
        '
        'DiaPresenteToolStripMenuItem
        '
        Me.DiaPresenteToolStripMenuItem.Name = "DiaPresenteToolStripMenuItem"
        Me.DiaPresenteToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.DiaPresenteToolStripMenuItem.Text = "Presente"
        Me.DiaPresenteToolStripMenuItem.Visible = False
        '
        'AusenteToolStripMenuItem
        '
        Me.AusenteToolStripMenuItem.Name = "AusenteToolStripMenuItem"
        Me.AusenteToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.AusenteToolStripMenuItem.Text = "Ausente"
        '
        'ImprimirToolStripMenuItem
        '
        Me.ImprimirToolStripMenuItem.Name = "ImprimirToolStripMenuItem"
        Me.ImprimirToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ImprimirToolStripMenuItem.Text = "Imprimir"
        '
        'GuardarPdfToolStripMenuItem
        '
        Me.GuardarPdfToolStripMenuItem.Name = "GuardarPdfToolStripMenuItem"
        Me.GuardarPdfToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.GuardarPdfToolStripMenuItem.Text = "Guardar Pdf"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btmImpListado, Me.btnGuardarPdf, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(856, 25)
        Me.ToolStrip1.TabIndex = 75
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btmImpListado
        '
        Me.btmImpListado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImpListado.Image = My.Resources.Resources.document_print_4
        Me.btmImpListado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImpListado.Name = "btmImpListado"
        Me.btmImpListado.Size = New System.Drawing.Size(23, 22)
        Me.btmImpListado.Text = "Imprimir"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnAñadir
        '
        Me.btnAñadir.Image = My.Resources.Resources.list_add_5
        Me.btnAñadir.Location = New System.Drawing.Point(648, 21)
        Me.btnAñadir.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(27, 27)
        Me.btnAñadir.TabIndex = 83
        Me.btnAñadir.UseVisualStyleBackColor = True
        '
        'gbJornadas
        '
        Me.gbJornadas.Controls.Add(Me.btnAñadir)
        Me.gbJornadas.Controls.Add(Me.lvListado)
        Me.gbJornadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbJornadas.ForeColor = System.Drawing.Color.Blue
        Me.gbJornadas.Location = New System.Drawing.Point(9, 421)
        Me.gbJornadas.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbJornadas.Name = "gbJornadas"
        Me.gbJornadas.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbJornadas.Size = New System.Drawing.Size(681, 132)
        Me.gbJornadas.TabIndex = 84
        Me.gbJornadas.TabStop = False
        '
        'mes
        '
        Me.mes.Frozen = True
        Me.mes.HeaderText = "Mes"
        Me.mes.Name = "mes"
        Me.mes.ReadOnly = True
        Me.mes.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'dgwJornadas
        '
        Me.dgwJornadas.AllowUserToAddRows = False
        Me.dgwJornadas.AllowUserToDeleteRows = False
        Me.dgwJornadas.AllowUserToResizeColumns = False
        Me.dgwJornadas.AllowUserToResizeRows = False
        Me.dgwJornadas.BackgroundColor = System.Drawing.Color.White
        Me.dgwJornadas.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwJornadas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgwJornadas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.mes})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwJornadas.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgwJornadas.Location = New System.Drawing.Point(9, 83)
        Me.dgwJornadas.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.dgwJornadas.Name = "dgwJornadas"
        Me.dgwJornadas.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwJornadas.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgwJornadas.RowHeadersVisible = False
        Me.dgwJornadas.Size = New System.Drawing.Size(842, 342)
        Me.dgwJornadas.TabIndex = 66
        '
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'frmCuadranteJornadas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(856, 562)
        Me.Controls.Add(Me.gbJornadas)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTrabajador)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.dgwJornadas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmCuadranteJornadas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cuadrante de Jornadas"
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsJornada.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gbJornadas.ResumeLayout(False)
        CType(Me.dgwJornadas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents Label1 As Label
    Friend WithEvents txtTrabajador As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents lbDiaVacaciones As Label
    Friend WithEvents lbDiaLibre As Label
    Friend WithEvents lbDiaAusente As Label
    Friend WithEvents lbDiaPresente As Label
    Friend WithEvents lbDiaLaborable As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents cmsJornada As ContextMenuStrip
    Friend WithEvents LaborableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertarVacacionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FestivoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DiaPresenteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AusenteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btmImpListado As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnAñadir As Button
    Friend WithEvents gbJornadas As GroupBox
    Friend WithEvents mes As DataGridViewTextBoxColumn
    Friend WithEvents dgwJornadas As DataGridView
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents ImprimirToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GuardarPdfToolStripMenuItem As ToolStripMenuItem
End Class
