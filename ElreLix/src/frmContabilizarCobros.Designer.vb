<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContabilizarCobros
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
        components = New ComponentModel.Container()
        btnContabilizar = New Button()
        chTodos = New CheckBox()
        Label7 = New Label()
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader11 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        bgwContabilizar = New ComponentModel.BackgroundWorker()
        cmsContabilizar = New ContextMenuStrip(components)
        tsmMarcarContabilizado = New ToolStripMenuItem()
        cmsContabilizar.SuspendLayout()
        SuspendLayout()
        ' 
        ' btnContabilizar
        ' 
        btnContabilizar.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnContabilizar.Location = New Point(836, 482)
        btnContabilizar.Name = "btnContabilizar"
        btnContabilizar.Size = New Size(92, 23)
        btnContabilizar.TabIndex = 69
        btnContabilizar.Text = "Contabilizar"
        btnContabilizar.UseVisualStyleBackColor = True
        ' 
        ' chTodos
        ' 
        chTodos.AutoSize = True
        chTodos.Checked = True
        chTodos.CheckState = CheckState.Checked
        chTodos.Location = New Point(9, 484)
        chTodos.Name = "chTodos"
        chTodos.Size = New Size(56, 17)
        chTodos.TabIndex = 68
        chTodos.Text = "Todos"
        chTodos.UseVisualStyleBackColor = True
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.Green
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.White
        Label7.Location = New Point(4, 3)
        Label7.Name = "Label7"
        Label7.Size = New Size(925, 16)
        Label7.TabIndex = 67
        Label7.Text = "Contabilizar cobros de facturas emitidas"
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lvListado
        ' 
        lvListado.CheckBoxes = True
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader6, ColumnHeader2, ColumnHeader3, ColumnHeader4, ColumnHeader11, ColumnHeader5, ColumnHeader9, ColumnHeader7, ColumnHeader8, ColumnHeader10})
        lvListado.ContextMenuStrip = cmsContabilizar
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(5, 25)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(924, 456)
        lvListado.TabIndex = 66
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = ""
        ColumnHeader1.Width = 20
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "idFactura"
        ColumnHeader6.Width = 0
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Fecha"
        ColumnHeader2.Width = 80
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Num. Fact."
        ColumnHeader3.TextAlign = HorizontalAlignment.Center
        ColumnHeader3.Width = 80
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Cliente"
        ColumnHeader4.Width = 330
        ' 
        ' ColumnHeader11
        ' 
        ColumnHeader11.Text = "idFuente"
        ColumnHeader11.Width = 0
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Fuente"
        ColumnHeader5.Width = 300
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "Importe"
        ColumnHeader9.TextAlign = HorizontalAlignment.Right
        ColumnHeader9.Width = 90
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "Nombre cliente"
        ColumnHeader7.Width = 0
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "idActividad"
        ColumnHeader8.Width = 0
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "idSubcuentaCliente"
        ColumnHeader10.Width = 0
        ' 
        ' bgwContabilizar
        ' 
        bgwContabilizar.WorkerReportsProgress = True
        bgwContabilizar.WorkerSupportsCancellation = True
        ' 
        ' cmsContabilizar
        ' 
        cmsContabilizar.Items.AddRange(New ToolStripItem() {tsmMarcarContabilizado})
        cmsContabilizar.Name = "cmsContabilizar"
        cmsContabilizar.Size = New Size(220, 48)
        ' 
        ' tsmMarcarContabilizado
        ' 
        tsmMarcarContabilizado.Name = "tsmMarcarContabilizado"
        tsmMarcarContabilizado.Size = New Size(219, 22)
        tsmMarcarContabilizado.Text = "Marcar como contabilizado"
        ' 
        ' frmContabilizarCobros
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(932, 508)
        Controls.Add(btnContabilizar)
        Controls.Add(chTodos)
        Controls.Add(Label7)
        Controls.Add(lvListado)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmContabilizarCobros"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Contabilizar Cobros"
        cmsContabilizar.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents btnContabilizar As Button
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents bgwContabilizar As System.ComponentModel.BackgroundWorker
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents cmsContabilizar As ContextMenuStrip
    Friend WithEvents tsmMarcarContabilizado As ToolStripMenuItem
End Class
