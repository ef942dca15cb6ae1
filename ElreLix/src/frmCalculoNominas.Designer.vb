<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCalculoNominas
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
        rejilla = New DataGridView()
        lbTotales = New Label()
        barraPasos = New FlowLayoutPanel()
        btnTiposIrpf = New Button()
        btnCalcular = New Button()
        btnVerDetalle = New Button()
        btnGuardar = New Button()
        btnRecibos = New Button()
        btnModelo145 = New Button()
        btnContrato = New Button()
        barraPeriodo = New FlowLayoutPanel()
        lbEjercicio = New Label()
        udEjercicio = New NumericUpDown()
        lbMes = New Label()
        cbMes = New ComboBox()
        lbActividad = New Label()
        cbActividad = New ComboBox()
        btnCargar = New Button()
        cabecera = New CabeceraAsesoria()
        CType(rejilla, ComponentModel.ISupportInitialize).BeginInit()
        barraPasos.SuspendLayout()
        barraPeriodo.SuspendLayout()
        CType(udEjercicio, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' rejilla
        ' 
        rejilla.AllowUserToAddRows = False
        rejilla.AllowUserToDeleteRows = False
        rejilla.BackgroundColor = SystemColors.Window
        rejilla.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        rejilla.Dock = DockStyle.Fill
        rejilla.Location = New Point(0, 0)
        rejilla.Name = "rejilla"
        rejilla.RowHeadersWidth = 24
        rejilla.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        rejilla.Size = New Size(600, 300)
        rejilla.TabIndex = 0
        ' 
        ' lbTotales
        ' 
        lbTotales.Dock = DockStyle.Bottom
        lbTotales.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, 0)
        lbTotales.Name = "lbTotales"
        lbTotales.Padding = New Padding(8, 6, 0, 0)
        lbTotales.Size = New Size(900, 30)
        ' 
        ' barraPasos
        ' 
        barraPasos.Controls.Add(btnTiposIrpf)
        barraPasos.Controls.Add(btnCalcular)
        barraPasos.Controls.Add(btnVerDetalle)
        barraPasos.Controls.Add(btnGuardar)
        barraPasos.Controls.Add(btnRecibos)
        barraPasos.Controls.Add(btnModelo145)
        barraPasos.Controls.Add(btnContrato)
        barraPasos.BackColor = Color.White
        barraPasos.Dock = DockStyle.Top
        barraPasos.Name = "barraPasos"
        barraPasos.Padding = New Padding(6, 6, 6, 4)
        barraPasos.Size = New Size(900, 44)
        barraPasos.TabIndex = 1
        barraPasos.WrapContents = False
        ' 
        ' btnTiposIrpf
        ' 
        btnTiposIrpf.BackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnTiposIrpf.Cursor = Cursors.Hand
        btnTiposIrpf.FlatAppearance.BorderColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnTiposIrpf.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnTiposIrpf.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(58), CByte(84), CByte(120))
        btnTiposIrpf.FlatStyle = FlatStyle.Flat
        btnTiposIrpf.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, 0)
        btnTiposIrpf.ForeColor = Color.White
        btnTiposIrpf.Margin = New Padding(3)
        btnTiposIrpf.Name = "btnTiposIrpf"
        btnTiposIrpf.Size = New Size(170, 30)
        btnTiposIrpf.TabIndex = 2
        btnTiposIrpf.Text = "1. Calcular tipos IRPF"
        btnTiposIrpf.UseVisualStyleBackColor = False
        ' 
        ' btnCalcular
        ' 
        btnCalcular.BackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnCalcular.Cursor = Cursors.Hand
        btnCalcular.FlatAppearance.BorderColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnCalcular.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnCalcular.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(58), CByte(84), CByte(120))
        btnCalcular.FlatStyle = FlatStyle.Flat
        btnCalcular.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, 0)
        btnCalcular.ForeColor = Color.White
        btnCalcular.Margin = New Padding(3)
        btnCalcular.Name = "btnCalcular"
        btnCalcular.Size = New Size(160, 30)
        btnCalcular.TabIndex = 3
        btnCalcular.Text = "2. Calcular nóminas"
        btnCalcular.UseVisualStyleBackColor = False
        ' 
        ' btnVerDetalle
        ' 
        btnVerDetalle.BackColor = Color.White
        btnVerDetalle.Cursor = Cursors.Hand
        btnVerDetalle.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnVerDetalle.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnVerDetalle.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnVerDetalle.FlatStyle = FlatStyle.Flat
        btnVerDetalle.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0)
        btnVerDetalle.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnVerDetalle.Margin = New Padding(3)
        btnVerDetalle.Name = "btnVerDetalle"
        btnVerDetalle.Size = New Size(100, 30)
        btnVerDetalle.TabIndex = 4
        btnVerDetalle.Text = "Ver detalle"
        btnVerDetalle.UseVisualStyleBackColor = False
        ' 
        ' btnGuardar
        ' 
        btnGuardar.BackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnGuardar.Cursor = Cursors.Hand
        btnGuardar.FlatAppearance.BorderColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnGuardar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnGuardar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(58), CByte(84), CByte(120))
        btnGuardar.FlatStyle = FlatStyle.Flat
        btnGuardar.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, 0)
        btnGuardar.ForeColor = Color.White
        btnGuardar.Margin = New Padding(3)
        btnGuardar.Name = "btnGuardar"
        btnGuardar.Size = New Size(160, 30)
        btnGuardar.TabIndex = 5
        btnGuardar.Text = "3. Guardar nóminas"
        btnGuardar.UseVisualStyleBackColor = False
        ' 
        ' btnRecibos
        ' 
        btnRecibos.BackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnRecibos.Cursor = Cursors.Hand
        btnRecibos.FlatAppearance.BorderColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnRecibos.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnRecibos.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(58), CByte(84), CByte(120))
        btnRecibos.FlatStyle = FlatStyle.Flat
        btnRecibos.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, 0)
        btnRecibos.ForeColor = Color.White
        btnRecibos.Margin = New Padding(3)
        btnRecibos.Name = "btnRecibos"
        btnRecibos.Size = New Size(130, 30)
        btnRecibos.TabIndex = 6
        btnRecibos.Text = "4. Recibos PDF"
        btnRecibos.UseVisualStyleBackColor = False
        ' 
        ' btnModelo145
        ' 
        btnModelo145.BackColor = Color.White
        btnModelo145.Cursor = Cursors.Hand
        btnModelo145.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnModelo145.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnModelo145.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnModelo145.FlatStyle = FlatStyle.Flat
        btnModelo145.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0)
        btnModelo145.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnModelo145.Margin = New Padding(3)
        btnModelo145.Name = "btnModelo145"
        btnModelo145.Size = New Size(100, 30)
        btnModelo145.TabIndex = 7
        btnModelo145.Text = "Modelo 145"
        btnModelo145.UseVisualStyleBackColor = False
        ' 
        ' btnContrato
        ' 
        btnContrato.BackColor = Color.White
        btnContrato.Cursor = Cursors.Hand
        btnContrato.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnContrato.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnContrato.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnContrato.FlatStyle = FlatStyle.Flat
        btnContrato.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0)
        btnContrato.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnContrato.Margin = New Padding(3)
        btnContrato.Name = "btnContrato"
        btnContrato.Size = New Size(90, 30)
        btnContrato.TabIndex = 8
        btnContrato.Text = "Contrato"
        btnContrato.UseVisualStyleBackColor = False
        ' 
        ' barraPeriodo
        ' 
        barraPeriodo.Controls.Add(lbEjercicio)
        barraPeriodo.Controls.Add(udEjercicio)
        barraPeriodo.Controls.Add(lbMes)
        barraPeriodo.Controls.Add(cbMes)
        barraPeriodo.Controls.Add(lbActividad)
        barraPeriodo.Controls.Add(cbActividad)
        barraPeriodo.Controls.Add(btnCargar)
        barraPeriodo.BackColor = Color.White
        barraPeriodo.Dock = DockStyle.Top
        barraPeriodo.Name = "barraPeriodo"
        barraPeriodo.Padding = New Padding(6, 6, 6, 4)
        barraPeriodo.Size = New Size(900, 44)
        barraPeriodo.TabIndex = 9
        barraPeriodo.WrapContents = False
        ' 
        ' lbEjercicio
        ' 
        lbEjercicio.AutoSize = True
        lbEjercicio.Margin = New Padding(6, 9, 3, 0)
        lbEjercicio.Name = "lbEjercicio"
        lbEjercicio.Text = "Ejercicio:"
        ' 
        ' udEjercicio
        ' 
        udEjercicio.Margin = New Padding(3, 7, 3, 0)
        udEjercicio.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        udEjercicio.Minimum = New Decimal(New Integer() {2020, 0, 0, 0})
        udEjercicio.Name = "udEjercicio"
        udEjercicio.Size = New Size(70, 23)
        udEjercicio.TabIndex = 10
        udEjercicio.Value = New Decimal(New Integer() {2020, 0, 0, 0})
        ' 
        ' lbMes
        ' 
        lbMes.AutoSize = True
        lbMes.Margin = New Padding(6, 9, 3, 0)
        lbMes.Name = "lbMes"
        lbMes.Text = "Mes:"
        ' 
        ' cbMes
        ' 
        cbMes.DropDownStyle = ComboBoxStyle.DropDownList
        cbMes.FormattingEnabled = True
        cbMes.Margin = New Padding(3, 6, 3, 0)
        cbMes.Name = "cbMes"
        cbMes.Size = New Size(110, 23)
        cbMes.TabIndex = 11
        ' 
        ' lbActividad
        ' 
        lbActividad.AutoSize = True
        lbActividad.Margin = New Padding(6, 9, 3, 0)
        lbActividad.Name = "lbActividad"
        lbActividad.Text = "Actividad:"
        ' 
        ' cbActividad
        ' 
        cbActividad.DropDownStyle = ComboBoxStyle.DropDownList
        cbActividad.FormattingEnabled = True
        cbActividad.Margin = New Padding(3, 6, 3, 0)
        cbActividad.Name = "cbActividad"
        cbActividad.Size = New Size(200, 23)
        cbActividad.TabIndex = 12
        ' 
        ' btnCargar
        ' 
        btnCargar.BackColor = Color.White
        btnCargar.Cursor = Cursors.Hand
        btnCargar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnCargar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnCargar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnCargar.FlatStyle = FlatStyle.Flat
        btnCargar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0)
        btnCargar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnCargar.Margin = New Padding(3)
        btnCargar.Name = "btnCargar"
        btnCargar.Size = New Size(150, 30)
        btnCargar.TabIndex = 13
        btnCargar.Text = "Cargar trabajadores"
        btnCargar.UseVisualStyleBackColor = False
        ' 
        ' cabecera
        ' 
        cabecera.Dock = DockStyle.Top
        cabecera.Icono = "calcular"
        cabecera.Location = New Point(0, 0)
        cabecera.Name = "cabecera"
        cabecera.Size = New Size(900, 64)
        cabecera.Subtitulo = "Cálculo mensual, retenciones, recibos de salarios y contabilización"
        cabecera.Titulo = "Cálculo de nóminas"
        ' 
        ' frmCalculoNominas
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(rejilla)
        Controls.Add(lbTotales)
        Controls.Add(barraPasos)
        Controls.Add(barraPeriodo)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(1334, 681)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0)
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(760, 480)
        Name = "frmCalculoNominas"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Cálculo de nóminas"
        CType(udEjercicio, ComponentModel.ISupportInitialize).EndInit()
        barraPeriodo.ResumeLayout(False)
        barraPeriodo.PerformLayout()
        barraPasos.ResumeLayout(False)
        barraPasos.PerformLayout()
        CType(rejilla, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents rejilla As DataGridView
    Friend WithEvents lbTotales As Label
    Friend WithEvents barraPasos As FlowLayoutPanel
    Friend WithEvents btnTiposIrpf As Button
    Friend WithEvents btnCalcular As Button
    Friend WithEvents btnVerDetalle As Button
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnRecibos As Button
    Friend WithEvents btnModelo145 As Button
    Friend WithEvents btnContrato As Button
    Friend WithEvents barraPeriodo As FlowLayoutPanel
    Friend WithEvents lbEjercicio As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents lbMes As Label
    Friend WithEvents cbMes As ComboBox
    Friend WithEvents lbActividad As Label
    Friend WithEvents cbActividad As ComboBox
    Friend WithEvents btnCargar As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
