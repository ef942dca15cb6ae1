<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvisosLaborales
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
        rejilla = New DataGridView()
        barraBotones = New FlowLayoutPanel()
        btnActualizar = New Button()
        lbLeyenda = New Label()
        cabecera = New CabeceraAsesoria()
        CType(rejilla, ComponentModel.ISupportInitialize).BeginInit()
        barraBotones.SuspendLayout()
        SuspendLayout()
        ' 
        ' rejilla
        ' 
        rejilla.AllowUserToAddRows = False
        rejilla.BackgroundColor = SystemColors.Window
        rejilla.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        rejilla.Dock = DockStyle.Fill
        rejilla.Location = New Point(0, 0)
        rejilla.Name = "rejilla"
        rejilla.ReadOnly = True
        rejilla.RowHeadersVisible = False
        rejilla.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        rejilla.Size = New Size(600, 300)
        rejilla.TabIndex = 0
        ' 
        ' barraBotones
        ' 
        barraBotones.Controls.Add(btnActualizar)
        barraBotones.Controls.Add(lbLeyenda)
        barraBotones.BackColor = Color.White
        barraBotones.Dock = DockStyle.Top
        barraBotones.Name = "barraBotones"
        barraBotones.Padding = New Padding(6, 6, 6, 4)
        barraBotones.Size = New Size(900, 44)
        barraBotones.TabIndex = 1
        barraBotones.WrapContents = False
        ' 
        ' btnActualizar
        ' 
        btnActualizar.BackColor = Color.White
        btnActualizar.Cursor = Cursors.Hand
        btnActualizar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnActualizar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnActualizar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnActualizar.FlatStyle = FlatStyle.Flat
        btnActualizar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnActualizar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnActualizar.Margin = New Padding(3)
        btnActualizar.Name = "btnActualizar"
        btnActualizar.Size = New Size(110, 30)
        btnActualizar.TabIndex = 2
        btnActualizar.Text = "Actualizar"
        btnActualizar.UseVisualStyleBackColor = False
        ' 
        ' lbLeyenda
        ' 
        lbLeyenda.AutoSize = True
        lbLeyenda.Margin = New Padding(6, 9, 3, 0)
        lbLeyenda.Name = "lbLeyenda"
        lbLeyenda.Text = "Rojo: vencido o urgente · Naranja: próximos días · Azul: informativo. Las comunicaciones se marcan como hechas en Contratos."
        ' 
        ' cabecera
        ' 
        cabecera.Dock = DockStyle.Top
        cabecera.Icono = "avisos"
        cabecera.Location = New Point(0, 0)
        cabecera.Name = "cabecera"
        cabecera.Size = New Size(900, 64)
        cabecera.Subtitulo = "Comunicaciones pendientes, vencimientos y plazos legales"
        cabecera.Titulo = "Avisos y plazos laborales"
        ' 
        ' frmAvisosLaborales
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(rejilla)
        Controls.Add(barraBotones)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(1234, 641)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(760, 480)
        Name = "frmAvisosLaborales"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Avisos y plazos laborales"
        barraBotones.ResumeLayout(False)
        barraBotones.PerformLayout()
        CType(rejilla, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents rejilla As DataGridView
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents btnActualizar As Button
    Friend WithEvents lbLeyenda As Label
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
