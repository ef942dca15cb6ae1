<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJornadaTrabajadores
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
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lbVacaciones = New System.Windows.Forms.Label()
        Me.lbDiaFestivo = New System.Windows.Forms.Label()
        Me.lbDiaAusente = New System.Windows.Forms.Label()
        Me.lbDiaPresente = New System.Windows.Forms.Label()
        Me.lbDiaLaborable = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.dgwJornadas = New System.Windows.Forms.DataGridView()
        Me.mes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsJornada = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LaborableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertarVacacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FestivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiaPresenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTrabajador = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSincronizar = New System.Windows.Forms.Button()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox5.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgwJornadas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsJornada.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lbVacaciones)
        Me.GroupBox5.Controls.Add(Me.lbDiaFestivo)
        Me.GroupBox5.Controls.Add(Me.lbDiaAusente)
        Me.GroupBox5.Controls.Add(Me.lbDiaPresente)
        Me.GroupBox5.Controls.Add(Me.lbDiaLaborable)
        Me.GroupBox5.Location = New System.Drawing.Point(602, 352)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(130, 114)
        Me.GroupBox5.TabIndex = 12
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Leyenda"
        '
        'lbVacaciones
        '
        Me.lbVacaciones.BackColor = System.Drawing.Color.Aqua
        Me.lbVacaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVacaciones.Location = New System.Drawing.Point(6, 35)
        Me.lbVacaciones.Name = "lbVacaciones"
        Me.lbVacaciones.Size = New System.Drawing.Size(118, 15)
        Me.lbVacaciones.TabIndex = 0
        Me.lbVacaciones.Text = "Vacaciones"
        Me.lbVacaciones.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDiaFestivo
        '
        Me.lbDiaFestivo.BackColor = System.Drawing.Color.Gray
        Me.lbDiaFestivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDiaFestivo.ForeColor = System.Drawing.Color.White
        Me.lbDiaFestivo.Location = New System.Drawing.Point(6, 54)
        Me.lbDiaFestivo.Name = "lbDiaFestivo"
        Me.lbDiaFestivo.Size = New System.Drawing.Size(118, 15)
        Me.lbDiaFestivo.TabIndex = 0
        Me.lbDiaFestivo.Text = "Libre"
        Me.lbDiaFestivo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDiaAusente
        '
        Me.lbDiaAusente.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbDiaAusente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDiaAusente.Location = New System.Drawing.Point(6, 92)
        Me.lbDiaAusente.Name = "lbDiaAusente"
        Me.lbDiaAusente.Size = New System.Drawing.Size(118, 15)
        Me.lbDiaAusente.TabIndex = 0
        Me.lbDiaAusente.Text = "Ausente"
        Me.lbDiaAusente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDiaPresente
        '
        Me.lbDiaPresente.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbDiaPresente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDiaPresente.Location = New System.Drawing.Point(6, 73)
        Me.lbDiaPresente.Name = "lbDiaPresente"
        Me.lbDiaPresente.Size = New System.Drawing.Size(118, 15)
        Me.lbDiaPresente.TabIndex = 0
        Me.lbDiaPresente.Text = "Presente"
        Me.lbDiaPresente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDiaLaborable
        '
        Me.lbDiaLaborable.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbDiaLaborable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDiaLaborable.Location = New System.Drawing.Point(6, 16)
        Me.lbDiaLaborable.Name = "lbDiaLaborable"
        Me.lbDiaLaborable.Size = New System.Drawing.Size(118, 15)
        Me.lbDiaLaborable.TabIndex = 0
        Me.lbDiaLaborable.Text = "Laborable"
        Me.lbDiaLaborable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(624, 28)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(50, 13)
        Me.Label31.TabIndex = 11
        Me.Label31.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(680, 26)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 10
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'dgwJornadas
        '
        Me.dgwJornadas.AllowUserToAddRows = False
        Me.dgwJornadas.AllowUserToDeleteRows = False
        Me.dgwJornadas.BackgroundColor = System.Drawing.Color.White
        Me.dgwJornadas.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwJornadas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgwJornadas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.mes})
        Me.dgwJornadas.ContextMenuStrip = Me.cmsJornada
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgwJornadas.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgwJornadas.Location = New System.Drawing.Point(12, 50)
        Me.dgwJornadas.Name = "dgwJornadas"
        Me.dgwJornadas.ReadOnly = True
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgwJornadas.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgwJornadas.RowHeadersVisible = False
        Me.dgwJornadas.Size = New System.Drawing.Size(722, 296)
        Me.dgwJornadas.TabIndex = 9
        '
        'mes
        '
        Me.mes.Frozen = True
        Me.mes.HeaderText = "Mes"
        Me.mes.Name = "mes"
        Me.mes.ReadOnly = True
        Me.mes.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'cmsJornada
        '
        Me.cmsJornada.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LaborableToolStripMenuItem, Me.InsertarVacacionesToolStripMenuItem, Me.FestivoToolStripMenuItem, Me.DiaPresenteToolStripMenuItem, Me.AusenteToolStripMenuItem})
        Me.cmsJornada.Name = "cmsJornada"
        Me.cmsJornada.Size = New System.Drawing.Size(133, 114)
        '
        'LaborableToolStripMenuItem
        '
        Me.LaborableToolStripMenuItem.Name = "LaborableToolStripMenuItem"
        Me.LaborableToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.LaborableToolStripMenuItem.Text = "Laborable"
        '
        'InsertarVacacionesToolStripMenuItem
        '
        Me.InsertarVacacionesToolStripMenuItem.Name = "InsertarVacacionesToolStripMenuItem"
        Me.InsertarVacacionesToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.InsertarVacacionesToolStripMenuItem.Text = "Vacaciones"
        '
        'FestivoToolStripMenuItem
        '
        Me.FestivoToolStripMenuItem.Name = "FestivoToolStripMenuItem"
        Me.FestivoToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.FestivoToolStripMenuItem.Text = "Festivo"
        '
        'DiaPresenteToolStripMenuItem
        '
        Me.DiaPresenteToolStripMenuItem.Name = "DiaPresenteToolStripMenuItem"
        Me.DiaPresenteToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.DiaPresenteToolStripMenuItem.Text = "Presente"
        '
        'AusenteToolStripMenuItem
        '
        Me.AusenteToolStripMenuItem.Name = "AusenteToolStripMenuItem"
        Me.AusenteToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.AusenteToolStripMenuItem.Text = "Ausente"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Magenta
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(9, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(726, 16)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Listado de Jornadas"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTrabajador
        '
        Me.txtTrabajador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTrabajador.FormattingEnabled = True
        Me.txtTrabajador.Location = New System.Drawing.Point(75, 25)
        Me.txtTrabajador.Name = "txtTrabajador"
        Me.txtTrabajador.Size = New System.Drawing.Size(466, 21)
        Me.txtTrabajador.TabIndex = 62
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "Trabajador:"
        '
        'btnSincronizar
        '
        Me.btnSincronizar.Image = My.Resources.Resources.update_product
        Me.btnSincronizar.Location = New System.Drawing.Point(715, 4)
        Me.btnSincronizar.Name = "btnSincronizar"
        Me.btnSincronizar.Size = New System.Drawing.Size(17, 19)
        Me.btnSincronizar.TabIndex = 64
        Me.btnSincronizar.UseVisualStyleBackColor = True
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader6})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(10, 352)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(584, 114)
        Me.lvListado.TabIndex = 65
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 20
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.Width = 80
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
        Me.ColumnHeader6.Width = 150
        '
        'frmJornadaTrabajadores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(740, 502)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.btnSincronizar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTrabajador)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.dgwJornadas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmJornadaTrabajadores"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Jornada Trabajadores"
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgwJornadas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsJornada.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents lbVacaciones As Label
    Friend WithEvents lbDiaFestivo As Label
    Friend WithEvents lbDiaLaborable As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents dgwJornadas As DataGridView
    Friend WithEvents Label7 As Label
    Friend WithEvents txtTrabajador As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents mes As DataGridViewTextBoxColumn
    Friend WithEvents lbDiaPresente As Label
    Friend WithEvents lbDiaAusente As Label
    Friend WithEvents cmsJornada As ContextMenuStrip
    Friend WithEvents InsertarVacacionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DiaPresenteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AusenteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LaborableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FestivoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnSincronizar As Button
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
End Class
