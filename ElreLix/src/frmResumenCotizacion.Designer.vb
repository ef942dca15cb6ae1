<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmResumenCotizacion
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
        Me.split = New System.Windows.Forms.SplitContainer()
        Me.gConceptos = New System.Windows.Forms.DataGridView()
        Me.gTrabajadores = New System.Windows.Forms.DataGridView()
        Me.barraBotones = New System.Windows.Forms.FlowLayoutPanel()
        Me.lbEjercicio = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.lbMes = New System.Windows.Forms.Label()
        Me.cbMes = New System.Windows.Forms.ComboBox()
        Me.btnCalcular = New System.Windows.Forms.Button()
        Me.btnPdf = New System.Windows.Forms.Button()
        Me.cabecera = New ElreLix.CabeceraAsesoria()
        CType(Me.split, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.split.Panel1.SuspendLayout()
        Me.split.Panel2.SuspendLayout()
        Me.split.SuspendLayout()
        CType(Me.gConceptos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gTrabajadores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barraBotones.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'split
        '
        Me.split.Dock = System.Windows.Forms.DockStyle.Fill
        Me.split.Location = New System.Drawing.Point(0, 0)
        Me.split.Name = "split"
        Me.split.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'split.Panel1
        '
        Me.split.Panel1.Controls.Add(Me.gConceptos)
        '
        'split.Panel2
        '
        Me.split.Panel2.Controls.Add(Me.gTrabajadores)
        Me.split.Size = New System.Drawing.Size(1234, 650)
        Me.split.SplitterDistance = 360
        '
        'gConceptos
        '
        Me.gConceptos.AllowUserToAddRows = False
        Me.gConceptos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gConceptos.BackgroundColor = System.Drawing.SystemColors.Window
        Me.gConceptos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gConceptos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gConceptos.Location = New System.Drawing.Point(0, 0)
        Me.gConceptos.Name = "gConceptos"
        Me.gConceptos.ReadOnly = True
        Me.gConceptos.RowHeadersVisible = False
        Me.gConceptos.Size = New System.Drawing.Size(600, 300)
        Me.gConceptos.TabIndex = 0
        '
        'gTrabajadores
        '
        Me.gTrabajadores.AllowUserToAddRows = False
        Me.gTrabajadores.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gTrabajadores.BackgroundColor = System.Drawing.SystemColors.Window
        Me.gTrabajadores.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gTrabajadores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gTrabajadores.Location = New System.Drawing.Point(0, 0)
        Me.gTrabajadores.Name = "gTrabajadores"
        Me.gTrabajadores.ReadOnly = True
        Me.gTrabajadores.RowHeadersVisible = False
        Me.gTrabajadores.Size = New System.Drawing.Size(600, 300)
        Me.gTrabajadores.TabIndex = 1
        '
        'barraBotones
        '
        Me.barraBotones.Controls.Add(Me.lbEjercicio)
        Me.barraBotones.Controls.Add(Me.udEjercicio)
        Me.barraBotones.Controls.Add(Me.lbMes)
        Me.barraBotones.Controls.Add(Me.cbMes)
        Me.barraBotones.Controls.Add(Me.btnCalcular)
        Me.barraBotones.Controls.Add(Me.btnPdf)
        Me.barraBotones.BackColor = System.Drawing.Color.White
        Me.barraBotones.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraBotones.Name = "barraBotones"
        Me.barraBotones.Padding = New System.Windows.Forms.Padding(6, 6, 6, 4)
        Me.barraBotones.Size = New System.Drawing.Size(900, 44)
        Me.barraBotones.TabIndex = 2
        Me.barraBotones.WrapContents = False
        '
        'lbEjercicio
        '
        Me.lbEjercicio.AutoSize = True
        Me.lbEjercicio.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbEjercicio.Name = "lbEjercicio"
        Me.lbEjercicio.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2020, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(70, 23)
        Me.udEjercicio.TabIndex = 3
        Me.udEjercicio.Value = New Decimal(New Integer() {2020, 0, 0, 0})
        '
        'lbMes
        '
        Me.lbMes.AutoSize = True
        Me.lbMes.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbMes.Name = "lbMes"
        Me.lbMes.Text = "Mes:"
        '
        'cbMes
        '
        Me.cbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMes.FormattingEnabled = True
        Me.cbMes.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.cbMes.Name = "cbMes"
        Me.cbMes.Size = New System.Drawing.Size(110, 23)
        Me.cbMes.TabIndex = 4
        '
        'btnCalcular
        '
        Me.btnCalcular.BackColor = System.Drawing.Color.White
        Me.btnCalcular.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCalcular.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnCalcular.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnCalcular.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnCalcular.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCalcular.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalcular.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnCalcular.Margin = New System.Windows.Forms.Padding(3)
        Me.btnCalcular.Name = "btnCalcular"
        Me.btnCalcular.Size = New System.Drawing.Size(140, 30)
        Me.btnCalcular.TabIndex = 5
        Me.btnCalcular.Text = "Calcular resumen"
        Me.btnCalcular.UseVisualStyleBackColor = False
        '
        'btnPdf
        '
        Me.btnPdf.BackColor = System.Drawing.Color.White
        Me.btnPdf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPdf.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPdf.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnPdf.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnPdf.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPdf.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPdf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnPdf.Margin = New System.Windows.Forms.Padding(3)
        Me.btnPdf.Name = "btnPdf"
        Me.btnPdf.Size = New System.Drawing.Size(80, 30)
        Me.btnPdf.TabIndex = 6
        Me.btnPdf.Text = "PDF"
        Me.btnPdf.UseVisualStyleBackColor = False
        '
        'cabecera
        '
        Me.cabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.cabecera.Icono = "seguros"
        Me.cabecera.Location = New System.Drawing.Point(0, 0)
        Me.cabecera.Name = "cabecera"
        Me.cabecera.Size = New System.Drawing.Size(900, 64)
        Me.cabecera.Subtitulo = "Cuotas del mes por código de cuenta de cotización"
        Me.cabecera.Titulo = "Resumen de cotización (seguros sociales)"
        '
        'frmResumenCotizacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.split)
        Me.Controls.Add(Me.barraBotones)
        Me.Controls.Add(Me.cabecera)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1234, 741)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmResumenCotizacion"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ElreLix · Resumen de cotización (seguros sociales)"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barraBotones.ResumeLayout(False)
        Me.barraBotones.PerformLayout()
        CType(Me.gTrabajadores, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gConceptos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.split.Panel1.ResumeLayout(False)
        Me.split.Panel2.ResumeLayout(False)
        CType(Me.split, System.ComponentModel.ISupportInitialize).EndInit()
        Me.split.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents split As SplitContainer
    Friend WithEvents gConceptos As DataGridView
    Friend WithEvents gTrabajadores As DataGridView
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents lbEjercicio As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents lbMes As Label
    Friend WithEvents cbMes As ComboBox
    Friend WithEvents btnCalcular As Button
    Friend WithEvents btnPdf As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
