<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarParteMinisterio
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
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.cbTodos = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsMinisterio = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MarcarComoYaInformadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bgwMinisterio = New System.ComponentModel.BackgroundWorker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbOperacion = New System.Windows.Forms.Label()
        Me.lbComunicacion = New System.Windows.Forms.Label()
        Me.txtLocal = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmsMinisterio.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEnviar
        '
        Me.btnEnviar.BackColor = System.Drawing.SystemColors.Control
        Me.btnEnviar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnviar.ForeColor = System.Drawing.Color.Green
        Me.btnEnviar.Image = My.Resources.Resources.document_send
        Me.btnEnviar.Location = New System.Drawing.Point(705, 416)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(74, 31)
        Me.btnEnviar.TabIndex = 76
        Me.btnEnviar.Text = "Enviar"
        Me.btnEnviar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEnviar.UseVisualStyleBackColor = False
        '
        'cbTodos
        '
        Me.cbTodos.AutoSize = True
        Me.cbTodos.Checked = True
        Me.cbTodos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbTodos.Location = New System.Drawing.Point(12, 431)
        Me.cbTodos.Name = "cbTodos"
        Me.cbTodos.Size = New System.Drawing.Size(56, 17)
        Me.cbTodos.TabIndex = 75
        Me.cbTodos.Text = "Todos"
        Me.cbTodos.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(12, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(761, 16)
        Me.Label7.TabIndex = 74
        Me.Label7.Text = "Envio de parte de viajeros a la Guarcia Civil "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lvListado.ContextMenuStrip = Me.cmsMinisterio
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(12, 59)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(761, 370)
        Me.lvListado.TabIndex = 73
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
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.Width = 70
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Numero"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Titular del Contrato"
        Me.ColumnHeader3.Width = 350
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Entrada"
        Me.ColumnHeader5.Width = 70
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Salida"
        Me.ColumnHeader6.Width = 70
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Personas"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 50
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Habitaciones"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 50
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "idCliente"
        Me.ColumnHeader9.Width = 0
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "lote"
        Me.ColumnHeader10.Width = 0
        '
        'cmsMinisterio
        '
        Me.cmsMinisterio.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MarcarComoYaInformadoToolStripMenuItem})
        Me.cmsMinisterio.Name = "cmsMinisterio"
        Me.cmsMinisterio.Size = New System.Drawing.Size(220, 26)
        '
        'MarcarComoYaInformadoToolStripMenuItem
        '
        Me.MarcarComoYaInformadoToolStripMenuItem.Name = "MarcarComoYaInformadoToolStripMenuItem"
        Me.MarcarComoYaInformadoToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.MarcarComoYaInformadoToolStripMenuItem.Text = "Marcar como ya informado"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(213, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "Tipo de comunicación:"
        '
        'bgwMinisterio
        '
        Me.bgwMinisterio.WorkerReportsProgress = True
        Me.bgwMinisterio.WorkerSupportsCancellation = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "Tipo de operación:"
        '
        'lbOperacion
        '
        Me.lbOperacion.AutoSize = True
        Me.lbOperacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbOperacion.ForeColor = System.Drawing.Color.Blue
        Me.lbOperacion.Location = New System.Drawing.Point(110, 35)
        Me.lbOperacion.Name = "lbOperacion"
        Me.lbOperacion.Size = New System.Drawing.Size(0, 13)
        Me.lbOperacion.TabIndex = 77
        '
        'lbComunicacion
        '
        Me.lbComunicacion.AutoSize = True
        Me.lbComunicacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbComunicacion.ForeColor = System.Drawing.Color.Blue
        Me.lbComunicacion.Location = New System.Drawing.Point(331, 35)
        Me.lbComunicacion.Name = "lbComunicacion"
        Me.lbComunicacion.Size = New System.Drawing.Size(0, 13)
        Me.lbComunicacion.TabIndex = 77
        '
        'txtLocal
        '
        Me.txtLocal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtLocal.FormattingEnabled = True
        Me.txtLocal.Location = New System.Drawing.Point(610, 32)
        Me.txtLocal.Name = "txtLocal"
        Me.txtLocal.Size = New System.Drawing.Size(163, 21)
        Me.txtLocal.TabIndex = 79
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(489, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 13)
        Me.Label3.TabIndex = 78
        Me.Label3.Text = "Local/Establecimiento:"
        '
        'frmEditarParteMinisterio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(782, 450)
        Me.Controls.Add(Me.txtLocal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbComunicacion)
        Me.Controls.Add(Me.lbOperacion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.cbTodos)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lvListado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarParteMinisterio"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ministerio de interior"
        Me.cmsMinisterio.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnviar As Button
    Friend WithEvents cbTodos As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents Label1 As Label
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents cmsMinisterio As ContextMenuStrip
    Friend WithEvents MarcarComoYaInformadoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents bgwMinisterio As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label2 As Label
    Friend WithEvents lbOperacion As Label
    Friend WithEvents lbComunicacion As Label
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents txtLocal As ComboBox
    Friend WithEvents Label3 As Label
End Class
