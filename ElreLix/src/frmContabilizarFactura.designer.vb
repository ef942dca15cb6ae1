<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContabilizarFactura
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
        Me.components = New System.ComponentModel.Container()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsContabilizar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmMarcarContabilizado = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirFacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chTodos = New System.Windows.Forms.CheckBox()
        Me.btnContabilizar = New System.Windows.Forms.Button()
        Me.bgwContabilizar = New System.ComponentModel.BackgroundWorker()
        Me.cmsContabilizar.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Green
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(3, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(925, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Contabilizar Facturas emitidas"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.lvListado.ContextMenuStrip = Me.cmsContabilizar
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(4, 27)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(924, 456)
        Me.lvListado.TabIndex = 62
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
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Num."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cliente"
        Me.ColumnHeader4.Width = 300
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Base imp."
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 90
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "IVA"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "R.E."
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Ret."
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Total"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 90
        '
        'cmsContabilizar
        '
        Me.cmsContabilizar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmMarcarContabilizado, Me.AbrirFacturaToolStripMenuItem})
        Me.cmsContabilizar.Name = "cmsContabilizar"
        Me.cmsContabilizar.Size = New System.Drawing.Size(220, 48)
        '
        'tsmMarcarContabilizado
        '
        Me.tsmMarcarContabilizado.Name = "tsmMarcarContabilizado"
        Me.tsmMarcarContabilizado.Size = New System.Drawing.Size(219, 22)
        Me.tsmMarcarContabilizado.Text = "Marcar como contabilizado"
        '
        'AbrirFacturaToolStripMenuItem
        '
        Me.AbrirFacturaToolStripMenuItem.Name = "AbrirFacturaToolStripMenuItem"
        Me.AbrirFacturaToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.AbrirFacturaToolStripMenuItem.Text = "Abrir factura"
        '
        'chTodos
        '
        Me.chTodos.AutoSize = True
        Me.chTodos.Checked = True
        Me.chTodos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chTodos.Location = New System.Drawing.Point(8, 486)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(56, 17)
        Me.chTodos.TabIndex = 64
        Me.chTodos.Text = "Todos"
        Me.chTodos.UseVisualStyleBackColor = True
        '
        'btnContabilizar
        '
        Me.btnContabilizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContabilizar.Location = New System.Drawing.Point(835, 484)
        Me.btnContabilizar.Name = "btnContabilizar"
        Me.btnContabilizar.Size = New System.Drawing.Size(92, 23)
        Me.btnContabilizar.TabIndex = 65
        Me.btnContabilizar.Text = "Contabilizar"
        Me.btnContabilizar.UseVisualStyleBackColor = True
        '
        'bgwContabilizar
        '
        Me.bgwContabilizar.WorkerReportsProgress = True
        Me.bgwContabilizar.WorkerSupportsCancellation = True
        '
        'frmContabilizarFactura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(932, 511)
        Me.Controls.Add(Me.btnContabilizar)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lvListado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmContabilizarFactura"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Contabilizar Facturas"
        Me.cmsContabilizar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label7 As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents btnContabilizar As Button
    Friend WithEvents bgwContabilizar As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmsContabilizar As ContextMenuStrip
    Friend WithEvents tsmMarcarContabilizado As ToolStripMenuItem
    Friend WithEvents AbrirFacturaToolStripMenuItem As ToolStripMenuItem
End Class
