<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFiniquitos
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
        Me.txtResultado = New System.Windows.Forms.TextBox()
        Me.tlpDatos = New System.Windows.Forms.TableLayoutPanel()
        Me.lbContrato = New System.Windows.Forms.Label()
        Me.cbContrato = New System.Windows.Forms.ComboBox()
        Me.lbFechaBaja = New System.Windows.Forms.Label()
        Me.dtBaja = New System.Windows.Forms.DateTimePicker()
        Me.lbAntiguedad = New System.Windows.Forms.Label()
        Me.dtAntiguedad = New System.Windows.Forms.DateTimePicker()
        Me.lbCausa = New System.Windows.Forms.Label()
        Me.cbCausa = New System.Windows.Forms.ComboBox()
        Me.lbDiasAnuales = New System.Windows.Forms.Label()
        Me.udDiasAnuales = New System.Windows.Forms.NumericUpDown()
        Me.lbDisfrutadas = New System.Windows.Forms.Label()
        Me.udDisfrutadas = New System.Windows.Forms.NumericUpDown()
        Me.lbSalarioMensual = New System.Windows.Forms.Label()
        Me.udSalarioMensual = New System.Windows.Forms.NumericUpDown()
        Me.lbSalarioDiario = New System.Windows.Forms.Label()
        Me.udSalarioDiario = New System.Windows.Forms.NumericUpDown()
        Me.lbPactada = New System.Windows.Forms.Label()
        Me.udPactada = New System.Windows.Forms.NumericUpDown()
        Me.lbIrpf = New System.Windows.Forms.Label()
        Me.udIrpf = New System.Windows.Forms.NumericUpDown()
        Me.barraBotones = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCalcular = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnReciboPdf = New System.Windows.Forms.Button()
        Me.cabecera = New ElreLix.CabeceraAsesoria()
        Me.tlpDatos.SuspendLayout()
        CType(Me.udDiasAnuales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDisfrutadas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udSalarioMensual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udSalarioDiario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udPactada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udIrpf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barraBotones.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtResultado
        '
        Me.txtResultado.BackColor = System.Drawing.SystemColors.Window
        Me.txtResultado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtResultado.Font = New System.Drawing.Font("Consolas", 9.5!)
        Me.txtResultado.Multiline = True
        Me.txtResultado.Name = "txtResultado"
        Me.txtResultado.ReadOnly = True
        Me.txtResultado.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResultado.Size = New System.Drawing.Size(900, 300)
        Me.txtResultado.TabIndex = 0
        '
        'tlpDatos
        '
        Me.tlpDatos.Controls.Add(Me.lbContrato, 0, 0)
        Me.tlpDatos.Controls.Add(Me.cbContrato, 1, 0)
        Me.tlpDatos.Controls.Add(Me.lbFechaBaja, 0, 1)
        Me.tlpDatos.Controls.Add(Me.dtBaja, 1, 1)
        Me.tlpDatos.Controls.Add(Me.lbAntiguedad, 2, 1)
        Me.tlpDatos.Controls.Add(Me.dtAntiguedad, 3, 1)
        Me.tlpDatos.Controls.Add(Me.lbCausa, 0, 2)
        Me.tlpDatos.Controls.Add(Me.cbCausa, 1, 2)
        Me.tlpDatos.Controls.Add(Me.lbDiasAnuales, 0, 3)
        Me.tlpDatos.Controls.Add(Me.udDiasAnuales, 1, 3)
        Me.tlpDatos.Controls.Add(Me.lbDisfrutadas, 2, 3)
        Me.tlpDatos.Controls.Add(Me.udDisfrutadas, 3, 3)
        Me.tlpDatos.Controls.Add(Me.lbSalarioMensual, 0, 4)
        Me.tlpDatos.Controls.Add(Me.udSalarioMensual, 1, 4)
        Me.tlpDatos.Controls.Add(Me.lbSalarioDiario, 2, 4)
        Me.tlpDatos.Controls.Add(Me.udSalarioDiario, 3, 4)
        Me.tlpDatos.Controls.Add(Me.lbPactada, 0, 5)
        Me.tlpDatos.Controls.Add(Me.udPactada, 1, 5)
        Me.tlpDatos.Controls.Add(Me.lbIrpf, 2, 5)
        Me.tlpDatos.Controls.Add(Me.udIrpf, 3, 5)
        Me.tlpDatos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDatos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDatos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDatos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDatos.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDatos.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDatos.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDatos.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDatos.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDatos.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDatos.AutoSize = True
        Me.tlpDatos.BackColor = System.Drawing.Color.White
        Me.tlpDatos.ColumnCount = 4
        Me.tlpDatos.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpDatos.Name = "tlpDatos"
        Me.tlpDatos.Padding = New System.Windows.Forms.Padding(8)
        Me.tlpDatos.RowCount = 6
        Me.tlpDatos.Size = New System.Drawing.Size(900, 196)
        Me.tlpDatos.TabIndex = 1
        '
        'lbContrato
        '
        Me.lbContrato.AutoSize = True
        Me.lbContrato.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbContrato.Name = "lbContrato"
        Me.lbContrato.Text = "Contrato"
        '
        'cbContrato
        '
        Me.cbContrato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbContrato.FormattingEnabled = True
        Me.cbContrato.Name = "cbContrato"
        Me.cbContrato.Size = New System.Drawing.Size(420, 23)
        Me.cbContrato.TabIndex = 2
        '
        'lbFechaBaja
        '
        Me.lbFechaBaja.AutoSize = True
        Me.lbFechaBaja.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbFechaBaja.Name = "lbFechaBaja"
        Me.lbFechaBaja.Text = "Fecha de baja"
        '
        'dtBaja
        '
        Me.dtBaja.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtBaja.Name = "dtBaja"
        Me.dtBaja.Size = New System.Drawing.Size(110, 23)
        Me.dtBaja.TabIndex = 3
        '
        'lbAntiguedad
        '
        Me.lbAntiguedad.AutoSize = True
        Me.lbAntiguedad.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbAntiguedad.Name = "lbAntiguedad"
        Me.lbAntiguedad.Text = "Antigüedad"
        '
        'dtAntiguedad
        '
        Me.dtAntiguedad.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtAntiguedad.Name = "dtAntiguedad"
        Me.dtAntiguedad.Size = New System.Drawing.Size(110, 23)
        Me.dtAntiguedad.TabIndex = 4
        '
        'lbCausa
        '
        Me.lbCausa.AutoSize = True
        Me.lbCausa.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbCausa.Name = "lbCausa"
        Me.lbCausa.Text = "Causa"
        '
        'cbCausa
        '
        Me.cbCausa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCausa.FormattingEnabled = True
        Me.cbCausa.Name = "cbCausa"
        Me.cbCausa.Size = New System.Drawing.Size(420, 23)
        Me.cbCausa.TabIndex = 5
        '
        'lbDiasAnuales
        '
        Me.lbDiasAnuales.AutoSize = True
        Me.lbDiasAnuales.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbDiasAnuales.Name = "lbDiasAnuales"
        Me.lbDiasAnuales.Text = "Vacaciones anuales (días)"
        '
        'udDiasAnuales
        '
        Me.udDiasAnuales.DecimalPlaces = 2
        Me.udDiasAnuales.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.udDiasAnuales.Name = "udDiasAnuales"
        Me.udDiasAnuales.Size = New System.Drawing.Size(80, 23)
        Me.udDiasAnuales.TabIndex = 6
        Me.udDiasAnuales.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'lbDisfrutadas
        '
        Me.lbDisfrutadas.AutoSize = True
        Me.lbDisfrutadas.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbDisfrutadas.Name = "lbDisfrutadas"
        Me.lbDisfrutadas.Text = "Vacaciones disfrutadas este año"
        '
        'udDisfrutadas
        '
        Me.udDisfrutadas.DecimalPlaces = 2
        Me.udDisfrutadas.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.udDisfrutadas.Name = "udDisfrutadas"
        Me.udDisfrutadas.Size = New System.Drawing.Size(80, 23)
        Me.udDisfrutadas.TabIndex = 7
        '
        'lbSalarioMensual
        '
        Me.lbSalarioMensual.AutoSize = True
        Me.lbSalarioMensual.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbSalarioMensual.Name = "lbSalarioMensual"
        Me.lbSalarioMensual.Text = "Salario mensual fijo"
        '
        'udSalarioMensual
        '
        Me.udSalarioMensual.DecimalPlaces = 2
        Me.udSalarioMensual.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.udSalarioMensual.Name = "udSalarioMensual"
        Me.udSalarioMensual.Size = New System.Drawing.Size(110, 23)
        Me.udSalarioMensual.TabIndex = 8
        Me.udSalarioMensual.ThousandsSeparator = True
        '
        'lbSalarioDiario
        '
        Me.lbSalarioDiario.AutoSize = True
        Me.lbSalarioDiario.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbSalarioDiario.Name = "lbSalarioDiario"
        Me.lbSalarioDiario.Text = "Salario diario indemnización (0 = automático)"
        '
        'udSalarioDiario
        '
        Me.udSalarioDiario.DecimalPlaces = 2
        Me.udSalarioDiario.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.udSalarioDiario.Name = "udSalarioDiario"
        Me.udSalarioDiario.Size = New System.Drawing.Size(110, 23)
        Me.udSalarioDiario.TabIndex = 9
        Me.udSalarioDiario.ThousandsSeparator = True
        '
        'lbPactada
        '
        Me.lbPactada.AutoSize = True
        Me.lbPactada.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbPactada.Name = "lbPactada"
        Me.lbPactada.Text = "Indemnización pactada (0 = legal)"
        '
        'udPactada
        '
        Me.udPactada.DecimalPlaces = 2
        Me.udPactada.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.udPactada.Name = "udPactada"
        Me.udPactada.Size = New System.Drawing.Size(110, 23)
        Me.udPactada.TabIndex = 10
        Me.udPactada.ThousandsSeparator = True
        '
        'lbIrpf
        '
        Me.lbIrpf.AutoSize = True
        Me.lbIrpf.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbIrpf.Name = "lbIrpf"
        Me.lbIrpf.Text = "% IRPF de la última nómina"
        '
        'udIrpf
        '
        Me.udIrpf.DecimalPlaces = 2
        Me.udIrpf.Maximum = New Decimal(New Integer() {47, 0, 0, 0})
        Me.udIrpf.Name = "udIrpf"
        Me.udIrpf.Size = New System.Drawing.Size(80, 23)
        Me.udIrpf.TabIndex = 11
        '
        'barraBotones
        '
        Me.barraBotones.Controls.Add(Me.btnCalcular)
        Me.barraBotones.Controls.Add(Me.btnGuardar)
        Me.barraBotones.Controls.Add(Me.btnReciboPdf)
        Me.barraBotones.BackColor = System.Drawing.Color.White
        Me.barraBotones.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraBotones.Name = "barraBotones"
        Me.barraBotones.Padding = New System.Windows.Forms.Padding(6, 6, 6, 4)
        Me.barraBotones.Size = New System.Drawing.Size(900, 44)
        Me.barraBotones.TabIndex = 12
        Me.barraBotones.WrapContents = False
        '
        'btnCalcular
        '
        Me.btnCalcular.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnCalcular.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCalcular.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnCalcular.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnCalcular.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnCalcular.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCalcular.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalcular.ForeColor = System.Drawing.Color.White
        Me.btnCalcular.Margin = New System.Windows.Forms.Padding(3)
        Me.btnCalcular.Name = "btnCalcular"
        Me.btnCalcular.Size = New System.Drawing.Size(110, 30)
        Me.btnCalcular.TabIndex = 13
        Me.btnCalcular.Text = "1. Calcular"
        Me.btnCalcular.UseVisualStyleBackColor = False
        '
        'btnGuardar
        '
        Me.btnGuardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnGuardar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGuardar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnGuardar.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnGuardar.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnGuardar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuardar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.ForeColor = System.Drawing.Color.White
        Me.btnGuardar.Margin = New System.Windows.Forms.Padding(3)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(300, 30)
        Me.btnGuardar.TabIndex = 14
        Me.btnGuardar.Text = "2. Guardar nómina de finiquito y dar de baja"
        Me.btnGuardar.UseVisualStyleBackColor = False
        '
        'btnReciboPdf
        '
        Me.btnReciboPdf.BackColor = System.Drawing.Color.White
        Me.btnReciboPdf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReciboPdf.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnReciboPdf.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnReciboPdf.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnReciboPdf.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReciboPdf.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReciboPdf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnReciboPdf.Margin = New System.Windows.Forms.Padding(3)
        Me.btnReciboPdf.Name = "btnReciboPdf"
        Me.btnReciboPdf.Size = New System.Drawing.Size(190, 30)
        Me.btnReciboPdf.TabIndex = 15
        Me.btnReciboPdf.Text = "Recibo de finiquito (PDF)"
        Me.btnReciboPdf.UseVisualStyleBackColor = False
        '
        'cabecera
        '
        Me.cabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.cabecera.Icono = "finiquitos"
        Me.cabecera.Location = New System.Drawing.Point(0, 0)
        Me.cabecera.Name = "cabecera"
        Me.cabecera.Size = New System.Drawing.Size(900, 64)
        Me.cabecera.Subtitulo = "Liquidación, vacaciones, pagas proporcionales e indemnización"
        Me.cabecera.Titulo = "Finiquitos y despidos"
        '
        'frmFiniquitos
        '
        Me.tlpDatos.SetColumnSpan(Me.cbContrato, 3)
        Me.tlpDatos.SetColumnSpan(Me.cbCausa, 3)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtResultado)
        Me.Controls.Add(Me.tlpDatos)
        Me.Controls.Add(Me.barraBotones)
        Me.Controls.Add(Me.cabecera)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(984, 721)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmFiniquitos"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ElreLix · Finiquitos y despidos"
        Me.barraBotones.ResumeLayout(False)
        Me.barraBotones.PerformLayout()
        CType(Me.udIrpf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udPactada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udSalarioDiario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udSalarioMensual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDisfrutadas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDiasAnuales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpDatos.ResumeLayout(False)
        Me.tlpDatos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtResultado As TextBox
    Friend WithEvents tlpDatos As TableLayoutPanel
    Friend WithEvents lbContrato As Label
    Friend WithEvents cbContrato As ComboBox
    Friend WithEvents lbFechaBaja As Label
    Friend WithEvents dtBaja As DateTimePicker
    Friend WithEvents lbAntiguedad As Label
    Friend WithEvents dtAntiguedad As DateTimePicker
    Friend WithEvents lbCausa As Label
    Friend WithEvents cbCausa As ComboBox
    Friend WithEvents lbDiasAnuales As Label
    Friend WithEvents udDiasAnuales As NumericUpDown
    Friend WithEvents lbDisfrutadas As Label
    Friend WithEvents udDisfrutadas As NumericUpDown
    Friend WithEvents lbSalarioMensual As Label
    Friend WithEvents udSalarioMensual As NumericUpDown
    Friend WithEvents lbSalarioDiario As Label
    Friend WithEvents udSalarioDiario As NumericUpDown
    Friend WithEvents lbPactada As Label
    Friend WithEvents udPactada As NumericUpDown
    Friend WithEvents lbIrpf As Label
    Friend WithEvents udIrpf As NumericUpDown
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents btnCalcular As Button
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnReciboPdf As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
