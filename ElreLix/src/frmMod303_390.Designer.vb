<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMod303_390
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.pnPeriodos = New System.Windows.Forms.Panel()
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
        Me.Label1.Location = New System.Drawing.Point(876, 43)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Ejercicio:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Maroon
        Me.Panel3.Location = New System.Drawing.Point(4, 67)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1000, 2)
        Me.Panel3.TabIndex = 25
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(940, 39)
        Me.udEjercicio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(63, 23)
        Me.udEjercicio.TabIndex = 26
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'pnPeriodos
        '
        Me.pnPeriodos.AutoScroll = True
        Me.pnPeriodos.Controls.Add(Me.pnSelecControl)
        Me.pnPeriodos.Location = New System.Drawing.Point(4, 31)
        Me.pnPeriodos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnPeriodos.Name = "pnPeriodos"
        Me.pnPeriodos.Size = New System.Drawing.Size(844, 36)
        Me.pnPeriodos.TabIndex = 24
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
        'pnModelo
        '
        Me.pnModelo.BackColor = System.Drawing.Color.White
        Me.pnModelo.Location = New System.Drawing.Point(4, 76)
        Me.pnModelo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnModelo.Name = "pnModelo"
        Me.pnModelo.Size = New System.Drawing.Size(1000, 681)
        Me.pnModelo.TabIndex = 23
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPresentacionTemenatica, Me.btnConsultaAEAT})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1014, 25)
        Me.ToolStrip1.TabIndex = 22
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
        'chModeloPresentado
        '
        Me.chModeloPresentado.AutoSize = True
        Me.chModeloPresentado.Location = New System.Drawing.Point(7, 736)
        Me.chModeloPresentado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chModeloPresentado.Name = "chModeloPresentado"
        Me.chModeloPresentado.Size = New System.Drawing.Size(144, 19)
        Me.chModeloPresentado.TabIndex = 28
        Me.chModeloPresentado.Text = "Modelo ya presentado"
        Me.chModeloPresentado.UseVisualStyleBackColor = True
        '
        'frmMod303_390
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1014, 762)
        Me.Controls.Add(Me.chModeloPresentado)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.pnPeriodos)
        Me.Controls.Add(Me.pnModelo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmMod303_390"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modelo 303 + 390"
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
    Friend WithEvents pnSelecControl As Panel
    Friend WithEvents pnModelo As Panel
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents chModeloPresentado As CheckBox
    Friend WithEvents btnPresentacionTemenatica As ToolStripButton
    Friend WithEvents btnConsultaAEAT As ToolStripButton
End Class
