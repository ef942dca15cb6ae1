<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProyectoPresupuesto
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
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtNombreCliente = New System.Windows.Forms.TextBox()
        Me.gb4 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbIdClienteLocal = New System.Windows.Forms.Label()
        Me.lbIdProyecto = New System.Windows.Forms.Label()
        Me.chDuracion = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtOtras = New System.Windows.Forms.TextBox()
        Me.txtPeriodoDuracion = New System.Windows.Forms.ComboBox()
        Me.udDuracion = New System.Windows.Forms.NumericUpDown()
        Me.chCaducidad = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bgwPresupuesto = New System.ComponentModel.BackgroundWorker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMargenBeneficio = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gb4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.udDuracion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(591, 263)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 108
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(596, 51)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 110
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(4, 55)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 13)
        Me.Label15.TabIndex = 111
        Me.Label15.Text = "Cliente:"
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.Location = New System.Drawing.Point(52, 52)
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Size = New System.Drawing.Size(549, 20)
        Me.txtNombreCliente.TabIndex = 109
        '
        'gb4
        '
        Me.gb4.Controls.Add(Me.txtActividad)
        Me.gb4.Controls.Add(Me.Label14)
        Me.gb4.Location = New System.Drawing.Point(7, 3)
        Me.gb4.Name = "gb4"
        Me.gb4.Size = New System.Drawing.Size(611, 40)
        Me.gb4.TabIndex = 112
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
        'lbIdClienteLocal
        '
        Me.lbIdClienteLocal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdClienteLocal.Location = New System.Drawing.Point(21, 37)
        Me.lbIdClienteLocal.Name = "lbIdClienteLocal"
        Me.lbIdClienteLocal.Size = New System.Drawing.Size(42, 18)
        Me.lbIdClienteLocal.TabIndex = 113
        Me.lbIdClienteLocal.Text = "0"
        Me.lbIdClienteLocal.Visible = False
        '
        'lbIdProyecto
        '
        Me.lbIdProyecto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdProyecto.Location = New System.Drawing.Point(256, 202)
        Me.lbIdProyecto.Name = "lbIdProyecto"
        Me.lbIdProyecto.Size = New System.Drawing.Size(42, 18)
        Me.lbIdProyecto.TabIndex = 113
        Me.lbIdProyecto.Text = "0"
        Me.lbIdProyecto.Visible = False
        '
        'chDuracion
        '
        Me.chDuracion.AutoSize = True
        Me.chDuracion.Location = New System.Drawing.Point(23, 24)
        Me.chDuracion.Name = "chDuracion"
        Me.chDuracion.Size = New System.Drawing.Size(285, 17)
        Me.chDuracion.TabIndex = 114
        Me.chDuracion.Text = "Plazo de ejecución a partir de la fecha del presupuesto"
        Me.chDuracion.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtOtras)
        Me.GroupBox1.Controls.Add(Me.txtPeriodoDuracion)
        Me.GroupBox1.Controls.Add(Me.udDuracion)
        Me.GroupBox1.Controls.Add(Me.chCaducidad)
        Me.GroupBox1.Controls.Add(Me.chDuracion)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 78)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(610, 142)
        Me.GroupBox1.TabIndex = 115
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Especificaciones"
        '
        'txtOtras
        '
        Me.txtOtras.Location = New System.Drawing.Point(62, 72)
        Me.txtOtras.Multiline = True
        Me.txtOtras.Name = "txtOtras"
        Me.txtOtras.Size = New System.Drawing.Size(532, 53)
        Me.txtOtras.TabIndex = 117
        '
        'txtPeriodoDuracion
        '
        Me.txtPeriodoDuracion.FormattingEnabled = True
        Me.txtPeriodoDuracion.Items.AddRange(New Object() {"Meses", "Dias"})
        Me.txtPeriodoDuracion.Location = New System.Drawing.Point(274, 45)
        Me.txtPeriodoDuracion.Name = "txtPeriodoDuracion"
        Me.txtPeriodoDuracion.Size = New System.Drawing.Size(78, 21)
        Me.txtPeriodoDuracion.TabIndex = 116
        Me.txtPeriodoDuracion.Visible = False
        '
        'udDuracion
        '
        Me.udDuracion.Location = New System.Drawing.Point(231, 46)
        Me.udDuracion.Name = "udDuracion"
        Me.udDuracion.Size = New System.Drawing.Size(40, 20)
        Me.udDuracion.TabIndex = 115
        Me.udDuracion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udDuracion.Visible = False
        '
        'chCaducidad
        '
        Me.chCaducidad.AutoSize = True
        Me.chCaducidad.Location = New System.Drawing.Point(23, 47)
        Me.chCaducidad.Name = "chCaducidad"
        Me.chCaducidad.Size = New System.Drawing.Size(202, 17)
        Me.chCaducidad.TabIndex = 114
        Me.chCaducidad.Text = "Fecha de caducidad del presupuesto"
        Me.chCaducidad.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Otras:"
        '
        'bgwPresupuesto
        '
        Me.bgwPresupuesto.WorkerReportsProgress = True
        Me.bgwPresupuesto.WorkerSupportsCancellation = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(365, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 116
        Me.Label2.Text = "Margen de benecifio %:"
        '
        'txtMargenBeneficio
        '
        Me.txtMargenBeneficio.Location = New System.Drawing.Point(488, 9)
        Me.txtMargenBeneficio.Name = "txtMargenBeneficio"
        Me.txtMargenBeneficio.Size = New System.Drawing.Size(100, 20)
        Me.txtMargenBeneficio.TabIndex = 117
        Me.txtMargenBeneficio.Text = "50,00"
        Me.txtMargenBeneficio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.txtMargenBeneficio)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(7, 229)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(611, 37)
        Me.Panel1.TabIndex = 118
        '
        'frmProyectoPresupuesto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(624, 292)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbIdProyecto)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbIdClienteLocal)
        Me.Controls.Add(Me.gb4)
        Me.Controls.Add(Me.btnBuscarCliente)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtNombreCliente)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmProyectoPresupuesto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Estudio a Presupuesto"
        Me.gb4.ResumeLayout(False)
        Me.gb4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.udDuracion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtNombreCliente As System.Windows.Forms.TextBox
    Friend WithEvents gb4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbIdClienteLocal As System.Windows.Forms.Label
    Friend WithEvents lbIdProyecto As System.Windows.Forms.Label
    Friend WithEvents chDuracion As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPeriodoDuracion As System.Windows.Forms.ComboBox
    Friend WithEvents udDuracion As System.Windows.Forms.NumericUpDown
    Friend WithEvents chCaducidad As System.Windows.Forms.CheckBox
    Friend WithEvents txtOtras As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bgwPresupuesto As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMargenBeneficio As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
