<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSolicitudContrato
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
        grid = New DataGridView()
        barraBotones = New FlowLayoutPanel()
        btnAlta = New Button()
        btnBaja = New Button()
        btnModificacion = New Button()
        btnVerSolicitud = New Button()
        btnAnular = New Button()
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
        barraBotones.Controls.Add(btnAlta)
        barraBotones.Controls.Add(btnBaja)
        barraBotones.Controls.Add(btnModificacion)
        barraBotones.Controls.Add(btnVerSolicitud)
        barraBotones.Controls.Add(btnAnular)
        barraBotones.Controls.Add(btnActualizar)
        barraBotones.BackColor = Color.White
        barraBotones.Dock = DockStyle.Top
        barraBotones.Name = "barraBotones"
        barraBotones.Padding = New Padding(6, 6, 6, 4)
        barraBotones.Size = New Size(900, 44)
        barraBotones.TabIndex = 1
        barraBotones.WrapContents = False
        ' 
        ' btnAlta
        ' 
        btnAlta.BackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAlta.Cursor = Cursors.Hand
        btnAlta.FlatAppearance.BorderColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAlta.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAlta.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(58), CByte(84), CByte(120))
        btnAlta.FlatStyle = FlatStyle.Flat
        btnAlta.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnAlta.ForeColor = Color.White
        btnAlta.Margin = New Padding(3)
        btnAlta.Name = "btnAlta"
        btnAlta.Size = New Size(160, 30)
        btnAlta.TabIndex = 2
        btnAlta.Text = "1. Alta de contrato"
        btnAlta.UseVisualStyleBackColor = False
        ' 
        ' btnBaja
        ' 
        btnBaja.BackColor = Color.White
        btnBaja.Cursor = Cursors.Hand
        btnBaja.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnBaja.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnBaja.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnBaja.FlatStyle = FlatStyle.Flat
        btnBaja.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnBaja.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnBaja.Margin = New Padding(3)
        btnBaja.Name = "btnBaja"
        btnBaja.Size = New Size(150, 30)
        btnBaja.TabIndex = 3
        btnBaja.Text = "Baja de trabajador"
        btnBaja.UseVisualStyleBackColor = False
        ' 
        ' btnModificacion
        ' 
        btnModificacion.BackColor = Color.White
        btnModificacion.Cursor = Cursors.Hand
        btnModificacion.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnModificacion.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnModificacion.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnModificacion.FlatStyle = FlatStyle.Flat
        btnModificacion.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnModificacion.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnModificacion.Margin = New Padding(3)
        btnModificacion.Name = "btnModificacion"
        btnModificacion.Size = New Size(180, 30)
        btnModificacion.TabIndex = 4
        btnModificacion.Text = "Modificación de contrato"
        btnModificacion.UseVisualStyleBackColor = False
        ' 
        ' btnVerSolicitud
        ' 
        btnVerSolicitud.BackColor = Color.White
        btnVerSolicitud.Cursor = Cursors.Hand
        btnVerSolicitud.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnVerSolicitud.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnVerSolicitud.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnVerSolicitud.FlatStyle = FlatStyle.Flat
        btnVerSolicitud.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnVerSolicitud.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnVerSolicitud.Margin = New Padding(3)
        btnVerSolicitud.Name = "btnVerSolicitud"
        btnVerSolicitud.Size = New Size(120, 30)
        btnVerSolicitud.TabIndex = 5
        btnVerSolicitud.Text = "Ver solicitud"
        btnVerSolicitud.UseVisualStyleBackColor = False
        ' 
        ' btnAnular
        ' 
        btnAnular.BackColor = Color.White
        btnAnular.Cursor = Cursors.Hand
        btnAnular.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnAnular.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnAnular.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnAnular.FlatStyle = FlatStyle.Flat
        btnAnular.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnAnular.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAnular.Margin = New Padding(3)
        btnAnular.Name = "btnAnular"
        btnAnular.Size = New Size(130, 30)
        btnAnular.TabIndex = 6
        btnAnular.Text = "Anular solicitud"
        btnAnular.UseVisualStyleBackColor = False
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
        btnActualizar.TabIndex = 7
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
        cabecera.Subtitulo = "Altas, bajas y modificaciones de contrato pedidas a la asesoría y en qué estado e" &
    "stán"
        cabecera.Titulo = "Solicitudes de contrato a la asesoría"
        ' 
        ' frmSolicitudContrato
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(grid)
        Controls.Add(barraBotones)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(984, 581)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(760, 480)
        Name = "frmSolicitudContrato"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Solicitudes de contrato a la asesoría"
        barraBotones.ResumeLayout(False)
        barraBotones.PerformLayout()
        CType(grid, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents grid As DataGridView
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents btnAlta As Button
    Friend WithEvents btnBaja As Button
    Friend WithEvents btnModificacion As Button
    Friend WithEvents btnVerSolicitud As Button
    Friend WithEvents btnAnular As Button
    Friend WithEvents btnActualizar As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
