<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFichaSolicitudContrato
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
        splitDatos = New SplitContainer()
        txtCondiciones = New TextBox()
        lbDocumentos = New Label()
        lstDocumentos = New ListBox()
        barraDocumentos = New FlowLayoutPanel()
        btnAbrirDocumento = New Button()
        btnAbrirTodos = New Button()
        btnCopiarCondiciones = New Button()
        txtRespuesta = New TextBox()
        lbRespuesta = New Label()
        barraCorreo = New FlowLayoutPanel()
        lbCorreo = New Label()
        txtCorreoLaboral = New TextBox()
        btnEnviarCorreo = New Button()
        barraAcciones = New FlowLayoutPanel()
        btnCerrar = New Button()
        btnRechazar = New Button()
        btnRealizada = New Button()
        btnEnCurso = New Button()
        btnTramitar = New Button()
        cabecera = New CabeceraAsesoria()
        CType(splitDatos, ComponentModel.ISupportInitialize).BeginInit()
        splitDatos.Panel1.SuspendLayout()
        splitDatos.Panel2.SuspendLayout()
        splitDatos.SuspendLayout()
        barraDocumentos.SuspendLayout()
        barraCorreo.SuspendLayout()
        barraAcciones.SuspendLayout()
        SuspendLayout()
        ' 
        ' splitDatos
        ' 
        splitDatos.Dock = DockStyle.Fill
        splitDatos.Location = New Point(0, 0)
        splitDatos.Name = "splitDatos"
        splitDatos.Orientation = Orientation.Vertical
        ' 
        ' splitDatos.Panel1
        ' 
        splitDatos.Panel1.Controls.Add(txtCondiciones)
        splitDatos.Panel1.Controls.Add(lbDocumentos)
        splitDatos.Panel1.Controls.Add(lstDocumentos)
        splitDatos.Panel1.Controls.Add(barraDocumentos)
        ' 
        ' splitDatos.Panel2
        ' 
        splitDatos.Panel2.Controls.Add(txtRespuesta)
        splitDatos.Panel2.Controls.Add(lbRespuesta)
        splitDatos.Size = New Size(1034, 480)
        splitDatos.SplitterDistance = 600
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
        txtCondiciones.Size = New Size(560, 200)
        txtCondiciones.TabIndex = 0
        ' 
        ' lbDocumentos
        ' 
        lbDocumentos.BackColor = Color.White
        lbDocumentos.Dock = DockStyle.Bottom
        lbDocumentos.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        lbDocumentos.Name = "lbDocumentos"
        lbDocumentos.Padding = New Padding(4, 5, 0, 0)
        lbDocumentos.Size = New Size(560, 24)
        lbDocumentos.Text = "Documentos (doble clic para abrir)"
        ' 
        ' lstDocumentos
        ' 
        lstDocumentos.BorderStyle = BorderStyle.None
        lstDocumentos.Dock = DockStyle.Bottom
        lstDocumentos.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lstDocumentos.FormattingEnabled = True
        lstDocumentos.IntegralHeight = False
        lstDocumentos.ItemHeight = 17
        lstDocumentos.Name = "lstDocumentos"
        lstDocumentos.Size = New Size(560, 110)
        lstDocumentos.TabIndex = 1
        ' 
        ' barraDocumentos
        ' 
        barraDocumentos.Controls.Add(btnAbrirDocumento)
        barraDocumentos.Controls.Add(btnAbrirTodos)
        barraDocumentos.Controls.Add(btnCopiarCondiciones)
        barraDocumentos.BackColor = Color.White
        barraDocumentos.Dock = DockStyle.Top
        barraDocumentos.Name = "barraDocumentos"
        barraDocumentos.Padding = New Padding(6, 6, 6, 4)
        barraDocumentos.Size = New Size(900, 44)
        barraDocumentos.TabIndex = 2
        barraDocumentos.WrapContents = False
        ' 
        ' btnAbrirDocumento
        ' 
        btnAbrirDocumento.BackColor = Color.White
        btnAbrirDocumento.Cursor = Cursors.Hand
        btnAbrirDocumento.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnAbrirDocumento.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnAbrirDocumento.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnAbrirDocumento.FlatStyle = FlatStyle.Flat
        btnAbrirDocumento.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnAbrirDocumento.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAbrirDocumento.Margin = New Padding(3)
        btnAbrirDocumento.Name = "btnAbrirDocumento"
        btnAbrirDocumento.Size = New Size(130, 30)
        btnAbrirDocumento.TabIndex = 3
        btnAbrirDocumento.Text = "Abrir documento"
        btnAbrirDocumento.UseVisualStyleBackColor = False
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
        ' btnCopiarCondiciones
        ' 
        btnCopiarCondiciones.BackColor = Color.White
        btnCopiarCondiciones.Cursor = Cursors.Hand
        btnCopiarCondiciones.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnCopiarCondiciones.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnCopiarCondiciones.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnCopiarCondiciones.FlatStyle = FlatStyle.Flat
        btnCopiarCondiciones.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnCopiarCondiciones.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnCopiarCondiciones.Margin = New Padding(3)
        btnCopiarCondiciones.Name = "btnCopiarCondiciones"
        btnCopiarCondiciones.Size = New Size(110, 30)
        btnCopiarCondiciones.TabIndex = 5
        btnCopiarCondiciones.Text = "Copiar datos"
        btnCopiarCondiciones.UseVisualStyleBackColor = False
        ' 
        ' txtRespuesta
        ' 
        txtRespuesta.Dock = DockStyle.Fill
        txtRespuesta.Multiline = True
        txtRespuesta.Name = "txtRespuesta"
        txtRespuesta.ScrollBars = ScrollBars.Vertical
        txtRespuesta.Size = New Size(400, 200)
        txtRespuesta.TabIndex = 6
        ' 
        ' lbRespuesta
        ' 
        lbRespuesta.BackColor = Color.White
        lbRespuesta.Dock = DockStyle.Top
        lbRespuesta.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        lbRespuesta.Name = "lbRespuesta"
        lbRespuesta.Padding = New Padding(4, 4, 0, 0)
        lbRespuesta.Size = New Size(400, 22)
        lbRespuesta.Text = "Respuesta para el cliente (la verá en su listado)"
        ' 
        ' barraCorreo
        ' 
        barraCorreo.Controls.Add(lbCorreo)
        barraCorreo.Controls.Add(txtCorreoLaboral)
        barraCorreo.Controls.Add(btnEnviarCorreo)
        barraCorreo.BackColor = Color.White
        barraCorreo.Dock = DockStyle.Top
        barraCorreo.Name = "barraCorreo"
        barraCorreo.Padding = New Padding(6, 6, 6, 4)
        barraCorreo.Size = New Size(900, 44)
        barraCorreo.TabIndex = 7
        barraCorreo.WrapContents = False
        ' 
        ' lbCorreo
        ' 
        lbCorreo.AutoSize = True
        lbCorreo.Margin = New Padding(6, 9, 3, 0)
        lbCorreo.Name = "lbCorreo"
        lbCorreo.Text = "Correo de laboral:"
        ' 
        ' txtCorreoLaboral
        ' 
        txtCorreoLaboral.Margin = New Padding(3, 6, 3, 0)
        txtCorreoLaboral.Name = "txtCorreoLaboral"
        txtCorreoLaboral.Size = New Size(340, 23)
        txtCorreoLaboral.TabIndex = 8
        ' 
        ' btnEnviarCorreo
        ' 
        btnEnviarCorreo.BackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnEnviarCorreo.Cursor = Cursors.Hand
        btnEnviarCorreo.FlatAppearance.BorderColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnEnviarCorreo.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnEnviarCorreo.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(58), CByte(84), CByte(120))
        btnEnviarCorreo.FlatStyle = FlatStyle.Flat
        btnEnviarCorreo.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnEnviarCorreo.ForeColor = Color.White
        btnEnviarCorreo.Margin = New Padding(3)
        btnEnviarCorreo.Name = "btnEnviarCorreo"
        btnEnviarCorreo.Size = New Size(230, 30)
        btnEnviarCorreo.TabIndex = 9
        btnEnviarCorreo.Text = "1. Enviar por correo a laboral"
        btnEnviarCorreo.UseVisualStyleBackColor = False
        ' 
        ' barraAcciones
        ' 
        barraAcciones.Controls.Add(btnCerrar)
        barraAcciones.Controls.Add(btnRechazar)
        barraAcciones.Controls.Add(btnRealizada)
        barraAcciones.Controls.Add(btnEnCurso)
        barraAcciones.Controls.Add(btnTramitar)
        barraAcciones.BackColor = Color.White
        barraAcciones.Dock = DockStyle.Bottom
        barraAcciones.FlowDirection = FlowDirection.RightToLeft
        barraAcciones.Name = "barraAcciones"
        barraAcciones.Padding = New Padding(6, 6, 10, 6)
        barraAcciones.Size = New Size(1034, 46)
        barraAcciones.TabIndex = 10
        barraAcciones.WrapContents = False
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
        btnCerrar.Size = New Size(90, 30)
        btnCerrar.TabIndex = 11
        btnCerrar.Text = "Cerrar"
        btnCerrar.UseVisualStyleBackColor = False
        ' 
        ' btnRechazar
        ' 
        btnRechazar.BackColor = Color.White
        btnRechazar.Cursor = Cursors.Hand
        btnRechazar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnRechazar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnRechazar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnRechazar.FlatStyle = FlatStyle.Flat
        btnRechazar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnRechazar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnRechazar.Margin = New Padding(3)
        btnRechazar.Name = "btnRechazar"
        btnRechazar.Size = New Size(100, 30)
        btnRechazar.TabIndex = 12
        btnRechazar.Text = "Rechazar"
        btnRechazar.UseVisualStyleBackColor = False
        ' 
        ' btnRealizada
        ' 
        btnRealizada.BackColor = Color.White
        btnRealizada.Cursor = Cursors.Hand
        btnRealizada.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnRealizada.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnRealizada.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnRealizada.FlatStyle = FlatStyle.Flat
        btnRealizada.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnRealizada.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnRealizada.Margin = New Padding(3)
        btnRealizada.Name = "btnRealizada"
        btnRealizada.Size = New Size(140, 30)
        btnRealizada.TabIndex = 13
        btnRealizada.Text = "Marcar realizada"
        btnRealizada.UseVisualStyleBackColor = False
        ' 
        ' btnEnCurso
        ' 
        btnEnCurso.BackColor = Color.White
        btnEnCurso.Cursor = Cursors.Hand
        btnEnCurso.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnEnCurso.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnEnCurso.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnEnCurso.FlatStyle = FlatStyle.Flat
        btnEnCurso.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnEnCurso.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnEnCurso.Margin = New Padding(3)
        btnEnCurso.Name = "btnEnCurso"
        btnEnCurso.Size = New Size(130, 30)
        btnEnCurso.TabIndex = 14
        btnEnCurso.Text = "Marcar en curso"
        btnEnCurso.UseVisualStyleBackColor = False
        ' 
        ' btnTramitar
        ' 
        btnTramitar.BackColor = Color.White
        btnTramitar.Cursor = Cursors.Hand
        btnTramitar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnTramitar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnTramitar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnTramitar.FlatStyle = FlatStyle.Flat
        btnTramitar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnTramitar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnTramitar.Margin = New Padding(3)
        btnTramitar.Name = "btnTramitar"
        btnTramitar.Size = New Size(190, 30)
        btnTramitar.TabIndex = 15
        btnTramitar.Text = "Ir a la empresa y tramitar"
        btnTramitar.UseVisualStyleBackColor = False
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
        ' frmFichaSolicitudContrato
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(splitDatos)
        Controls.Add(barraCorreo)
        Controls.Add(barraAcciones)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(1034, 661)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(760, 480)
        Name = "frmFichaSolicitudContrato"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Solicitud de contrato"
        barraAcciones.ResumeLayout(False)
        barraAcciones.PerformLayout()
        barraCorreo.ResumeLayout(False)
        barraCorreo.PerformLayout()
        barraDocumentos.ResumeLayout(False)
        barraDocumentos.PerformLayout()
        splitDatos.Panel1.ResumeLayout(False)
        splitDatos.Panel2.ResumeLayout(False)
        CType(splitDatos, ComponentModel.ISupportInitialize).EndInit()
        splitDatos.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents splitDatos As SplitContainer
    Friend WithEvents txtCondiciones As TextBox
    Friend WithEvents lbDocumentos As Label
    Friend WithEvents lstDocumentos As ListBox
    Friend WithEvents barraDocumentos As FlowLayoutPanel
    Friend WithEvents btnAbrirDocumento As Button
    Friend WithEvents btnAbrirTodos As Button
    Friend WithEvents btnCopiarCondiciones As Button
    Friend WithEvents txtRespuesta As TextBox
    Friend WithEvents lbRespuesta As Label
    Friend WithEvents barraCorreo As FlowLayoutPanel
    Friend WithEvents lbCorreo As Label
    Friend WithEvents txtCorreoLaboral As TextBox
    Friend WithEvents btnEnviarCorreo As Button
    Friend WithEvents barraAcciones As FlowLayoutPanel
    Friend WithEvents btnCerrar As Button
    Friend WithEvents btnRechazar As Button
    Friend WithEvents btnRealizada As Button
    Friend WithEvents btnEnCurso As Button
    Friend WithEvents btnTramitar As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
