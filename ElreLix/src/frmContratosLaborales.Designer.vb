<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContratosLaborales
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
        Me.gContratos = New GrillaTabla()
        Me.splitAbajo = New System.Windows.Forms.SplitContainer()
        Me.gConceptos = New GrillaTabla()
        Me.gPagas = New GrillaTabla()
        Me.barraBotones = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnModelo145 = New System.Windows.Forms.Button()
        Me.btnRellenarConvenio = New System.Windows.Forms.Button()
        Me.btnTarifaAT = New System.Windows.Forms.Button()
        Me.btnCalcularIrpf = New System.Windows.Forms.Button()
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
        Me.SuspendLayout()
        '
        'splitPrincipal
        '
        Me.splitPrincipal.Panel1.Controls.Add(Me.gContratos)
        Me.splitPrincipal.Panel2.Controls.Add(Me.splitAbajo)
        Me.splitPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.splitPrincipal.Name = "splitPrincipal"
        Me.splitPrincipal.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.splitPrincipal.Size = New System.Drawing.Size(1334, 650)
        Me.splitPrincipal.SplitterDistance = 340
        '
        'gContratos
        '
        Me.gContratos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gContratos.Location = New System.Drawing.Point(0, 0)
        Me.gContratos.Name = "gContratos"
        Me.gContratos.Size = New System.Drawing.Size(600, 300)
        Me.gContratos.TabIndex = 0
        '
        'splitAbajo
        '
        Me.splitAbajo.Panel1.Controls.Add(Me.gConceptos)
        Me.splitAbajo.Panel2.Controls.Add(Me.gPagas)
        Me.splitAbajo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitAbajo.Location = New System.Drawing.Point(0, 0)
        Me.splitAbajo.Name = "splitAbajo"
        Me.splitAbajo.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.splitAbajo.Size = New System.Drawing.Size(1334, 330)
        Me.splitAbajo.SplitterDistance = 740
        '
        'gConceptos
        '
        Me.gConceptos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gConceptos.Location = New System.Drawing.Point(0, 0)
        Me.gConceptos.Name = "gConceptos"
        Me.gConceptos.Size = New System.Drawing.Size(600, 300)
        Me.gConceptos.TabIndex = 1
        '
        'gPagas
        '
        Me.gPagas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gPagas.Location = New System.Drawing.Point(0, 0)
        Me.gPagas.Name = "gPagas"
        Me.gPagas.Size = New System.Drawing.Size(600, 300)
        Me.gPagas.TabIndex = 2
        '
        'barraBotones
        '
        Me.barraBotones.Controls.Add(Me.btnModelo145)
        Me.barraBotones.Controls.Add(Me.btnRellenarConvenio)
        Me.barraBotones.Controls.Add(Me.btnTarifaAT)
        Me.barraBotones.Controls.Add(Me.btnCalcularIrpf)
        Me.barraBotones.BackColor = System.Drawing.Color.White
        Me.barraBotones.Dock = System.Windows.Forms.DockStyle.Top
        Me.barraBotones.Name = "barraBotones"
        Me.barraBotones.Padding = New System.Windows.Forms.Padding(6, 6, 6, 4)
        Me.barraBotones.Size = New System.Drawing.Size(900, 44)
        Me.barraBotones.TabIndex = 3
        Me.barraBotones.WrapContents = False
        '
        'btnModelo145
        '
        Me.btnModelo145.BackColor = System.Drawing.Color.White
        Me.btnModelo145.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnModelo145.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnModelo145.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnModelo145.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnModelo145.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnModelo145.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModelo145.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnModelo145.Margin = New System.Windows.Forms.Padding(3)
        Me.btnModelo145.Name = "btnModelo145"
        Me.btnModelo145.Size = New System.Drawing.Size(190, 30)
        Me.btnModelo145.TabIndex = 4
        Me.btnModelo145.Text = "Modelo 145 del trabajador"
        Me.btnModelo145.UseVisualStyleBackColor = False
        '
        'btnRellenarConvenio
        '
        Me.btnRellenarConvenio.BackColor = System.Drawing.Color.White
        Me.btnRellenarConvenio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRellenarConvenio.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnRellenarConvenio.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnRellenarConvenio.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnRellenarConvenio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRellenarConvenio.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRellenarConvenio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnRellenarConvenio.Margin = New System.Windows.Forms.Padding(3)
        Me.btnRellenarConvenio.Name = "btnRellenarConvenio"
        Me.btnRellenarConvenio.Size = New System.Drawing.Size(180, 30)
        Me.btnRellenarConvenio.TabIndex = 5
        Me.btnRellenarConvenio.Text = "Rellenar desde convenio"
        Me.btnRellenarConvenio.UseVisualStyleBackColor = False
        '
        'btnTarifaAT
        '
        Me.btnTarifaAT.BackColor = System.Drawing.Color.White
        Me.btnTarifaAT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTarifaAT.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnTarifaAT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnTarifaAT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnTarifaAT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTarifaAT.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTarifaAT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnTarifaAT.Margin = New System.Windows.Forms.Padding(3)
        Me.btnTarifaAT.Name = "btnTarifaAT"
        Me.btnTarifaAT.Size = New System.Drawing.Size(160, 30)
        Me.btnTarifaAT.TabIndex = 6
        Me.btnTarifaAT.Text = "Aplicar tarifa AT/EP"
        Me.btnTarifaAT.UseVisualStyleBackColor = False
        '
        'btnCalcularIrpf
        '
        Me.btnCalcularIrpf.BackColor = System.Drawing.Color.White
        Me.btnCalcularIrpf.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCalcularIrpf.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnCalcularIrpf.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnCalcularIrpf.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.btnCalcularIrpf.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCalcularIrpf.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalcularIrpf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.btnCalcularIrpf.Margin = New System.Windows.Forms.Padding(3)
        Me.btnCalcularIrpf.Name = "btnCalcularIrpf"
        Me.btnCalcularIrpf.Size = New System.Drawing.Size(150, 30)
        Me.btnCalcularIrpf.TabIndex = 7
        Me.btnCalcularIrpf.Text = "Calcular tipo IRPF"
        Me.btnCalcularIrpf.UseVisualStyleBackColor = False
        '
        'cabecera
        '
        Me.cabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.cabecera.Icono = "contratos"
        Me.cabecera.Location = New System.Drawing.Point(0, 0)
        Me.cabecera.Name = "cabecera"
        Me.cabecera.Size = New System.Drawing.Size(900, 64)
        Me.cabecera.Subtitulo = "Contratos, conceptos fijos, pagas extraordinarias y comunicaciones"
        Me.cabecera.Titulo = "Contratos de trabajo"
        '
        'frmContratosLaborales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splitPrincipal)
        Me.Controls.Add(Me.barraBotones)
        Me.Controls.Add(Me.cabecera)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1334, 741)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmContratosLaborales"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ElreLix · Contratos de trabajo"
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
    Friend WithEvents gContratos As GrillaTabla
    Friend WithEvents splitAbajo As SplitContainer
    Friend WithEvents gConceptos As GrillaTabla
    Friend WithEvents gPagas As GrillaTabla
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents btnModelo145 As Button
    Friend WithEvents btnRellenarConvenio As Button
    Friend WithEvents btnTarifaAT As Button
    Friend WithEvents btnCalcularIrpf As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
