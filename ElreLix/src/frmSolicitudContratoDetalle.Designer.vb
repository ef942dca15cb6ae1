<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSolicitudContratoDetalle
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
        txtCondiciones = New TextBox()
        lbDocumentos = New Label()
        lista = New ListBox()
        barraBotones = New FlowLayoutPanel()
        btnAbrir = New Button()
        btnAbrirTodos = New Button()
        btnCopiar = New Button()
        btnCerrar = New Button()
        cabecera = New CabeceraAsesoria()
        barraBotones.SuspendLayout()
        SuspendLayout()
        ' 
        ' txtCondiciones
        ' 
        txtCondiciones.BackColor = Color.White
        txtCondiciones.BorderStyle = BorderStyle.None
        txtCondiciones.Dock = DockStyle.Fill
        txtCondiciones.Font = New Font("Consolas", 9.5F)
        txtCondiciones.Multiline = True
        txtCondiciones.Name = "txtCondiciones"
        txtCondiciones.ReadOnly = True
        txtCondiciones.ScrollBars = ScrollBars.Vertical
        txtCondiciones.Size = New Size(584, 300)
        txtCondiciones.TabIndex = 0
        ' 
        ' lbDocumentos
        ' 
        lbDocumentos.BackColor = Color.White
        lbDocumentos.Dock = DockStyle.Bottom
        lbDocumentos.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        lbDocumentos.Name = "lbDocumentos"
        lbDocumentos.Padding = New Padding(4, 5, 0, 0)
        lbDocumentos.Size = New Size(584, 24)
        lbDocumentos.Text = "Documentos de identidad (doble clic para abrir)"
        ' 
        ' lista
        ' 
        lista.BorderStyle = BorderStyle.None
        lista.Dock = DockStyle.Bottom
        lista.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lista.FormattingEnabled = True
        lista.IntegralHeight = False
        lista.ItemHeight = 17
        lista.Name = "lista"
        lista.Size = New Size(584, 130)
        lista.TabIndex = 1
        ' 
        ' barraBotones
        ' 
        barraBotones.Controls.Add(btnAbrir)
        barraBotones.Controls.Add(btnAbrirTodos)
        barraBotones.Controls.Add(btnCopiar)
        barraBotones.Controls.Add(btnCerrar)
        barraBotones.BackColor = Color.White
        barraBotones.Dock = DockStyle.Top
        barraBotones.Name = "barraBotones"
        barraBotones.Padding = New Padding(6, 6, 6, 4)
        barraBotones.Size = New Size(900, 44)
        barraBotones.TabIndex = 2
        barraBotones.WrapContents = False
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
        btnAbrir.Size = New Size(150, 30)
        btnAbrir.TabIndex = 3
        btnAbrir.Text = "1. Abrir documento"
        btnAbrir.UseVisualStyleBackColor = False
        ' 
        ' btnAbrirTodos
        ' 
        btnAbrirTodos.BackColor = Color.White
        btnAbrirTodos.Cursor = Cursors.Hand
        btnAbrirTodos.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnAbrirTodos.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnAbrirTodos.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnAbrirTodos.FlatStyle = FlatStyle.Flat
        btnAbrirTodos.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnAbrirTodos.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAbrirTodos.Margin = New Padding(3)
        btnAbrirTodos.Name = "btnAbrirTodos"
        btnAbrirTodos.Size = New Size(100, 30)
        btnAbrirTodos.TabIndex = 4
        btnAbrirTodos.Text = "Abrir todos"
        btnAbrirTodos.UseVisualStyleBackColor = False
        ' 
        ' btnCopiar
        ' 
        btnCopiar.BackColor = Color.White
        btnCopiar.Cursor = Cursors.Hand
        btnCopiar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnCopiar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnCopiar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnCopiar.FlatStyle = FlatStyle.Flat
        btnCopiar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnCopiar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnCopiar.Margin = New Padding(3)
        btnCopiar.Name = "btnCopiar"
        btnCopiar.Size = New Size(140, 30)
        btnCopiar.TabIndex = 5
        btnCopiar.Text = "Copiar condiciones"
        btnCopiar.UseVisualStyleBackColor = False
        ' 
        ' btnCerrar
        ' 
        btnCerrar.BackColor = Color.White
        btnCerrar.Cursor = Cursors.Hand
        btnCerrar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnCerrar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnCerrar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnCerrar.FlatStyle = FlatStyle.Flat
        btnCerrar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnCerrar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnCerrar.Margin = New Padding(3)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New Size(80, 30)
        btnCerrar.TabIndex = 6
        btnCerrar.Text = "Cerrar"
        btnCerrar.UseVisualStyleBackColor = False
        ' 
        ' cabecera
        ' 
        cabecera.Dock = DockStyle.Top
        cabecera.Icono = "solicitud"
        cabecera.Location = New Point(0, 0)
        cabecera.Name = "cabecera"
        cabecera.Size = New Size(900, 64)
        cabecera.Subtitulo = ""
        cabecera.Titulo = "Solicitud de contrato"
        ' 
        ' frmSolicitudContratoDetalle
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(txtCondiciones)
        Controls.Add(lbDocumentos)
        Controls.Add(lista)
        Controls.Add(barraBotones)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(584, 601)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(460, 420)
        Name = "frmSolicitudContratoDetalle"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Solicitud de contrato"
        barraBotones.ResumeLayout(False)
        barraBotones.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents txtCondiciones As TextBox
    Friend WithEvents lbDocumentos As Label
    Friend WithEvents lista As ListBox
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents btnAbrir As Button
    Friend WithEvents btnAbrirTodos As Button
    Friend WithEvents btnCopiar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
