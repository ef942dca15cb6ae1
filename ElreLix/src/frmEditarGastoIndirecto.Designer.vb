<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarGastoIndirecto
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.chProrrateo = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUds = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPrecio = New System.Windows.Forms.TextBox()
        Me.btnBuscarTrajador = New System.Windows.Forms.Button()
        Me.lbIdSujeto = New System.Windows.Forms.Label()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAfeccion = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTipoGasto = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Fuchsia
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(806, 16)
        Me.Label2.TabIndex = 82
        Me.Label2.Text = "Gasto Indirecto"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(782, 65)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 8
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(175, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 109
        Me.Label1.Text = "Concepto:"
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(173, 42)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(316, 20)
        Me.txtConcepto.TabIndex = 1
        '
        'chProrrateo
        '
        Me.chProrrateo.AutoSize = True
        Me.chProrrateo.Checked = True
        Me.chProrrateo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chProrrateo.Location = New System.Drawing.Point(6, 73)
        Me.chProrrateo.Name = "chProrrateo"
        Me.chProrrateo.Size = New System.Drawing.Size(136, 17)
        Me.chProrrateo.TabIndex = 7
        Me.chProrrateo.Text = "Porrateo de cantidades"
        Me.chProrrateo.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(512, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 109
        Me.Label4.Text = "Uds:"
        '
        'txtUds
        '
        Me.txtUds.Location = New System.Drawing.Point(510, 42)
        Me.txtUds.Name = "txtUds"
        Me.txtUds.Size = New System.Drawing.Size(57, 20)
        Me.txtUds.TabIndex = 3
        Me.txtUds.Text = "1,00"
        Me.txtUds.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(575, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "Precio/mes:"
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(573, 42)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(84, 20)
        Me.txtPrecio.TabIndex = 4
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBuscarTrajador
        '
        Me.btnBuscarTrajador.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarTrajador.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarTrajador.Location = New System.Drawing.Point(484, 41)
        Me.btnBuscarTrajador.Name = "btnBuscarTrajador"
        Me.btnBuscarTrajador.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarTrajador.TabIndex = 2
        Me.btnBuscarTrajador.UseVisualStyleBackColor = False
        '
        'lbIdSujeto
        '
        Me.lbIdSujeto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSujeto.Location = New System.Drawing.Point(259, 70)
        Me.lbIdSujeto.Name = "lbIdSujeto"
        Me.lbIdSujeto.Size = New System.Drawing.Size(45, 17)
        Me.lbIdSujeto.TabIndex = 114
        Me.lbIdSujeto.Visible = False
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(202, 70)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(45, 17)
        Me.lbFila.TabIndex = 114
        Me.lbFila.Visible = False
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(663, 42)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(84, 20)
        Me.txtTotal.TabIndex = 5
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(663, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 109
        Me.Label5.Text = "Total:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(755, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 109
        Me.Label6.Text = "Afección %"
        '
        'txtAfeccion
        '
        Me.txtAfeccion.Location = New System.Drawing.Point(753, 42)
        Me.txtAfeccion.Name = "txtAfeccion"
        Me.txtAfeccion.Size = New System.Drawing.Size(56, 20)
        Me.txtAfeccion.TabIndex = 6
        Me.txtAfeccion.Text = "100,00"
        Me.txtAfeccion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 115
        Me.Label7.Text = "Tipod de gasto:"
        '
        'txtTipoGasto
        '
        Me.txtTipoGasto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtTipoGasto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtTipoGasto.Location = New System.Drawing.Point(6, 42)
        Me.txtTipoGasto.Name = "txtTipoGasto"
        Me.txtTipoGasto.Size = New System.Drawing.Size(161, 20)
        Me.txtTipoGasto.TabIndex = 0
        Me.txtTipoGasto.Text = "LABORAL"
        '
        'frmEditarGastoIndirecto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(816, 98)
        Me.Controls.Add(Me.txtTipoGasto)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lbFila)
        Me.Controls.Add(Me.lbIdSujeto)
        Me.Controls.Add(Me.btnBuscarTrajador)
        Me.Controls.Add(Me.chProrrateo)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.txtAfeccion)
        Me.Controls.Add(Me.txtPrecio)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUds)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtConcepto)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarGastoIndirecto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Gasto Indirecto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents chProrrateo As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUds As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarTrajador As System.Windows.Forms.Button
    Friend WithEvents lbIdSujeto As System.Windows.Forms.Label
    Friend WithEvents lbFila As System.Windows.Forms.Label
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAfeccion As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTipoGasto As System.Windows.Forms.TextBox
End Class
