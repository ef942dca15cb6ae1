<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmParametrosLaborales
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
        Me.tcPestanas = New System.Windows.Forms.TabControl()
        Me.tpParametros = New System.Windows.Forms.TabPage()
        Me.gParametros = New ElreLix.GrillaTabla()
        Me.tpGrupos = New System.Windows.Forms.TabPage()
        Me.gGrupos = New ElreLix.GrillaTabla()
        Me.tpEscala = New System.Windows.Forms.TabPage()
        Me.gEscala = New ElreLix.GrillaTabla()
        Me.tpTarifa = New System.Windows.Forms.TabPage()
        Me.gTarifa = New ElreLix.GrillaTabla()
        Me.lbNota = New System.Windows.Forms.Label()
        Me.barraEjercicio = New System.Windows.Forms.FlowLayoutPanel()
        Me.lbEjercicio = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.btnCopiarAnterior = New System.Windows.Forms.Button()
        Me.cabecera = New ElreLix.CabeceraAsesoria()
        Me.tcPestanas.SuspendLayout()
        Me.tpParametros.SuspendLayout()
        Me.tpGrupos.SuspendLayout()
        Me.tpEscala.SuspendLayout()
        Me.tpTarifa.SuspendLayout()
        Me.barraEjercicio.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcPestanas
        '
        Me.tcPestanas.Controls.Add(Me.tpParametros)
        Me.tcPestanas.Controls.Add(Me.tpGrupos)
        Me.tcPestanas.Controls.Add(Me.tpEscala)
        Me.tcPestanas.Controls.Add(Me.tpTarifa)
        Me.tcPestanas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcPestanas.Location = New System.Drawing.Point(0, 0)
        Me.tcPestanas.Name = "tcPestanas"
        Me.tcPestanas.SelectedIndex = 0
        Me.tcPestanas.Size = New System.Drawing.Size(900, 500)
        Me.tcPestanas.TabIndex = 0
        '
        'tpParametros
        '
        Me.tpParametros.Controls.Add(Me.gParametros)
        Me.tpParametros.Location = New System.Drawing.Point(4, 24)
        Me.tpParametros.Name = "tpParametros"
        Me.tpParametros.Padding = New System.Windows.Forms.Padding(3)
        Me.tpParametros.Size = New System.Drawing.Size(880, 500)
        Me.tpParametros.TabIndex = 1
        Me.tpParametros.Text = "Cotización, IRPF y SMI"
        Me.tpParametros.UseVisualStyleBackColor = True
        '
        'gParametros
        '
        Me.gParametros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gParametros.Location = New System.Drawing.Point(0, 0)
        Me.gParametros.Name = "gParametros"
        Me.gParametros.Size = New System.Drawing.Size(600, 300)
        Me.gParametros.TabIndex = 2
        '
        'tpGrupos
        '
        Me.tpGrupos.Controls.Add(Me.gGrupos)
        Me.tpGrupos.Location = New System.Drawing.Point(4, 24)
        Me.tpGrupos.Name = "tpGrupos"
        Me.tpGrupos.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGrupos.Size = New System.Drawing.Size(880, 500)
        Me.tpGrupos.TabIndex = 3
        Me.tpGrupos.Text = "Bases mínimas y máximas por grupo"
        Me.tpGrupos.UseVisualStyleBackColor = True
        '
        'gGrupos
        '
        Me.gGrupos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gGrupos.Location = New System.Drawing.Point(0, 0)
        Me.gGrupos.Name = "gGrupos"
        Me.gGrupos.Size = New System.Drawing.Size(600, 300)
        Me.gGrupos.TabIndex = 4
        '
        'tpEscala
        '
        Me.tpEscala.Controls.Add(Me.gEscala)
        Me.tpEscala.Location = New System.Drawing.Point(4, 24)
        Me.tpEscala.Name = "tpEscala"
        Me.tpEscala.Padding = New System.Windows.Forms.Padding(3)
        Me.tpEscala.Size = New System.Drawing.Size(880, 500)
        Me.tpEscala.TabIndex = 5
        Me.tpEscala.Text = "Escala de retención IRPF"
        Me.tpEscala.UseVisualStyleBackColor = True
        '
        'gEscala
        '
        Me.gEscala.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gEscala.Location = New System.Drawing.Point(0, 0)
        Me.gEscala.Name = "gEscala"
        Me.gEscala.Size = New System.Drawing.Size(600, 300)
        Me.gEscala.TabIndex = 6
        '
        'tpTarifa
        '
        Me.tpTarifa.Controls.Add(Me.gTarifa)
        Me.tpTarifa.Location = New System.Drawing.Point(4, 24)
        Me.tpTarifa.Name = "tpTarifa"
        Me.tpTarifa.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTarifa.Size = New System.Drawing.Size(880, 500)
        Me.tpTarifa.TabIndex = 7
        Me.tpTarifa.Text = "Tarifa de primas AT/EP"
        Me.tpTarifa.UseVisualStyleBackColor = True
        '
        'gTarifa
        '
        Me.gTarifa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gTarifa.Location = New System.Drawing.Point(0, 0)
        Me.gTarifa.Name = "gTarifa"
        Me.gTarifa.Size = New System.Drawing.Size(600, 300)
        Me.gTarifa.TabIndex = 8
        '
        'lbNota
        '
        Me.lbNota.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbNota.Name = "lbNota"
        Me.lbNota.Padding = New System.Windows.Forms.Padding(6)
        Me.lbNota.Size = New System.Drawing.Size(900, 34)
        Me.lbNota.Text = "Fuentes 2026: Orden PJC/297/2026 (cotización), RD 126/2026 (SMI) y algoritmo de re" &
    "tenciones de la AEAT. Revise estos valores cada año al publicarse la nueva Orden " &
    "de cotización."
        '
        'barraEjercicio
        '
        Me.barraEjercicio.Controls.Add(Me.lbEjercicio)
        Me.barraEjercicio.Controls.Add(Me.udEjercicio)
        Me.barraEjercicio.Controls.Add(Me.btnCopiarAnterior)
        Me.barraEjercicio.BackColor = System.Drawing.Color.White
        Me.barraEjercicio.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraEjercicio.Name = "barraEjercicio"
        Me.barraEjercicio.Padding = New System.Windows.Forms.Padding(6, 6, 6, 4)
        Me.barraEjercicio.Size = New System.Drawing.Size(900, 44)
        Me.barraEjercicio.TabIndex = 9
        Me.barraEjercicio.WrapContents = False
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
        Me.udEjercicio.TabIndex = 10
        Me.udEjercicio.Value = New Decimal(New Integer() {2020, 0, 0, 0})
        '
        'btnCopiarAnterior
        '
        Me.btnCopiarAnterior.BackColor = System.Drawing.Color.White
        Me.btnCopiarAnterior.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopiarAnterior.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnCopiarAnterior.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnCopiarAnterior.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnCopiarAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCopiarAnterior.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopiarAnterior.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnCopiarAnterior.Margin = New System.Windows.Forms.Padding(3)
        Me.btnCopiarAnterior.Name = "btnCopiarAnterior"
        Me.btnCopiarAnterior.Size = New System.Drawing.Size(250, 30)
        Me.btnCopiarAnterior.TabIndex = 11
        Me.btnCopiarAnterior.Text = "Crear ejercicio copiando el anterior"
        Me.btnCopiarAnterior.UseVisualStyleBackColor = False
        '
        'cabecera
        '
        Me.cabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.cabecera.Icono = "parametros"
        Me.cabecera.Location = New System.Drawing.Point(0, 0)
        Me.cabecera.Name = "cabecera"
        Me.cabecera.Size = New System.Drawing.Size(900, 64)
        Me.cabecera.Subtitulo = "Bases, tipos de cotización, IRPF, SMI y tarifa de AT/EP"
        Me.cabecera.Titulo = "Parámetros laborales"
        '
        'frmParametrosLaborales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tcPestanas)
        Me.Controls.Add(Me.lbNota)
        Me.Controls.Add(Me.barraEjercicio)
        Me.Controls.Add(Me.cabecera)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1084, 721)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmParametrosLaborales"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ElreLix · Parámetros laborales"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barraEjercicio.ResumeLayout(False)
        Me.barraEjercicio.PerformLayout()
        Me.tpTarifa.ResumeLayout(False)
        Me.tpEscala.ResumeLayout(False)
        Me.tpGrupos.ResumeLayout(False)
        Me.tpParametros.ResumeLayout(False)
        Me.tcPestanas.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tcPestanas As TabControl
	Friend WithEvents tpParametros As TabPage
	Friend WithEvents gParametros As GrillaTabla
	Friend WithEvents tpGrupos As TabPage
	Friend WithEvents gGrupos As GrillaTabla
	Friend WithEvents tpEscala As TabPage
	Friend WithEvents gEscala As GrillaTabla
	Friend WithEvents tpTarifa As TabPage
	Friend WithEvents gTarifa As GrillaTabla
	Friend WithEvents lbNota As Label
	Friend WithEvents barraEjercicio As FlowLayoutPanel
    Friend WithEvents lbEjercicio As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents btnCopiarAnterior As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
