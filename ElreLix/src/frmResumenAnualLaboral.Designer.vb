<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResumenAnualLaboral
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
        Me.rejilla = New System.Windows.Forms.DataGridView()
        Me.barraBotones = New System.Windows.Forms.FlowLayoutPanel()
        Me.lbEjercicio = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.btnCalcular = New System.Windows.Forms.Button()
        Me.btnCertificadosSeleccionados = New System.Windows.Forms.Button()
        Me.btnCertificadosTodos = New System.Windows.Forms.Button()
        Me.lbAyuda = New System.Windows.Forms.Label()
        Me.cabecera = New ElreLix.CabeceraAsesoria()
        CType(Me.rejilla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barraBotones.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rejilla
        '
        Me.rejilla.AllowUserToAddRows = False
        Me.rejilla.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.rejilla.BackgroundColor = System.Drawing.SystemColors.Window
        Me.rejilla.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.rejilla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rejilla.Location = New System.Drawing.Point(0, 0)
        Me.rejilla.MultiSelect = True
        Me.rejilla.Name = "rejilla"
        Me.rejilla.ReadOnly = True
        Me.rejilla.RowHeadersWidth = 24
        Me.rejilla.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.rejilla.Size = New System.Drawing.Size(600, 300)
        Me.rejilla.TabIndex = 0
        '
        'barraBotones
        '
        Me.barraBotones.Controls.Add(Me.lbEjercicio)
        Me.barraBotones.Controls.Add(Me.udEjercicio)
        Me.barraBotones.Controls.Add(Me.btnCalcular)
        Me.barraBotones.Controls.Add(Me.btnCertificadosSeleccionados)
        Me.barraBotones.Controls.Add(Me.btnCertificadosTodos)
        Me.barraBotones.Controls.Add(Me.lbAyuda)
        Me.barraBotones.BackColor = System.Drawing.Color.White
        Me.barraBotones.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraBotones.Name = "barraBotones"
        Me.barraBotones.Padding = New System.Windows.Forms.Padding(6, 6, 6, 4)
        Me.barraBotones.Size = New System.Drawing.Size(900, 44)
        Me.barraBotones.TabIndex = 1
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
        Me.udEjercicio.TabIndex = 2
        Me.udEjercicio.Value = New Decimal(New Integer() {2020, 0, 0, 0})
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
        Me.btnCalcular.Size = New System.Drawing.Size(100, 30)
        Me.btnCalcular.TabIndex = 3
        Me.btnCalcular.Text = "Calcular"
        Me.btnCalcular.UseVisualStyleBackColor = False
        '
        'btnCertificadosSeleccionados
        '
        Me.btnCertificadosSeleccionados.BackColor = System.Drawing.Color.White
        Me.btnCertificadosSeleccionados.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCertificadosSeleccionados.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnCertificadosSeleccionados.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnCertificadosSeleccionados.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnCertificadosSeleccionados.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCertificadosSeleccionados.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCertificadosSeleccionados.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnCertificadosSeleccionados.Margin = New System.Windows.Forms.Padding(3)
        Me.btnCertificadosSeleccionados.Name = "btnCertificadosSeleccionados"
        Me.btnCertificadosSeleccionados.Size = New System.Drawing.Size(260, 30)
        Me.btnCertificadosSeleccionados.TabIndex = 4
        Me.btnCertificadosSeleccionados.Text = "Certificados de los seleccionados (PDF)"
        Me.btnCertificadosSeleccionados.UseVisualStyleBackColor = False
        '
        'btnCertificadosTodos
        '
        Me.btnCertificadosTodos.BackColor = System.Drawing.Color.White
        Me.btnCertificadosTodos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCertificadosTodos.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnCertificadosTodos.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnCertificadosTodos.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnCertificadosTodos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCertificadosTodos.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCertificadosTodos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnCertificadosTodos.Margin = New System.Windows.Forms.Padding(3)
        Me.btnCertificadosTodos.Name = "btnCertificadosTodos"
        Me.btnCertificadosTodos.Size = New System.Drawing.Size(200, 30)
        Me.btnCertificadosTodos.TabIndex = 5
        Me.btnCertificadosTodos.Text = "Certificados de todos (PDF)"
        Me.btnCertificadosTodos.UseVisualStyleBackColor = False
        '
        'lbAyuda
        '
        Me.lbAyuda.AutoSize = True
        Me.lbAyuda.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbAyuda.Name = "lbAyuda"
        Me.lbAyuda.Text = "Seleccione varias filas con Ctrl o Mayús."
        '
        'cabecera
        '
        Me.cabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.cabecera.Icono = "anual"
        Me.cabecera.Location = New System.Drawing.Point(0, 0)
        Me.cabecera.Name = "cabecera"
        Me.cabecera.Size = New System.Drawing.Size(900, 64)
        Me.cabecera.Subtitulo = "Totales del ejercicio y certificados de retenciones del IRPF"
        Me.cabecera.Titulo = "Resumen anual y certificados de retenciones"
        '
        'frmResumenAnualLaboral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rejilla)
        Me.Controls.Add(Me.barraBotones)
        Me.Controls.Add(Me.cabecera)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1234, 641)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmResumenAnualLaboral"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ElreLix · Resumen anual y certificados de retenciones"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barraBotones.ResumeLayout(False)
        Me.barraBotones.PerformLayout()
        CType(Me.rejilla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rejilla As DataGridView
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents lbEjercicio As Label
    Friend WithEvents udEjercicio As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnCalcular As Button
    Friend WithEvents btnCertificadosSeleccionados As Button
    Friend WithEvents btnCertificadosTodos As Button
    Friend WithEvents lbAyuda As Label
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
