<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTraspasarACuenta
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lvExtrato = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbCuentaOrigen = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbIdSubCuentaDestino = New System.Windows.Forms.Label()
        Me.btnBuscarCuentaDestino = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescripcionCuentaDestino = New System.Windows.Forms.TextBox()
        Me.txtSubCuentaDestino = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.bgwTraspaso = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(12, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(581, 16)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Traspasar a cuenta"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lvExtrato)
        Me.GroupBox1.Controls.Add(Me.lbCuentaOrigen)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(580, 276)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Origen"
        '
        'lvExtrato
        '
        Me.lvExtrato.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvExtrato.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader1, Me.ColumnHeader20, Me.ColumnHeader30, Me.ColumnHeader2})
        Me.lvExtrato.FullRowSelect = True
        Me.lvExtrato.GridLines = True
        Me.lvExtrato.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvExtrato.HideSelection = False
        Me.lvExtrato.Location = New System.Drawing.Point(6, 37)
        Me.lvExtrato.Name = "lvExtrato"
        Me.lvExtrato.Size = New System.Drawing.Size(569, 233)
        Me.lvExtrato.TabIndex = 68
        Me.lvExtrato.UseCompatibleStateImageBehavior = False
        Me.lvExtrato.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "id"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Fecha"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Concepto"
        Me.ColumnHeader20.Width = 290
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Debe"
        Me.ColumnHeader30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader30.Width = 90
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Haber"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 90
        '
        'lbCuentaOrigen
        '
        Me.lbCuentaOrigen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuentaOrigen.Location = New System.Drawing.Point(6, 16)
        Me.lbCuentaOrigen.Name = "lbCuentaOrigen"
        Me.lbCuentaOrigen.Size = New System.Drawing.Size(569, 18)
        Me.lbCuentaOrigen.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbIdSubCuentaDestino)
        Me.GroupBox2.Controls.Add(Me.btnBuscarCuentaDestino)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtDescripcionCuentaDestino)
        Me.GroupBox2.Controls.Add(Me.txtSubCuentaDestino)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 304)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(580, 41)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Destino"
        '
        'lbIdSubCuentaDestino
        '
        Me.lbIdSubCuentaDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubCuentaDestino.Location = New System.Drawing.Point(49, 2)
        Me.lbIdSubCuentaDestino.Name = "lbIdSubCuentaDestino"
        Me.lbIdSubCuentaDestino.Size = New System.Drawing.Size(27, 15)
        Me.lbIdSubCuentaDestino.TabIndex = 26
        Me.lbIdSubCuentaDestino.Visible = False
        '
        'btnBuscarCuentaDestino
        '
        Me.btnBuscarCuentaDestino.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCuentaDestino.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCuentaDestino.Location = New System.Drawing.Point(555, 13)
        Me.btnBuscarCuentaDestino.Name = "btnBuscarCuentaDestino"
        Me.btnBuscarCuentaDestino.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarCuentaDestino.TabIndex = 30
        Me.btnBuscarCuentaDestino.UseVisualStyleBackColor = False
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
        'txtDescripcionCuentaDestino
        '
        Me.txtDescripcionCuentaDestino.Enabled = False
        Me.txtDescripcionCuentaDestino.Location = New System.Drawing.Point(166, 14)
        Me.txtDescripcionCuentaDestino.Name = "txtDescripcionCuentaDestino"
        Me.txtDescripcionCuentaDestino.Size = New System.Drawing.Size(391, 20)
        Me.txtDescripcionCuentaDestino.TabIndex = 28
        '
        'txtSubCuentaDestino
        '
        Me.txtSubCuentaDestino.Location = New System.Drawing.Point(82, 14)
        Me.txtSubCuentaDestino.Name = "txtSubCuentaDestino"
        Me.txtSubCuentaDestino.Size = New System.Drawing.Size(83, 20)
        Me.txtSubCuentaDestino.TabIndex = 0
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(566, 343)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'bgwTraspaso
        '
        Me.bgwTraspaso.WorkerReportsProgress = True
        '
        'frmTraspasarACuenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(603, 373)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTraspasarACuenta"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Traspasar a Cuenta"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lbCuentaOrigen As Label
    Friend WithEvents lvExtrato As ListView
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader30 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents lbIdSubCuentaDestino As Label
    Friend WithEvents btnBuscarCuentaDestino As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDescripcionCuentaDestino As TextBox
    Friend WithEvents txtSubCuentaDestino As TextBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents bgwTraspaso As System.ComponentModel.BackgroundWorker
End Class
