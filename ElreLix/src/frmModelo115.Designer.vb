<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmModelo115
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtPeriodo = New System.Windows.Forms.TextBox()
        Me.txtEjercicio = New System.Windows.Forms.TextBox()
        Me.txtNombreEmpresa = New System.Windows.Forms.TextBox()
        Me.txtCifEmpresa = New System.Windows.Forms.TextBox()
        Me.txtVia = New System.Windows.Forms.TextBox()
        Me.txtDireccion = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtEsc = New System.Windows.Forms.TextBox()
        Me.txtPiso = New System.Windows.Forms.TextBox()
        Me.txtPuerta = New System.Windows.Forms.TextBox()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.txtMunicipio = New System.Windows.Forms.TextBox()
        Me.txtProvincia = New System.Windows.Forms.TextBox()
        Me.txtCp = New System.Windows.Forms.TextBox()
        Me.txtCasilla05 = New System.Windows.Forms.TextBox()
        Me.txtCasilla04 = New System.Windows.Forms.TextBox()
        Me.txtCasilla03 = New System.Windows.Forms.TextBox()
        Me.txtCasilla02 = New System.Windows.Forms.TextBox()
        Me.txtCasilla01 = New System.Windows.Forms.TextBox()
        Me.rbAdeudo = New System.Windows.Forms.RadioButton()
        Me.rbEfectivo = New System.Windows.Forms.RadioButton()
        Me.txtImporteIngreso = New System.Windows.Forms.TextBox()
        Me.cbComplementaria = New System.Windows.Forms.CheckBox()
        Me.txtJustificante = New System.Windows.Forms.TextBox()
        Me.txtIban = New System.Windows.Forms.TextBox()
        Me.btnCopiarIban = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Modelo115
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'txtPeriodo
        '
        Me.txtPeriodo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeriodo.Location = New System.Drawing.Point(735, 194)
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.Size = New System.Drawing.Size(34, 14)
        Me.txtPeriodo.TabIndex = 2
        '
        'txtEjercicio
        '
        Me.txtEjercicio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEjercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEjercicio.Location = New System.Drawing.Point(589, 194)
        Me.txtEjercicio.Name = "txtEjercicio"
        Me.txtEjercicio.Size = New System.Drawing.Size(67, 14)
        Me.txtEjercicio.TabIndex = 3
        '
        'txtNombreEmpresa
        '
        Me.txtNombreEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNombreEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombreEmpresa.Location = New System.Drawing.Point(347, 324)
        Me.txtNombreEmpresa.Name = "txtNombreEmpresa"
        Me.txtNombreEmpresa.Size = New System.Drawing.Size(435, 14)
        Me.txtNombreEmpresa.TabIndex = 4
        '
        'txtCifEmpresa
        '
        Me.txtCifEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCifEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCifEmpresa.Location = New System.Drawing.Point(114, 324)
        Me.txtCifEmpresa.Name = "txtCifEmpresa"
        Me.txtCifEmpresa.Size = New System.Drawing.Size(129, 14)
        Me.txtCifEmpresa.TabIndex = 5
        '
        'txtVia
        '
        Me.txtVia.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVia.Location = New System.Drawing.Point(83, 356)
        Me.txtVia.Name = "txtVia"
        Me.txtVia.Size = New System.Drawing.Size(69, 14)
        Me.txtVia.TabIndex = 5
        '
        'txtDireccion
        '
        Me.txtDireccion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDireccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDireccion.Location = New System.Drawing.Point(174, 356)
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(326, 14)
        Me.txtDireccion.TabIndex = 5
        '
        'txtNumero
        '
        Me.txtNumero.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumero.Location = New System.Drawing.Point(506, 356)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(55, 14)
        Me.txtNumero.TabIndex = 5
        '
        'txtEsc
        '
        Me.txtEsc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEsc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsc.Location = New System.Drawing.Point(567, 356)
        Me.txtEsc.Name = "txtEsc"
        Me.txtEsc.Size = New System.Drawing.Size(35, 14)
        Me.txtEsc.TabIndex = 5
        '
        'txtPiso
        '
        Me.txtPiso.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPiso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPiso.Location = New System.Drawing.Point(606, 356)
        Me.txtPiso.Name = "txtPiso"
        Me.txtPiso.Size = New System.Drawing.Size(36, 14)
        Me.txtPiso.TabIndex = 5
        '
        'txtPuerta
        '
        Me.txtPuerta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPuerta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuerta.Location = New System.Drawing.Point(645, 356)
        Me.txtPuerta.Name = "txtPuerta"
        Me.txtPuerta.Size = New System.Drawing.Size(36, 14)
        Me.txtPuerta.TabIndex = 5
        '
        'txtTelefono
        '
        Me.txtTelefono.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTelefono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelefono.Location = New System.Drawing.Point(685, 356)
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(97, 14)
        Me.txtTelefono.TabIndex = 5
        '
        'txtMunicipio
        '
        Me.txtMunicipio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMunicipio.Location = New System.Drawing.Point(83, 390)
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Size = New System.Drawing.Size(341, 14)
        Me.txtMunicipio.TabIndex = 5
        '
        'txtProvincia
        '
        Me.txtProvincia.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtProvincia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProvincia.Location = New System.Drawing.Point(433, 390)
        Me.txtProvincia.Name = "txtProvincia"
        Me.txtProvincia.Size = New System.Drawing.Size(248, 14)
        Me.txtProvincia.TabIndex = 5
        '
        'txtCp
        '
        Me.txtCp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCp.Location = New System.Drawing.Point(687, 390)
        Me.txtCp.Name = "txtCp"
        Me.txtCp.Size = New System.Drawing.Size(95, 14)
        Me.txtCp.TabIndex = 5
        '
        'txtCasilla05
        '
        Me.txtCasilla05.BackColor = System.Drawing.Color.White
        Me.txtCasilla05.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla05.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla05.Location = New System.Drawing.Point(661, 595)
        Me.txtCasilla05.Name = "txtCasilla05"
        Me.txtCasilla05.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla05.TabIndex = 7
        Me.txtCasilla05.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla04
        '
        Me.txtCasilla04.BackColor = System.Drawing.Color.White
        Me.txtCasilla04.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla04.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla04.Location = New System.Drawing.Point(663, 567)
        Me.txtCasilla04.Name = "txtCasilla04"
        Me.txtCasilla04.Size = New System.Drawing.Size(106, 14)
        Me.txtCasilla04.TabIndex = 8
        Me.txtCasilla04.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla03
        '
        Me.txtCasilla03.BackColor = System.Drawing.Color.White
        Me.txtCasilla03.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla03.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla03.Location = New System.Drawing.Point(661, 537)
        Me.txtCasilla03.Name = "txtCasilla03"
        Me.txtCasilla03.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla03.TabIndex = 9
        Me.txtCasilla03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla02
        '
        Me.txtCasilla02.BackColor = System.Drawing.Color.White
        Me.txtCasilla02.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla02.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla02.Location = New System.Drawing.Point(663, 507)
        Me.txtCasilla02.Name = "txtCasilla02"
        Me.txtCasilla02.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla02.TabIndex = 10
        Me.txtCasilla02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla01
        '
        Me.txtCasilla01.BackColor = System.Drawing.Color.White
        Me.txtCasilla01.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla01.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla01.Location = New System.Drawing.Point(702, 475)
        Me.txtCasilla01.Name = "txtCasilla01"
        Me.txtCasilla01.Size = New System.Drawing.Size(67, 14)
        Me.txtCasilla01.TabIndex = 11
        Me.txtCasilla01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rbAdeudo
        '
        Me.rbAdeudo.AutoSize = True
        Me.rbAdeudo.Location = New System.Drawing.Point(655, 746)
        Me.rbAdeudo.Name = "rbAdeudo"
        Me.rbAdeudo.Size = New System.Drawing.Size(14, 13)
        Me.rbAdeudo.TabIndex = 14
        Me.rbAdeudo.TabStop = True
        Me.rbAdeudo.UseVisualStyleBackColor = True
        '
        'rbEfectivo
        '
        Me.rbEfectivo.AutoSize = True
        Me.rbEfectivo.Location = New System.Drawing.Point(569, 746)
        Me.rbEfectivo.Name = "rbEfectivo"
        Me.rbEfectivo.Size = New System.Drawing.Size(14, 13)
        Me.rbEfectivo.TabIndex = 13
        Me.rbEfectivo.TabStop = True
        Me.rbEfectivo.UseVisualStyleBackColor = True
        '
        'txtImporteIngreso
        '
        Me.txtImporteIngreso.BackColor = System.Drawing.Color.White
        Me.txtImporteIngreso.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtImporteIngreso.Enabled = False
        Me.txtImporteIngreso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImporteIngreso.Location = New System.Drawing.Point(633, 804)
        Me.txtImporteIngreso.Name = "txtImporteIngreso"
        Me.txtImporteIngreso.Size = New System.Drawing.Size(128, 14)
        Me.txtImporteIngreso.TabIndex = 12
        Me.txtImporteIngreso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbComplementaria
        '
        Me.cbComplementaria.AutoSize = True
        Me.cbComplementaria.Location = New System.Drawing.Point(158, 715)
        Me.cbComplementaria.Name = "cbComplementaria"
        Me.cbComplementaria.Size = New System.Drawing.Size(15, 14)
        Me.cbComplementaria.TabIndex = 15
        Me.cbComplementaria.UseVisualStyleBackColor = True
        '
        'txtJustificante
        '
        Me.txtJustificante.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtJustificante.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJustificante.Location = New System.Drawing.Point(183, 777)
        Me.txtJustificante.Name = "txtJustificante"
        Me.txtJustificante.Size = New System.Drawing.Size(190, 14)
        Me.txtJustificante.TabIndex = 16
        Me.txtJustificante.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCopiarIban
        '
        Me.btnCopiarIban.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.btnCopiarIban.Location = New System.Drawing.Point(766, 877)
        Me.btnCopiarIban.Name = "btnCopiarIban"
        Me.btnCopiarIban.Size = New System.Drawing.Size(58, 20)
        Me.btnCopiarIban.TabStop = False
        Me.btnCopiarIban.Text = "Copiar"
        Me.btnCopiarIban.UseVisualStyleBackColor = True
        '
        'txtIban
        '
        Me.txtIban.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtIban.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIban.Location = New System.Drawing.Point(476, 880)
        Me.txtIban.Name = "txtIban"
        Me.txtIban.Size = New System.Drawing.Size(285, 14)
        Me.txtIban.TabIndex = 17
        Me.txtIban.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmModelo115
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(842, 590)
        Me.Controls.Add(Me.btnCopiarIban)
        Me.Controls.Add(Me.txtIban)
        Me.Controls.Add(Me.txtJustificante)
        Me.Controls.Add(Me.cbComplementaria)
        Me.Controls.Add(Me.rbAdeudo)
        Me.Controls.Add(Me.rbEfectivo)
        Me.Controls.Add(Me.txtImporteIngreso)
        Me.Controls.Add(Me.txtCasilla05)
        Me.Controls.Add(Me.txtCasilla04)
        Me.Controls.Add(Me.txtCasilla03)
        Me.Controls.Add(Me.txtCasilla02)
        Me.Controls.Add(Me.txtCasilla01)
        Me.Controls.Add(Me.txtNombreEmpresa)
        Me.Controls.Add(Me.txtCp)
        Me.Controls.Add(Me.txtProvincia)
        Me.Controls.Add(Me.txtMunicipio)
        Me.Controls.Add(Me.txtTelefono)
        Me.Controls.Add(Me.txtPuerta)
        Me.Controls.Add(Me.txtPiso)
        Me.Controls.Add(Me.txtEsc)
        Me.Controls.Add(Me.txtNumero)
        Me.Controls.Add(Me.txtDireccion)
        Me.Controls.Add(Me.txtVia)
        Me.Controls.Add(Me.txtCifEmpresa)
        Me.Controls.Add(Me.txtPeriodo)
        Me.Controls.Add(Me.txtEjercicio)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmModelo115"
        Me.Text = "Modelo 115"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtPeriodo As System.Windows.Forms.TextBox
    Friend WithEvents txtEjercicio As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents txtCifEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents txtVia As System.Windows.Forms.TextBox
    Friend WithEvents txtDireccion As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents txtEsc As System.Windows.Forms.TextBox
    Friend WithEvents txtPiso As System.Windows.Forms.TextBox
    Friend WithEvents txtPuerta As System.Windows.Forms.TextBox
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents txtMunicipio As System.Windows.Forms.TextBox
    Friend WithEvents txtProvincia As System.Windows.Forms.TextBox
    Friend WithEvents txtCp As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla05 As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla04 As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla03 As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla02 As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla01 As System.Windows.Forms.TextBox
    Friend WithEvents rbAdeudo As System.Windows.Forms.RadioButton
    Friend WithEvents rbEfectivo As System.Windows.Forms.RadioButton
    Friend WithEvents txtImporteIngreso As System.Windows.Forms.TextBox
    Friend WithEvents cbComplementaria As System.Windows.Forms.CheckBox
    Friend WithEvents txtJustificante As System.Windows.Forms.TextBox
    Friend WithEvents txtIban As System.Windows.Forms.TextBox
    Friend WithEvents btnCopiarIban As System.Windows.Forms.Button
End Class
