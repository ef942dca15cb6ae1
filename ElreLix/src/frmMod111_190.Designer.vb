<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMod111_190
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnPresentacionTemenatica = New System.Windows.Forms.ToolStripButton()
        Me.btnConsultaAEAT = New System.Windows.Forms.ToolStripButton()
        Me.pnModelo = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.pnPeriodos = New System.Windows.Forms.Panel()
        Me.btnMod190 = New System.Windows.Forms.Button()
        Me.btnTrimestre4 = New System.Windows.Forms.Button()
        Me.btnTrimestre3 = New System.Windows.Forms.Button()
        Me.btnTrimestre2 = New System.Windows.Forms.Button()
        Me.btnTrimestre1 = New System.Windows.Forms.Button()
        Me.pnSelecControl = New System.Windows.Forms.Panel()
        Me.chModeloPresentado = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPeriodos.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPresentacionTemenatica, Me.btnConsultaAEAT})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(999, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnPresentacionTemenatica
        '
        Me.btnPresentacionTemenatica.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPresentacionTemenatica.Image = My.Resources.Resources.aeat_16
        Me.btnPresentacionTemenatica.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPresentacionTemenatica.Name = "btnPresentacionTemenatica"
        Me.btnPresentacionTemenatica.Size = New System.Drawing.Size(23, 22)
        Me.btnPresentacionTemenatica.Text = "Presentación telematica"
        '
        'btnConsultaAEAT
        '
        Me.btnConsultaAEAT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnConsultaAEAT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConsultaAEAT.Image = My.Resources.Resources.consultaAeat_24
        Me.btnConsultaAEAT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConsultaAEAT.Name = "btnConsultaAEAT"
        Me.btnConsultaAEAT.Size = New System.Drawing.Size(23, 22)
        Me.btnConsultaAEAT.Text = "Consulta AEAT"
        '
        'pnModelo
        '
        Me.pnModelo.BackColor = System.Drawing.Color.White
        Me.pnModelo.Location = New System.Drawing.Point(4, 73)
        Me.pnModelo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnModelo.Name = "pnModelo"
        Me.pnModelo.Size = New System.Drawing.Size(989, 681)
        Me.pnModelo.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(866, 39)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Ejercicio:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Maroon
        Me.Panel3.Location = New System.Drawing.Point(4, 63)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(989, 2)
        Me.Panel3.TabIndex = 13
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(930, 36)
        Me.udEjercicio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(63, 23)
        Me.udEjercicio.TabIndex = 14
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'pnPeriodos
        '
        Me.pnPeriodos.Controls.Add(Me.btnMod190)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre4)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre3)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre2)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre1)
        Me.pnPeriodos.Controls.Add(Me.pnSelecControl)
        Me.pnPeriodos.Location = New System.Drawing.Point(4, 28)
        Me.pnPeriodos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnPeriodos.Name = "pnPeriodos"
        Me.pnPeriodos.Size = New System.Drawing.Size(844, 36)
        Me.pnPeriodos.TabIndex = 12
        '
        'btnMod190
        '
        Me.btnMod190.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnMod190.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMod190.Location = New System.Drawing.Point(676, 3)
        Me.btnMod190.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnMod190.Name = "btnMod190"
        Me.btnMod190.Size = New System.Drawing.Size(161, 29)
        Me.btnMod190.TabIndex = 16
        Me.btnMod190.Text = "Modelo 190"
        Me.btnMod190.UseVisualStyleBackColor = False
        '
        'btnTrimestre4
        '
        Me.btnTrimestre4.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre4.Location = New System.Drawing.Point(507, 3)
        Me.btnTrimestre4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnTrimestre4.Name = "btnTrimestre4"
        Me.btnTrimestre4.Size = New System.Drawing.Size(161, 29)
        Me.btnTrimestre4.TabIndex = 16
        Me.btnTrimestre4.Text = "4º Trimestre"
        Me.btnTrimestre4.UseVisualStyleBackColor = False
        '
        'btnTrimestre3
        '
        Me.btnTrimestre3.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre3.Location = New System.Drawing.Point(340, 5)
        Me.btnTrimestre3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnTrimestre3.Name = "btnTrimestre3"
        Me.btnTrimestre3.Size = New System.Drawing.Size(161, 29)
        Me.btnTrimestre3.TabIndex = 16
        Me.btnTrimestre3.Text = "3º Trimestre"
        Me.btnTrimestre3.UseVisualStyleBackColor = False
        '
        'btnTrimestre2
        '
        Me.btnTrimestre2.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre2.Location = New System.Drawing.Point(172, 5)
        Me.btnTrimestre2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnTrimestre2.Name = "btnTrimestre2"
        Me.btnTrimestre2.Size = New System.Drawing.Size(161, 29)
        Me.btnTrimestre2.TabIndex = 16
        Me.btnTrimestre2.Text = "2º Trimestre"
        Me.btnTrimestre2.UseVisualStyleBackColor = False
        '
        'btnTrimestre1
        '
        Me.btnTrimestre1.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre1.Location = New System.Drawing.Point(4, 3)
        Me.btnTrimestre1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnTrimestre1.Name = "btnTrimestre1"
        Me.btnTrimestre1.Size = New System.Drawing.Size(161, 29)
        Me.btnTrimestre1.TabIndex = 16
        Me.btnTrimestre1.Text = "1º Trimestre"
        Me.btnTrimestre1.UseVisualStyleBackColor = False
        '
        'pnSelecControl
        '
        Me.pnSelecControl.BackColor = System.Drawing.Color.Maroon
        Me.pnSelecControl.Location = New System.Drawing.Point(0, 0)
        Me.pnSelecControl.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnSelecControl.Name = "pnSelecControl"
        Me.pnSelecControl.Size = New System.Drawing.Size(168, 36)
        Me.pnSelecControl.TabIndex = 2
        '
        'chModeloPresentado
        '
        Me.chModeloPresentado.AutoSize = True
        Me.chModeloPresentado.Location = New System.Drawing.Point(8, 733)
        Me.chModeloPresentado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chModeloPresentado.Name = "chModeloPresentado"
        Me.chModeloPresentado.Size = New System.Drawing.Size(144, 19)
        Me.chModeloPresentado.TabIndex = 29
        Me.chModeloPresentado.Text = "Modelo ya presentado"
        Me.chModeloPresentado.UseVisualStyleBackColor = True
        '
        'frmMod111_190
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(999, 758)
        Me.Controls.Add(Me.chModeloPresentado)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.pnPeriodos)
        Me.Controls.Add(Me.pnModelo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmMod111_190"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modelo 111 + 190"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeriodos.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents pnModelo As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents pnPeriodos As Panel
    Friend WithEvents pnSelecControl As Panel
    Friend WithEvents btnTrimestre1 As Button
    Friend WithEvents btnTrimestre4 As Button
    Friend WithEvents btnTrimestre3 As Button
    Friend WithEvents btnTrimestre2 As Button
    Friend WithEvents btnMod190 As Button
    Friend WithEvents btnPresentacionTemenatica As ToolStripButton
    Friend WithEvents btnConsultaAEAT As ToolStripButton
    Friend WithEvents chModeloPresentado As CheckBox
End Class
