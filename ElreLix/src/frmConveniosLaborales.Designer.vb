<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConveniosLaborales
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
        Me.splitPrincipal = New System.Windows.Forms.SplitContainer()
        Me.gConvenios = New ElreLix.GrillaTabla()
        Me.splitAbajo = New System.Windows.Forms.SplitContainer()
        Me.gCategorias = New ElreLix.GrillaTabla()
        Me.gTablas = New ElreLix.GrillaTabla()
        Me.barraBotones = New System.Windows.Forms.FlowLayoutPanel()
        Me.lbEjercicio = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.btnCopiarAnterior = New System.Windows.Forms.Button()
        Me.btnSubirPorcentaje = New System.Windows.Forms.Button()
        Me.btnAbrirEnlace = New System.Windows.Forms.Button()
        Me.cabecera = New ElreLix.CabeceraAsesoria()
        CType(Me.splitPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitPrincipal.Panel1.SuspendLayout()
        Me.splitPrincipal.Panel2.SuspendLayout()
        Me.splitPrincipal.SuspendLayout()
        CType(Me.splitAbajo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitAbajo.Panel1.SuspendLayout()
        Me.splitAbajo.Panel2.SuspendLayout()
        Me.splitAbajo.SuspendLayout()
        Me.barraBotones.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'splitPrincipal
        '
        Me.splitPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.splitPrincipal.Name = "splitPrincipal"
        Me.splitPrincipal.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitPrincipal.Panel1
        '
        Me.splitPrincipal.Panel1.Controls.Add(Me.gConvenios)
        '
        'splitPrincipal.Panel2
        '
        Me.splitPrincipal.Panel2.Controls.Add(Me.splitAbajo)
        Me.splitPrincipal.Size = New System.Drawing.Size(1334, 700)
        Me.splitPrincipal.SplitterDistance = 330
        '
        'gConvenios
        '
        Me.gConvenios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gConvenios.Location = New System.Drawing.Point(0, 0)
        Me.gConvenios.Name = "gConvenios"
        Me.gConvenios.Size = New System.Drawing.Size(600, 300)
        Me.gConvenios.TabIndex = 0
        '
        'splitAbajo
        '
        Me.splitAbajo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitAbajo.Location = New System.Drawing.Point(0, 0)
        Me.splitAbajo.Name = "splitAbajo"
        Me.splitAbajo.Orientation = System.Windows.Forms.Orientation.Vertical
        '
        'splitAbajo.Panel1
        '
        Me.splitAbajo.Panel1.Controls.Add(Me.gCategorias)
        '
        'splitAbajo.Panel2
        '
        Me.splitAbajo.Panel2.Controls.Add(Me.gTablas)
        Me.splitAbajo.Size = New System.Drawing.Size(1334, 400)
        Me.splitAbajo.SplitterDistance = 600
        '
        'gCategorias
        '
        Me.gCategorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gCategorias.Location = New System.Drawing.Point(0, 0)
        Me.gCategorias.Name = "gCategorias"
        Me.gCategorias.Size = New System.Drawing.Size(600, 300)
        Me.gCategorias.TabIndex = 1
        '
        'gTablas
        '
        Me.gTablas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gTablas.Location = New System.Drawing.Point(0, 0)
        Me.gTablas.Name = "gTablas"
        Me.gTablas.Size = New System.Drawing.Size(600, 300)
        Me.gTablas.TabIndex = 2
        '
        'barraBotones
        '
        Me.barraBotones.Controls.Add(Me.lbEjercicio)
        Me.barraBotones.Controls.Add(Me.udEjercicio)
        Me.barraBotones.Controls.Add(Me.btnCopiarAnterior)
        Me.barraBotones.Controls.Add(Me.btnSubirPorcentaje)
        Me.barraBotones.Controls.Add(Me.btnAbrirEnlace)
        Me.barraBotones.BackColor = System.Drawing.Color.White
        Me.barraBotones.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraBotones.Name = "barraBotones"
        Me.barraBotones.Padding = New System.Windows.Forms.Padding(6, 6, 6, 4)
        Me.barraBotones.Size = New System.Drawing.Size(900, 44)
        Me.barraBotones.TabIndex = 3
        Me.barraBotones.WrapContents = False
        '
        'lbEjercicio
        '
        Me.lbEjercicio.AutoSize = True
        Me.lbEjercicio.Margin = New System.Windows.Forms.Padding(6, 9, 3, 0)
        Me.lbEjercicio.Name = "lbEjercicio"
        Me.lbEjercicio.Text = "Ejercicio de las tablas salariales:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2020, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(70, 23)
        Me.udEjercicio.TabIndex = 4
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
        Me.btnCopiarAnterior.Size = New System.Drawing.Size(210, 30)
        Me.btnCopiarAnterior.TabIndex = 5
        Me.btnCopiarAnterior.Text = "Copiar tablas del año anterior"
        Me.btnCopiarAnterior.UseVisualStyleBackColor = False
        '
        'btnSubirPorcentaje
        '
        Me.btnSubirPorcentaje.BackColor = System.Drawing.Color.White
        Me.btnSubirPorcentaje.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSubirPorcentaje.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSubirPorcentaje.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnSubirPorcentaje.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnSubirPorcentaje.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSubirPorcentaje.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubirPorcentaje.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnSubirPorcentaje.Margin = New System.Windows.Forms.Padding(3)
        Me.btnSubirPorcentaje.Name = "btnSubirPorcentaje"
        Me.btnSubirPorcentaje.Size = New System.Drawing.Size(150, 30)
        Me.btnSubirPorcentaje.TabIndex = 6
        Me.btnSubirPorcentaje.Text = "Subir tablas un %"
        Me.btnSubirPorcentaje.UseVisualStyleBackColor = False
        '
        'btnAbrirEnlace
        '
        Me.btnAbrirEnlace.BackColor = System.Drawing.Color.White
        Me.btnAbrirEnlace.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAbrirEnlace.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAbrirEnlace.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnAbrirEnlace.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnAbrirEnlace.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAbrirEnlace.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbrirEnlace.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnAbrirEnlace.Margin = New System.Windows.Forms.Padding(3)
        Me.btnAbrirEnlace.Name = "btnAbrirEnlace"
        Me.btnAbrirEnlace.Size = New System.Drawing.Size(180, 30)
        Me.btnAbrirEnlace.TabIndex = 7
        Me.btnAbrirEnlace.Text = "Abrir enlace del convenio"
        Me.btnAbrirEnlace.UseVisualStyleBackColor = False
        '
        'cabecera
        '
        Me.cabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.cabecera.Icono = "convenios"
        Me.cabecera.Location = New System.Drawing.Point(0, 0)
        Me.cabecera.Name = "cabecera"
        Me.cabecera.Size = New System.Drawing.Size(900, 64)
        Me.cabecera.Subtitulo = "Convenios, categorías y tablas salariales por ejercicio"
        Me.cabecera.Titulo = "Convenios colectivos"
        '
        'frmConveniosLaborales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splitPrincipal)
        Me.Controls.Add(Me.barraBotones)
        Me.Controls.Add(Me.cabecera)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1334, 781)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmConveniosLaborales"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ElreLix · Convenios colectivos"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barraBotones.ResumeLayout(False)
        Me.barraBotones.PerformLayout()
        Me.splitAbajo.Panel1.ResumeLayout(False)
        Me.splitAbajo.Panel2.ResumeLayout(False)
        CType(Me.splitAbajo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitAbajo.ResumeLayout(False)
        Me.splitPrincipal.Panel1.ResumeLayout(False)
        Me.splitPrincipal.Panel2.ResumeLayout(False)
        CType(Me.splitPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPrincipal.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents splitPrincipal As SplitContainer
    Friend WithEvents gConvenios As GrillaTabla
    Friend WithEvents splitAbajo As SplitContainer
    Friend WithEvents gCategorias As GrillaTabla
    Friend WithEvents gTablas As GrillaTabla
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents lbEjercicio As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents btnCopiarAnterior As Button
    Friend WithEvents btnSubirPorcentaje As Button
    Friend WithEvents btnAbrirEnlace As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
