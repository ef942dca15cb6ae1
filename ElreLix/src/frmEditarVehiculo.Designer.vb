<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarVehiculo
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
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtMarca = New System.Windows.Forms.TextBox
        Me.txtModelo = New System.Windows.Forms.TextBox
        Me.txtTipo = New System.Windows.Forms.ComboBox
        Me.txtCombustible = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtKilometros = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTipoMotor = New System.Windows.Forms.TextBox
        Me.txtColor = New System.Windows.Forms.TextBox
        Me.txtFechaFabricacion = New System.Windows.Forms.TextBox
        Me.txtFechaCompra = New System.Windows.Forms.TextBox
        Me.txtMatriculacion = New System.Windows.Forms.TextBox
        Me.txtPotencia = New System.Windows.Forms.TextBox
        Me.txtCilindrada = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPaisFabricacion = New System.Windows.Forms.TextBox
        Me.txtBastidor = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtMatricula = New System.Windows.Forms.TextBox
        Me.lbFila = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(7, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(619, 16)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Editar Vehiculo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtMarca)
        Me.GroupBox1.Controls.Add(Me.txtModelo)
        Me.GroupBox1.Controls.Add(Me.txtTipo)
        Me.GroupBox1.Controls.Add(Me.txtCombustible)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtKilometros)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtTipoMotor)
        Me.GroupBox1.Controls.Add(Me.txtColor)
        Me.GroupBox1.Controls.Add(Me.txtFechaFabricacion)
        Me.GroupBox1.Controls.Add(Me.txtFechaCompra)
        Me.GroupBox1.Controls.Add(Me.txtMatriculacion)
        Me.GroupBox1.Controls.Add(Me.txtPotencia)
        Me.GroupBox1.Controls.Add(Me.txtCilindrada)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtPaisFabricacion)
        Me.GroupBox1.Controls.Add(Me.txtBastidor)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtMatricula)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(618, 190)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        '
        'txtMarca
        '
        Me.txtMarca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtMarca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtMarca.Location = New System.Drawing.Point(6, 72)
        Me.txtMarca.Name = "txtMarca"
        Me.txtMarca.Size = New System.Drawing.Size(279, 20)
        Me.txtMarca.TabIndex = 3
        '
        'txtModelo
        '
        Me.txtModelo.Location = New System.Drawing.Point(291, 72)
        Me.txtModelo.Name = "txtModelo"
        Me.txtModelo.Size = New System.Drawing.Size(320, 20)
        Me.txtModelo.TabIndex = 4
        '
        'txtTipo
        '
        Me.txtTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo.FormattingEnabled = True
        Me.txtTipo.ItemHeight = 13
        Me.txtTipo.Items.AddRange(New Object() {"TURISMO", "TODOTERRENO", "CUADRICICLO LIGERO", "CICLOMOTOR", "MOTOCICLETA"})
        Me.txtTipo.Location = New System.Drawing.Point(450, 34)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(161, 21)
        Me.txtTipo.TabIndex = 2
        '
        'txtCombustible
        '
        Me.txtCombustible.FormattingEnabled = True
        Me.txtCombustible.ItemHeight = 13
        Me.txtCombustible.Items.AddRange(New Object() {"DIESEL", "GASOLINA", "ELECTRICIDAD", "HIBRIDO"})
        Me.txtCombustible.Location = New System.Drawing.Point(168, 112)
        Me.txtCombustible.Name = "txtCombustible"
        Me.txtCombustible.Size = New System.Drawing.Size(128, 21)
        Me.txtCombustible.TabIndex = 8
        Me.txtCombustible.Text = "DIESEL"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(447, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Tipo:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(168, 97)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Combustible:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(149, 136)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Kilometros:"
        '
        'txtKilometros
        '
        Me.txtKilometros.Location = New System.Drawing.Point(152, 152)
        Me.txtKilometros.Name = "txtKilometros"
        Me.txtKilometros.Size = New System.Drawing.Size(81, 20)
        Me.txtKilometros.TabIndex = 10
        Me.txtKilometros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(299, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 13)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Tipo de motor:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 135)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Color:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(236, 136)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 13)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "F. fabricación:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(528, 96)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 13)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "F. compra:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(442, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "F. matriculación:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(84, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Potencia:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Cilindrada"
        '
        'txtTipoMotor
        '
        Me.txtTipoMotor.Location = New System.Drawing.Point(302, 112)
        Me.txtTipoMotor.Name = "txtTipoMotor"
        Me.txtTipoMotor.Size = New System.Drawing.Size(137, 20)
        Me.txtTipoMotor.TabIndex = 9
        '
        'txtColor
        '
        Me.txtColor.Location = New System.Drawing.Point(9, 151)
        Me.txtColor.Name = "txtColor"
        Me.txtColor.Size = New System.Drawing.Size(137, 20)
        Me.txtColor.TabIndex = 9
        '
        'txtFechaFabricacion
        '
        Me.txtFechaFabricacion.Location = New System.Drawing.Point(239, 152)
        Me.txtFechaFabricacion.Name = "txtFechaFabricacion"
        Me.txtFechaFabricacion.Size = New System.Drawing.Size(81, 20)
        Me.txtFechaFabricacion.TabIndex = 7
        '
        'txtFechaCompra
        '
        Me.txtFechaCompra.Location = New System.Drawing.Point(531, 112)
        Me.txtFechaCompra.Name = "txtFechaCompra"
        Me.txtFechaCompra.Size = New System.Drawing.Size(81, 20)
        Me.txtFechaCompra.TabIndex = 7
        '
        'txtMatriculacion
        '
        Me.txtMatriculacion.Location = New System.Drawing.Point(445, 112)
        Me.txtMatriculacion.Name = "txtMatriculacion"
        Me.txtMatriculacion.Size = New System.Drawing.Size(81, 20)
        Me.txtMatriculacion.TabIndex = 7
        '
        'txtPotencia
        '
        Me.txtPotencia.Location = New System.Drawing.Point(87, 112)
        Me.txtPotencia.Name = "txtPotencia"
        Me.txtPotencia.Size = New System.Drawing.Size(75, 20)
        Me.txtPotencia.TabIndex = 6
        '
        'txtCilindrada
        '
        Me.txtCilindrada.Location = New System.Drawing.Point(6, 112)
        Me.txtCilindrada.Name = "txtCilindrada"
        Me.txtCilindrada.Size = New System.Drawing.Size(75, 20)
        Me.txtCilindrada.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(288, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Modelo:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Marca:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(323, 135)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Pais de fabricación:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(104, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Bastidor:"
        '
        'txtPaisFabricacion
        '
        Me.txtPaisFabricacion.Location = New System.Drawing.Point(326, 152)
        Me.txtPaisFabricacion.Name = "txtPaisFabricacion"
        Me.txtPaisFabricacion.Size = New System.Drawing.Size(285, 20)
        Me.txtPaisFabricacion.TabIndex = 11
        '
        'txtBastidor
        '
        Me.txtBastidor.Location = New System.Drawing.Point(107, 34)
        Me.txtBastidor.Name = "txtBastidor"
        Me.txtBastidor.Size = New System.Drawing.Size(190, 20)
        Me.txtBastidor.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Matricula:"
        '
        'txtMatricula
        '
        Me.txtMatricula.Location = New System.Drawing.Point(6, 33)
        Me.txtMatricula.Name = "txtMatricula"
        Me.txtMatricula.Size = New System.Drawing.Size(95, 20)
        Me.txtMatricula.TabIndex = 0
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(472, 7)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(39, 16)
        Me.lbFila.TabIndex = 35
        Me.lbFila.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(601, 191)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 59
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'frmEditarVehiculo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(632, 222)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbFila)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarVehiculo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Vehiculo"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMarca As System.Windows.Forms.TextBox
    Friend WithEvents txtModelo As System.Windows.Forms.TextBox
    Friend WithEvents txtTipo As System.Windows.Forms.ComboBox
    Friend WithEvents txtCombustible As System.Windows.Forms.ComboBox
    Friend WithEvents lbFila As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtKilometros As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtColor As System.Windows.Forms.TextBox
    Friend WithEvents txtMatriculacion As System.Windows.Forms.TextBox
    Friend WithEvents txtPotencia As System.Windows.Forms.TextBox
    Friend WithEvents txtCilindrada As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPaisFabricacion As System.Windows.Forms.TextBox
    Friend WithEvents txtBastidor As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMatricula As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTipoMotor As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFechaFabricacion As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaCompra As System.Windows.Forms.TextBox
End Class
