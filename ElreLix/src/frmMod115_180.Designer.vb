<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMod115_180
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.pnPeriodos = New System.Windows.Forms.Panel()
        Me.btnMod180 = New System.Windows.Forms.Button()
        Me.btnTrimestre4 = New System.Windows.Forms.Button()
        Me.btnTrimestre3 = New System.Windows.Forms.Button()
        Me.btnTrimestre2 = New System.Windows.Forms.Button()
        Me.btnTrimestre1 = New System.Windows.Forms.Button()
        Me.pnSelecControl = New System.Windows.Forms.Panel()
        Me.pnModelo = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnPresentacionTemenatica = New System.Windows.Forms.ToolStripButton()
        Me.btnConsultaAEAT = New System.Windows.Forms.ToolStripButton()
        Me.chModeloPresentado = New System.Windows.Forms.CheckBox()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPeriodos.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(746, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Ejercicio:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Maroon
        Me.Panel3.Location = New System.Drawing.Point(3, 54)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(848, 2)
        Me.Panel3.TabIndex = 19
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(801, 31)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 20
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'pnPeriodos
        '
        Me.pnPeriodos.Controls.Add(Me.btnMod180)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre4)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre3)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre2)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre1)
        Me.pnPeriodos.Controls.Add(Me.pnSelecControl)
        Me.pnPeriodos.Location = New System.Drawing.Point(3, 24)
        Me.pnPeriodos.Name = "pnPeriodos"
        Me.pnPeriodos.Size = New System.Drawing.Size(723, 31)
        Me.pnPeriodos.TabIndex = 18
        '
        'btnMod180
        '
        Me.btnMod180.BackColor = System.Drawing.Color.PaleTurquoise
        Me.btnMod180.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMod180.Location = New System.Drawing.Point(579, 3)
        Me.btnMod180.Name = "btnMod180"
        Me.btnMod180.Size = New System.Drawing.Size(138, 25)
        Me.btnMod180.TabIndex = 16
        Me.btnMod180.Text = "Modelo 180"
        Me.btnMod180.UseVisualStyleBackColor = False
        '
        'btnTrimestre4
        '
        Me.btnTrimestre4.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre4.Location = New System.Drawing.Point(435, 3)
        Me.btnTrimestre4.Name = "btnTrimestre4"
        Me.btnTrimestre4.Size = New System.Drawing.Size(138, 25)
        Me.btnTrimestre4.TabIndex = 16
        Me.btnTrimestre4.Text = "4º Trimestre"
        Me.btnTrimestre4.UseVisualStyleBackColor = False
        '
        'btnTrimestre3
        '
        Me.btnTrimestre3.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre3.Location = New System.Drawing.Point(291, 4)
        Me.btnTrimestre3.Name = "btnTrimestre3"
        Me.btnTrimestre3.Size = New System.Drawing.Size(138, 25)
        Me.btnTrimestre3.TabIndex = 16
        Me.btnTrimestre3.Text = "3º Trimestre"
        Me.btnTrimestre3.UseVisualStyleBackColor = False
        '
        'btnTrimestre2
        '
        Me.btnTrimestre2.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre2.Location = New System.Drawing.Point(147, 4)
        Me.btnTrimestre2.Name = "btnTrimestre2"
        Me.btnTrimestre2.Size = New System.Drawing.Size(138, 25)
        Me.btnTrimestre2.TabIndex = 16
        Me.btnTrimestre2.Text = "2º Trimestre"
        Me.btnTrimestre2.UseVisualStyleBackColor = False
        '
        'btnTrimestre1
        '
        Me.btnTrimestre1.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre1.Location = New System.Drawing.Point(3, 3)
        Me.btnTrimestre1.Name = "btnTrimestre1"
        Me.btnTrimestre1.Size = New System.Drawing.Size(138, 25)
        Me.btnTrimestre1.TabIndex = 16
        Me.btnTrimestre1.Text = "1º Trimestre"
        Me.btnTrimestre1.UseVisualStyleBackColor = False
        '
        'pnSelecControl
        '
        Me.pnSelecControl.BackColor = System.Drawing.Color.Maroon
        Me.pnSelecControl.Location = New System.Drawing.Point(0, 0)
        Me.pnSelecControl.Name = "pnSelecControl"
        Me.pnSelecControl.Size = New System.Drawing.Size(144, 31)
        Me.pnSelecControl.TabIndex = 2
        '
        'pnModelo
        '
        Me.pnModelo.BackColor = System.Drawing.Color.White
        Me.pnModelo.Location = New System.Drawing.Point(3, 63)
        Me.pnModelo.Name = "pnModelo"
        Me.pnModelo.Size = New System.Drawing.Size(859, 600)
        Me.pnModelo.TabIndex = 17
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPresentacionTemenatica, Me.btnConsultaAEAT})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(869, 25)
        Me.ToolStrip1.TabIndex = 16
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnPresentacionTemenatica
        '
        Me.btnPresentacionTemenatica.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPresentacionTemenatica.Image = My.Resources.aeat_16
        Me.btnPresentacionTemenatica.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPresentacionTemenatica.Name = "btnPresentacionTemenatica"
        Me.btnPresentacionTemenatica.Size = New System.Drawing.Size(23, 22)
        Me.btnPresentacionTemenatica.Text = "Presentación telematica"
        '
        'btnConsultaAEAT
        '
        Me.btnConsultaAEAT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnConsultaAEAT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConsultaAEAT.Image = My.Resources.consultaAeat_24
        Me.btnConsultaAEAT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConsultaAEAT.Name = "btnConsultaAEAT"
        Me.btnConsultaAEAT.Size = New System.Drawing.Size(23, 22)
        Me.btnConsultaAEAT.Text = "Consulta AEAT"
        '
        'chModeloPresentado
        '
        Me.chModeloPresentado.AutoSize = True
        Me.chModeloPresentado.Location = New System.Drawing.Point(6, 633)
        Me.chModeloPresentado.Name = "chModeloPresentado"
        Me.chModeloPresentado.Size = New System.Drawing.Size(131, 17)
        Me.chModeloPresentado.TabIndex = 29
        Me.chModeloPresentado.Text = "Modelo ya presentado"
        Me.chModeloPresentado.UseVisualStyleBackColor = True
        Me.chModeloPresentado.Visible = False
        '
        'frmMod115_180
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(869, 662)
        Me.Controls.Add(Me.chModeloPresentado)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.pnPeriodos)
        Me.Controls.Add(Me.pnModelo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMod115_180"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modelo 115 + 180"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeriodos.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents pnPeriodos As Panel
    Friend WithEvents btnMod180 As Button
    Friend WithEvents btnTrimestre4 As Button
    Friend WithEvents btnTrimestre3 As Button
    Friend WithEvents btnTrimestre2 As Button
    Friend WithEvents btnTrimestre1 As Button
    Friend WithEvents pnSelecControl As Panel
    Friend WithEvents pnModelo As Panel
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnPresentacionTemenatica As ToolStripButton
    Friend WithEvents chModeloPresentado As CheckBox
    Friend WithEvents btnConsultaAEAT As ToolStripButton
End Class
