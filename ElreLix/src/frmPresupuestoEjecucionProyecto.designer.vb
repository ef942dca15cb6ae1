<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPresupuestoEjecucionProyecto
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
        Me.gb4 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtCifCliente = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbIdCliente = New System.Windows.Forms.Label()
        Me.txtNombreCliente = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.bgwEjecucion = New System.ComponentModel.BackgroundWorker()
        Me.lbIdPresupuesto = New System.Windows.Forms.Label()
        Me.gb4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gb4
        '
        Me.gb4.Controls.Add(Me.txtActividad)
        Me.gb4.Controls.Add(Me.Label14)
        Me.gb4.Location = New System.Drawing.Point(10, 5)
        Me.gb4.Name = "gb4"
        Me.gb4.Size = New System.Drawing.Size(611, 40)
        Me.gb4.TabIndex = 113
        Me.gb4.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(63, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(542, 21)
        Me.txtActividad.TabIndex = 95
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 94
        Me.Label14.Text = "Actividad:"
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(92, 18)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 115
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'txtCifCliente
        '
        Me.txtCifCliente.Location = New System.Drawing.Point(6, 19)
        Me.txtCifCliente.Name = "txtCifCliente"
        Me.txtCifCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCifCliente.TabIndex = 114
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbIdCliente)
        Me.GroupBox1.Controls.Add(Me.btnBuscarCliente)
        Me.GroupBox1.Controls.Add(Me.txtNombreCliente)
        Me.GroupBox1.Controls.Add(Me.txtCifCliente)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(611, 50)
        Me.GroupBox1.TabIndex = 117
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cliente"
        '
        'lbIdCliente
        '
        Me.lbIdCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdCliente.Location = New System.Drawing.Point(98, -1)
        Me.lbIdCliente.Name = "lbIdCliente"
        Me.lbIdCliente.Size = New System.Drawing.Size(47, 17)
        Me.lbIdCliente.TabIndex = 116
        Me.lbIdCliente.Visible = False
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.Location = New System.Drawing.Point(120, 18)
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.ReadOnly = True
        Me.txtNombreCliente.Size = New System.Drawing.Size(485, 20)
        Me.txtNombreCliente.TabIndex = 114
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(594, 101)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 118
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'bgwEjecucion
        '
        Me.bgwEjecucion.WorkerReportsProgress = True
        Me.bgwEjecucion.WorkerSupportsCancellation = True
        '
        'lbIdPresupuesto
        '
        Me.lbIdPresupuesto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdPresupuesto.Location = New System.Drawing.Point(16, 106)
        Me.lbIdPresupuesto.Name = "lbIdPresupuesto"
        Me.lbIdPresupuesto.Size = New System.Drawing.Size(47, 17)
        Me.lbIdPresupuesto.TabIndex = 116
        Me.lbIdPresupuesto.Visible = False
        '
        'frmPresupuestoEjecucionProyecto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(629, 135)
        Me.Controls.Add(Me.lbIdPresupuesto)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gb4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmPresupuestoEjecucionProyecto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Presupuesto a Ejecución Proyecto"
        Me.gb4.ResumeLayout(False)
        Me.gb4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gb4 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents txtCifCliente As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents txtNombreCliente As TextBox
    Friend WithEvents lbIdCliente As Label
    Friend WithEvents bgwEjecucion As System.ComponentModel.BackgroundWorker
    Friend WithEvents lbIdPresupuesto As Label
End Class
