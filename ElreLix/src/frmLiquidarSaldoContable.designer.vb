<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLiquidarSaldoContable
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
        Me.lbIdSubCuentaContrapartida = New System.Windows.Forms.Label()
        Me.btnBuscarCuentaDestino = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescripcionCuenta = New System.Windows.Forms.TextBox()
        Me.txtSubCuenta = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.txtImporte = New System.Windows.Forms.TextBox()
        Me.lbIdCuenta = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.lbIdActividad = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(615, 115)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbIdSubCuentaContrapartida
        '
        Me.lbIdSubCuentaContrapartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubCuentaContrapartida.Location = New System.Drawing.Point(12, 20)
        Me.lbIdSubCuentaContrapartida.Name = "lbIdSubCuentaContrapartida"
        Me.lbIdSubCuentaContrapartida.Size = New System.Drawing.Size(27, 15)
        Me.lbIdSubCuentaContrapartida.TabIndex = 26
        Me.lbIdSubCuentaContrapartida.Visible = False
        '
        'btnBuscarCuentaDestino
        '
        Me.btnBuscarCuentaDestino.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCuentaDestino.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCuentaDestino.Location = New System.Drawing.Point(607, 16)
        Me.btnBuscarCuentaDestino.Name = "btnBuscarCuentaDestino"
        Me.btnBuscarCuentaDestino.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarCuentaDestino.TabIndex = 30
        Me.btnBuscarCuentaDestino.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(43, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Subcuenta:"
        '
        'txtDescripcionCuenta
        '
        Me.txtDescripcionCuenta.Enabled = False
        Me.txtDescripcionCuenta.Location = New System.Drawing.Point(195, 17)
        Me.txtDescripcionCuenta.Name = "txtDescripcionCuenta"
        Me.txtDescripcionCuenta.Size = New System.Drawing.Size(416, 20)
        Me.txtDescripcionCuenta.TabIndex = 28
        '
        'txtSubCuenta
        '
        Me.txtSubCuenta.Location = New System.Drawing.Point(111, 17)
        Me.txtSubCuenta.Name = "txtSubCuenta"
        Me.txtSubCuenta.Size = New System.Drawing.Size(83, 20)
        Me.txtSubCuenta.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(19, -75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(581, 16)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Traspasar a cuenta"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(6, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(636, 16)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "Liquidar"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "Concepto/Importe:"
        '
        'txtConcepto
        '
        Me.txtConcepto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtConcepto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtConcepto.Location = New System.Drawing.Point(111, 46)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(421, 20)
        Me.txtConcepto.TabIndex = 1
        Me.txtConcepto.Text = "Liquidación de saldos"
        '
        'txtImporte
        '
        Me.txtImporte.Location = New System.Drawing.Point(538, 46)
        Me.txtImporte.Name = "txtImporte"
        Me.txtImporte.Size = New System.Drawing.Size(89, 20)
        Me.txtImporte.TabIndex = 2
        Me.txtImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbIdCuenta
        '
        Me.lbIdCuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdCuenta.Location = New System.Drawing.Point(497, 7)
        Me.lbIdCuenta.Name = "lbIdCuenta"
        Me.lbIdCuenta.Size = New System.Drawing.Size(27, 15)
        Me.lbIdCuenta.TabIndex = 26
        Me.lbIdCuenta.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtImporte)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtConcepto)
        Me.GroupBox1.Controls.Add(Me.lbIdSubCuentaContrapartida)
        Me.GroupBox1.Controls.Add(Me.btnBuscarCuentaDestino)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtDescripcionCuenta)
        Me.GroupBox1.Controls.Add(Me.txtSubCuenta)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 46)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(636, 74)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(534, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(574, 26)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 1
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(608, 29)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 68
        '
        'lbIdActividad
        '
        Me.lbIdActividad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdActividad.Location = New System.Drawing.Point(6, 7)
        Me.lbIdActividad.Name = "lbIdActividad"
        Me.lbIdActividad.Size = New System.Drawing.Size(27, 15)
        Me.lbIdActividad.TabIndex = 26
        Me.lbIdActividad.Visible = False
        '
        'frmLiquidarSaldoContable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(648, 145)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.lbejercicio)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbIdActividad)
        Me.Controls.Add(Me.lbIdCuenta)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLiquidarSaldoContable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liquidar Saldo"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents lbIdSubCuentaContrapartida As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCuentaDestino As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcionCuenta As System.Windows.Forms.TextBox
    Friend WithEvents txtSubCuenta As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents txtImporte As System.Windows.Forms.TextBox
    Friend WithEvents lbIdCuenta As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbejercicio As System.Windows.Forms.Label
    Friend WithEvents lbIdActividad As System.Windows.Forms.Label
End Class
