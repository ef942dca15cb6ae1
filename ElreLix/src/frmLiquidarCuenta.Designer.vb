<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLiquidarCuenta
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbIdSubCuentaContrapartida = New System.Windows.Forms.Label()
        Me.btnBuscarCuentaContrapartida = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescripcionCuentaContrapartida = New System.Windows.Forms.TextBox()
        Me.txtSubCuentaContrapartida = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.bgwSubcuentas = New System.ComponentModel.BackgroundWorker()
        Me.lbIdActividad = New System.Windows.Forms.Label()
        Me.lbEjercicio = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(687, 335)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 60
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbIdSubCuentaContrapartida)
        Me.GroupBox2.Controls.Add(Me.btnBuscarCuentaContrapartida)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtDescripcionCuentaContrapartida)
        Me.GroupBox2.Controls.Add(Me.txtSubCuentaContrapartida)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 300)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(706, 41)
        Me.GroupBox2.TabIndex = 59
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Contrapartida"
        '
        'lbIdSubCuentaContrapartida
        '
        Me.lbIdSubCuentaContrapartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubCuentaContrapartida.Location = New System.Drawing.Point(49, 2)
        Me.lbIdSubCuentaContrapartida.Name = "lbIdSubCuentaContrapartida"
        Me.lbIdSubCuentaContrapartida.Size = New System.Drawing.Size(27, 15)
        Me.lbIdSubCuentaContrapartida.TabIndex = 26
        Me.lbIdSubCuentaContrapartida.Visible = False
        '
        'btnBuscarCuentaContrapartida
        '
        Me.btnBuscarCuentaContrapartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCuentaContrapartida.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCuentaContrapartida.Location = New System.Drawing.Point(680, 14)
        Me.btnBuscarCuentaContrapartida.Name = "btnBuscarCuentaContrapartida"
        Me.btnBuscarCuentaContrapartida.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarCuentaContrapartida.TabIndex = 30
        Me.btnBuscarCuentaContrapartida.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Subcuenta"
        '
        'txtDescripcionCuentaContrapartida
        '
        Me.txtDescripcionCuentaContrapartida.Enabled = False
        Me.txtDescripcionCuentaContrapartida.Location = New System.Drawing.Point(166, 14)
        Me.txtDescripcionCuentaContrapartida.Name = "txtDescripcionCuentaContrapartida"
        Me.txtDescripcionCuentaContrapartida.Size = New System.Drawing.Size(517, 20)
        Me.txtDescripcionCuentaContrapartida.TabIndex = 28
        '
        'txtSubCuentaContrapartida
        '
        Me.txtSubCuentaContrapartida.Location = New System.Drawing.Point(82, 14)
        Me.txtSubCuentaContrapartida.Name = "txtSubCuentaContrapartida"
        Me.txtSubCuentaContrapartida.Size = New System.Drawing.Size(83, 20)
        Me.txtSubCuentaContrapartida.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lvListado)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 23)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(706, 276)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cuentas"
        '
        'lvListado
        '
        Me.lvListado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 19)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(689, 251)
        Me.lvListado.TabIndex = 56
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Cuenta"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Descripción"
        Me.ColumnHeader3.Width = 500
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Saldo"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 90
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(6, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(707, 16)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Liquidar cuentas"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bgwSubcuentas
        '
        Me.bgwSubcuentas.WorkerReportsProgress = True
        '
        'lbIdActividad
        '
        Me.lbIdActividad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdActividad.Location = New System.Drawing.Point(7, 347)
        Me.lbIdActividad.Name = "lbIdActividad"
        Me.lbIdActividad.Size = New System.Drawing.Size(27, 15)
        Me.lbIdActividad.TabIndex = 26
        Me.lbIdActividad.Visible = False
        '
        'lbEjercicio
        '
        Me.lbEjercicio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbEjercicio.Location = New System.Drawing.Point(40, 347)
        Me.lbEjercicio.Name = "lbEjercicio"
        Me.lbEjercicio.Size = New System.Drawing.Size(61, 15)
        Me.lbEjercicio.TabIndex = 26
        Me.lbEjercicio.Visible = False
        '
        'frmLiquidarCuenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(720, 367)
        Me.Controls.Add(Me.lbEjercicio)
        Me.Controls.Add(Me.lbIdActividad)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLiquidarCuenta"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liquidar Cuentas"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbIdSubCuentaContrapartida As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCuentaContrapartida As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcionCuentaContrapartida As System.Windows.Forms.TextBox
    Friend WithEvents txtSubCuentaContrapartida As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents bgwSubcuentas As System.ComponentModel.BackgroundWorker
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbIdActividad As System.Windows.Forms.Label
    Friend WithEvents lbEjercicio As System.Windows.Forms.Label
End Class
