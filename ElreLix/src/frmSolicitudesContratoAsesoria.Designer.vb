<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSolicitudesContratoAsesoria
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
        grid = New DataGridView()
        barraBotones = New FlowLayoutPanel()
        lbMostrar = New Label()
        cbFiltro = New ComboBox()
        btnAbrir = New Button()
        btnActualizar = New Button()
        cabecera = New CabeceraAsesoria()
        CType(grid, ComponentModel.ISupportInitialize).BeginInit()
        barraBotones.SuspendLayout()
        SuspendLayout()
        ' 
        ' grid
        ' 
        grid.AllowUserToAddRows = False
        grid.AllowUserToDeleteRows = False
        grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grid.BackgroundColor = SystemColors.Window
        grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        grid.Dock = DockStyle.Fill
        grid.Location = New Point(0, 0)
        grid.MultiSelect = False
        grid.Name = "grid"
        grid.ReadOnly = True
        grid.RowHeadersVisible = False
        grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grid.Size = New Size(600, 300)
        grid.TabIndex = 0
        ' 
        ' barraBotones
        ' 
        barraBotones.Controls.Add(lbMostrar)
        barraBotones.Controls.Add(cbFiltro)
        barraBotones.Controls.Add(btnAbrir)
        barraBotones.Controls.Add(btnActualizar)
        barraBotones.BackColor = Color.White
        barraBotones.Dock = DockStyle.Top
        barraBotones.Name = "barraBotones"
        barraBotones.Padding = New Padding(6, 6, 6, 4)
        barraBotones.Size = New Size(900, 44)
        barraBotones.TabIndex = 1
        barraBotones.WrapContents = False
        ' 
        ' lbMostrar
        ' 
        lbMostrar.AutoSize = True
        lbMostrar.Margin = New Padding(6, 9, 3, 0)
        lbMostrar.Name = "lbMostrar"
        lbMostrar.Text = "Mostrar"
        ' 
        ' cbFiltro
        ' 
        cbFiltro.Items.AddRange(New Object() {"Pendientes y en curso", "Todas"})
        cbFiltro.DropDownStyle = ComboBoxStyle.DropDownList
        cbFiltro.FormattingEnabled = True
        cbFiltro.Margin = New Padding(3, 6, 3, 3)
        cbFiltro.Name = "cbFiltro"
        cbFiltro.Size = New Size(180, 23)
        cbFiltro.TabIndex = 2
        ' 
        ' btnAbrir
        ' 
        btnAbrir.BackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAbrir.Cursor = Cursors.Hand
        btnAbrir.FlatAppearance.BorderColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAbrir.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAbrir.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(58), CByte(84), CByte(120))
        btnAbrir.FlatStyle = FlatStyle.Flat
        btnAbrir.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnAbrir.ForeColor = Color.White
        btnAbrir.Margin = New Padding(3)
        btnAbrir.Name = "btnAbrir"
        btnAbrir.Size = New Size(160, 30)
        btnAbrir.TabIndex = 3
        btnAbrir.Text = "1. Abrir solicitud"
        btnAbrir.UseVisualStyleBackColor = False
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
        btnActualizar.Size = New Size(100, 30)
        btnActualizar.TabIndex = 4
        btnActualizar.Text = "Actualizar"
        btnActualizar.UseVisualStyleBackColor = False
        ' 
        ' cabecera
        ' 
        cabecera.Dock = DockStyle.Top
        cabecera.Icono = "solicitud"
        cabecera.Location = New Point(0, 0)
        cabecera.Name = "cabecera"
        cabecera.Size = New Size(900, 64)
        cabecera.Subtitulo = "Altas, bajas y modificaciones que piden los clientes. Doble clic para abrir una"
        cabecera.Titulo = "Solicitudes de contrato de clientes"
        ' 
        ' frmSolicitudesContratoAsesoria
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(grid)
        Controls.Add(barraBotones)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(1134, 641)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(760, 480)
        Name = "frmSolicitudesContratoAsesoria"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Solicitudes de contrato de clientes"
        barraBotones.ResumeLayout(False)
        barraBotones.PerformLayout()
        CType(grid, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents grid As DataGridView
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents lbMostrar As Label
    Friend WithEvents cbFiltro As ComboBox
    Friend WithEvents btnAbrir As Button
    Friend WithEvents btnActualizar As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
