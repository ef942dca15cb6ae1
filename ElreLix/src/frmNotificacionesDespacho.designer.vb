<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotificacionesDespacho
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
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsDespacho = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.IrAEmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitarNotificaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmsDespacho.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1,
            Me.ColumnHeader3,
            Me.ColumnHeader4})
        Me.lvListado.ContextMenuStrip = Me.cmsDespacho
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(12, 36)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(827, 432)
        Me.lvListado.TabIndex = 12
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "idEmpresa"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Empresa"
        Me.ColumnHeader3.Width = 400
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Notificación"
        Me.ColumnHeader4.Width = 400
        '
        'cmsDespacho
        '
        Me.cmsDespacho.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IrAEmpresaToolStripMenuItem,
            Me.QuitarNotificaciónToolStripMenuItem})
        Me.cmsDespacho.Name = "cmsDespacho"
        Me.cmsDespacho.Size = New System.Drawing.Size(174, 48)
        '
        'IrAEmpresaToolStripMenuItem
        '
        Me.IrAEmpresaToolStripMenuItem.Name = "IrAEmpresaToolStripMenuItem"
        Me.IrAEmpresaToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.IrAEmpresaToolStripMenuItem.Text = "Ir a empresa"
        '
        'QuitarNotificaciónToolStripMenuItem
        '
        Me.QuitarNotificaciónToolStripMenuItem.Name = "QuitarNotificaciónToolStripMenuItem"
        Me.QuitarNotificaciónToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.QuitarNotificaciónToolStripMenuItem.Text = "Quitar notificación"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Blue
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(9, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(830, 23)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Notificaciones"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmNotificacionesDespacho
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(849, 471)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lvListado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmNotificacionesDespacho"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Actividad despacho"
        Me.cmsDespacho.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents Label6 As Label
    Friend WithEvents cmsDespacho As ContextMenuStrip
    Friend WithEvents IrAEmpresaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents QuitarNotificaciónToolStripMenuItem As ToolStripMenuItem
End Class
