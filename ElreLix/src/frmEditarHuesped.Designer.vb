<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarHuesped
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
        Me.lbId = New System.Windows.Forms.Label()
        Me.txtApellido1 = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnBuscarHuesped = New System.Windows.Forms.Button()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtApellido2 = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.txtTelefono2 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.chTitular = New System.Windows.Forms.CheckBox()
        Me.txtParentesco = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbTitular = New System.Windows.Forms.Label()
        Me.lbTipoDocumento = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(206, 5)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(27, 15)
        Me.lbId.TabIndex = 19
        Me.lbId.Visible = False
        '
        'txtApellido1
        '
        Me.txtApellido1.Location = New System.Drawing.Point(302, 47)
        Me.txtApellido1.Name = "txtApellido1"
        Me.txtApellido1.Size = New System.Drawing.Size(156, 20)
        Me.txtApellido1.TabIndex = 3
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(121, 47)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(175, 20)
        Me.txtNombre.TabIndex = 2
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(299, 31)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(53, 13)
        Me.Label27.TabIndex = 20
        Me.Label27.Text = "Apellido 1"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(124, 31)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 13)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Nombre:"
        '
        'btnBuscarHuesped
        '
        Me.btnBuscarHuesped.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarHuesped.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarHuesped.Location = New System.Drawing.Point(93, 47)
        Me.btnBuscarHuesped.Name = "btnBuscarHuesped"
        Me.btnBuscarHuesped.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarHuesped.TabIndex = 1
        Me.btnBuscarHuesped.UseVisualStyleBackColor = False
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(12, 48)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(83, 20)
        Me.txtCif.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(7, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "N.I.F./C.I.F.:"
        '
        'txtApellido2
        '
        Me.txtApellido2.Location = New System.Drawing.Point(464, 47)
        Me.txtApellido2.Name = "txtApellido2"
        Me.txtApellido2.Size = New System.Drawing.Size(156, 20)
        Me.txtApellido2.TabIndex = 4
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(593, 121)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 9
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'txtTelefono2
        '
        Me.txtTelefono2.Location = New System.Drawing.Point(106, 95)
        Me.txtTelefono2.MaxLength = 20
        Me.txtTelefono2.Name = "txtTelefono2"
        Me.txtTelefono2.Size = New System.Drawing.Size(88, 20)
        Me.txtTelefono2.TabIndex = 6
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(107, 79)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(61, 13)
        Me.Label16.TabIndex = 51
        Me.Label16.Text = "Telefono 2:"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(200, 95)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(258, 20)
        Me.txtEmail.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(203, 79)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "Email:"
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(12, 95)
        Me.txtTelefono.MaxLength = 20
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(88, 20)
        Me.txtTelefono.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Telefono 1:"
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(249, 127)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(27, 15)
        Me.lbFila.TabIndex = 19
        Me.lbFila.Visible = False
        '
        'chTitular
        '
        Me.chTitular.AutoSize = True
        Me.chTitular.Location = New System.Drawing.Point(15, 128)
        Me.chTitular.Name = "chTitular"
        Me.chTitular.Size = New System.Drawing.Size(114, 17)
        Me.chTitular.TabIndex = 8
        Me.chTitular.Text = "Titular del contrato"
        Me.chTitular.UseVisualStyleBackColor = True
        '
        'txtParentesco
        '
        Me.txtParentesco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtParentesco.FormattingEnabled = True
        Me.txtParentesco.Items.AddRange(New Object() {"", "Abuelo/a", "Bisabuelo/a", "Bisnieto/a", "Cuñado/a", "Cónyuge", "Hijo/a", "Hermano/a", "Nieto/a", "Padre o madre", "Sobrino/a", "Suegro/a", "Tío/a", "Yerno o nuera", "Tutor/a", "Otro"})
        Me.txtParentesco.Location = New System.Drawing.Point(464, 94)
        Me.txtParentesco.Name = "txtParentesco"
        Me.txtParentesco.Size = New System.Drawing.Size(156, 21)
        Me.txtParentesco.TabIndex = 52
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(461, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Apellido 2"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(464, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Parentesco:"
        '
        'lbTitular
        '
        Me.lbTitular.BackColor = System.Drawing.Color.Green
        Me.lbTitular.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitular.ForeColor = System.Drawing.Color.White
        Me.lbTitular.Location = New System.Drawing.Point(10, 5)
        Me.lbTitular.Name = "lbTitular"
        Me.lbTitular.Size = New System.Drawing.Size(609, 18)
        Me.lbTitular.TabIndex = 53
        Me.lbTitular.Text = "Huesped"
        Me.lbTitular.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbTipoDocumento
        '
        Me.lbTipoDocumento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoDocumento.Location = New System.Drawing.Point(13, 5)
        Me.lbTipoDocumento.Name = "lbTipoDocumento"
        Me.lbTipoDocumento.Size = New System.Drawing.Size(82, 15)
        Me.lbTipoDocumento.TabIndex = 19
        Me.lbTipoDocumento.Visible = False
        '
        'frmEditarHuesped
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(625, 154)
        Me.Controls.Add(Me.txtParentesco)
        Me.Controls.Add(Me.chTitular)
        Me.Controls.Add(Me.txtTelefono2)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtTelefono)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lbFila)
        Me.Controls.Add(Me.lbTipoDocumento)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.txtApellido2)
        Me.Controls.Add(Me.txtApellido1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.btnBuscarHuesped)
        Me.Controls.Add(Me.txtCif)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lbTitular)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarHuesped"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Datos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbId As System.Windows.Forms.Label
    Friend WithEvents txtApellido1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarHuesped As System.Windows.Forms.Button
    Friend WithEvents txtCif As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtApellido2 As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents txtTelefono2 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbFila As System.Windows.Forms.Label
    Friend WithEvents chTitular As System.Windows.Forms.CheckBox
    Friend WithEvents txtParentesco As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbTitular As System.Windows.Forms.Label
    Friend WithEvents lbTipoDocumento As System.Windows.Forms.Label
End Class
