<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEnvioMasivoAutochekin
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
        Me.components = New System.ComponentModel.Container()
        Me.chTodos = New System.Windows.Forms.CheckBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsAutocheckin = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MarcarComoYaEnviadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopiarEnlaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.cmsAutocheckin.SuspendLayout()
        Me.SuspendLayout()
        '
        'chTodos
        '
        Me.chTodos.AutoSize = True
        Me.chTodos.Location = New System.Drawing.Point(13, 371)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(56, 17)
        Me.chTodos.TabIndex = 69
        Me.chTodos.Text = "Todos"
        Me.chTodos.UseVisualStyleBackColor = True
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader4})
        Me.lvListado.ContextMenuStrip = Me.cmsAutocheckin
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(8, 24)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(1029, 345)
        Me.lvListado.TabIndex = 67
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 20
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Titular del contrato"
        Me.ColumnHeader2.Width = 200
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "email"
        Me.ColumnHeader3.Width = 200
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Whatsapp"
        Me.ColumnHeader5.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Enlace"
        Me.ColumnHeader4.Width = 500
        '
        'cmsAutocheckin
        '
        Me.cmsAutocheckin.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MarcarComoYaEnviadosToolStripMenuItem, Me.CopiarEnlaceToolStripMenuItem})
        Me.cmsAutocheckin.Name = "cmsAutocheckin"
        Me.cmsAutocheckin.Size = New System.Drawing.Size(211, 48)
        '
        'MarcarComoYaEnviadosToolStripMenuItem
        '
        Me.MarcarComoYaEnviadosToolStripMenuItem.Name = "MarcarComoYaEnviadosToolStripMenuItem"
        Me.MarcarComoYaEnviadosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.MarcarComoYaEnviadosToolStripMenuItem.Text = "Marcar como ya enviados"
        '
        'CopiarEnlaceToolStripMenuItem
        '
        Me.CopiarEnlaceToolStripMenuItem.Name = "CopiarEnlaceToolStripMenuItem"
        Me.CopiarEnlaceToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CopiarEnlaceToolStripMenuItem.Text = "Copiar enlace"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(6, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(1031, 16)
        Me.Label7.TabIndex = 68
        Me.Label7.Text = "Autocheckin"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnEnviar
        '
        Me.btnEnviar.BackColor = System.Drawing.SystemColors.Control
        Me.btnEnviar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnviar.ForeColor = System.Drawing.Color.Green
        Me.btnEnviar.Image = My.Resources.Resources.document_send
        Me.btnEnviar.Location = New System.Drawing.Point(964, 355)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(74, 31)
        Me.btnEnviar.TabIndex = 104
        Me.btnEnviar.Text = "Enviar"
        Me.btnEnviar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEnviar.UseVisualStyleBackColor = False
        '
        'frmEnvioMasivoAutochekin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1046, 393)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEnvioMasivoAutochekin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Envio Autochekin"
        Me.cmsAutocheckin.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents Label7 As Label
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents btnEnviar As Button
    Friend WithEvents cmsAutocheckin As ContextMenuStrip
    Friend WithEvents MarcarComoYaEnviadosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CopiarEnlaceToolStripMenuItem As ToolStripMenuItem
End Class
