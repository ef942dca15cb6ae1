<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaNotificaciones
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
        lvClientes = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        lbFecha = New Label()
        Panel1 = New Panel()
        lbMensaje = New Label()
        Panel2 = New Panel()
        btnEditarNotificacion = New Button()
        lbId = New Label()
        SuspendLayout()
        ' 
        ' lvClientes
        ' 
        lvClientes.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader4})
        lvClientes.FullRowSelect = True
        lvClientes.GridLines = True
        lvClientes.HideSelection = False
        lvClientes.Location = New Point(5, 5)
        lvClientes.Name = "lvClientes"
        lvClientes.Size = New Size(270, 187)
        lvClientes.TabIndex = 52
        lvClientes.UseCompatibleStateImageBehavior = False
        lvClientes.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "id"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Cliente"
        ColumnHeader4.Width = 250
        ' 
        ' lbFecha
        ' 
        lbFecha.AutoSize = True
        lbFecha.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbFecha.ForeColor = Color.Blue
        lbFecha.Location = New Point(281, 5)
        lbFecha.Name = "lbFecha"
        lbFecha.Size = New Size(162, 16)
        lbFecha.TabIndex = 53
        lbFecha.Text = "12 de Octubre de 2021"
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.Blue
        Panel1.Location = New Point(284, 24)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(478, 2)
        Panel1.TabIndex = 54
        ' 
        ' lbMensaje
        ' 
        lbMensaje.BackColor = Color.FromArgb(CByte(255), CByte(224), CByte(192))
        lbMensaje.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lbMensaje.Location = New Point(283, 31)
        lbMensaje.Name = "lbMensaje"
        lbMensaje.Padding = New Padding(10)
        lbMensaje.Size = New Size(478, 135)
        lbMensaje.TabIndex = 55
        lbMensaje.Text = "Label1"
        ' 
        ' Panel2
        ' 
        Panel2.BackColor = Color.Blue
        Panel2.Location = New Point(284, 169)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(478, 2)
        Panel2.TabIndex = 54
        ' 
        ' btnEditarNotificacion
        ' 
        btnEditarNotificacion.Image = My.Resources.Resources.draw_freehand
        btnEditarNotificacion.Location = New Point(736, 173)
        btnEditarNotificacion.Name = "btnEditarNotificacion"
        btnEditarNotificacion.Size = New Size(26, 23)
        btnEditarNotificacion.TabIndex = 56
        btnEditarNotificacion.UseVisualStyleBackColor = True
        ' 
        ' lbId
        ' 
        lbId.BorderStyle = BorderStyle.FixedSingle
        lbId.Location = New Point(717, 5)
        lbId.Name = "lbId"
        lbId.Size = New Size(45, 16)
        lbId.TabIndex = 57
        lbId.Visible = False
        ' 
        ' frmListaNotificaciones
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(768, 202)
        Controls.Add(lbId)
        Controls.Add(btnEditarNotificacion)
        Controls.Add(lbMensaje)
        Controls.Add(Panel2)
        Controls.Add(Panel1)
        Controls.Add(lbFecha)
        Controls.Add(lvClientes)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmListaNotificaciones"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Notificaciones"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents lvClientes As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents lbFecha As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbMensaje As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnEditarNotificacion As Button
    Friend WithEvents lbId As Label
End Class
