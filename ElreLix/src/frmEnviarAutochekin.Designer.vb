<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnviarAutochekin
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
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.lbTitular = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCopiar = New System.Windows.Forms.Button()
        Me.chEmail = New System.Windows.Forms.CheckBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.ChWhatsapp = New System.Windows.Forms.CheckBox()
        Me.txtWhatsapp = New System.Windows.Forms.TextBox()
        Me.lbIdReserva = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnEnviar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtUrl
        '
        Me.txtUrl.Location = New System.Drawing.Point(75, 60)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.ReadOnly = True
        Me.txtUrl.Size = New System.Drawing.Size(573, 20)
        Me.txtUrl.TabIndex = 0
        '
        'lbTitular
        '
        Me.lbTitular.BackColor = System.Drawing.Color.Green
        Me.lbTitular.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitular.ForeColor = System.Drawing.Color.White
        Me.lbTitular.Location = New System.Drawing.Point(6, 6)
        Me.lbTitular.Name = "lbTitular"
        Me.lbTitular.Size = New System.Drawing.Size(672, 18)
        Me.lbTitular.TabIndex = 98
        Me.lbTitular.Text = "Solicitud Autocheking"
        Me.lbTitular.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Titular del contrato:"
        '
        'btnCopiar
        '
        Me.btnCopiar.Image = My.Resources.Resources.edit_copy_6
        Me.btnCopiar.Location = New System.Drawing.Point(650, 55)
        Me.btnCopiar.Name = "btnCopiar"
        Me.btnCopiar.Size = New System.Drawing.Size(28, 28)
        Me.btnCopiar.TabIndex = 100
        Me.btnCopiar.UseVisualStyleBackColor = True
        '
        'chEmail
        '
        Me.chEmail.AutoSize = True
        Me.chEmail.Location = New System.Drawing.Point(75, 94)
        Me.chEmail.Name = "chEmail"
        Me.chEmail.Size = New System.Drawing.Size(54, 17)
        Me.chEmail.TabIndex = 101
        Me.chEmail.Text = "Email:"
        Me.chEmail.UseVisualStyleBackColor = True
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(161, 92)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(517, 20)
        Me.txtEmail.TabIndex = 102
        Me.txtEmail.Visible = False
        '
        'ChWhatsapp
        '
        Me.ChWhatsapp.AutoSize = True
        Me.ChWhatsapp.Location = New System.Drawing.Point(75, 120)
        Me.ChWhatsapp.Name = "ChWhatsapp"
        Me.ChWhatsapp.Size = New System.Drawing.Size(78, 17)
        Me.ChWhatsapp.TabIndex = 101
        Me.ChWhatsapp.Text = "Whatsapp:"
        Me.ChWhatsapp.UseVisualStyleBackColor = True
        '
        'txtWhatsapp
        '
        Me.txtWhatsapp.Location = New System.Drawing.Point(161, 117)
        Me.txtWhatsapp.Name = "txtWhatsapp"
        Me.txtWhatsapp.Size = New System.Drawing.Size(92, 20)
        Me.txtWhatsapp.TabIndex = 102
        Me.txtWhatsapp.Visible = False
        '
        'lbIdReserva
        '
        Me.lbIdReserva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdReserva.Location = New System.Drawing.Point(9, 88)
        Me.lbIdReserva.Name = "lbIdReserva"
        Me.lbIdReserva.Size = New System.Drawing.Size(60, 23)
        Me.lbIdReserva.TabIndex = 104
        Me.lbIdReserva.Text = "0"
        Me.lbIdReserva.Visible = False
        '
        'lbCliente
        '
        Me.lbCliente.AutoSize = True
        Me.lbCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCliente.ForeColor = System.Drawing.Color.Blue
        Me.lbCliente.Location = New System.Drawing.Point(115, 28)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(142, 16)
        Me.lbCliente.TabIndex = 99
        Me.lbCliente.Text = "Titular del contrato:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(9, 47)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(668, 2)
        Me.Panel1.TabIndex = 105
        '
        'btnEnviar
        '
        Me.btnEnviar.BackColor = System.Drawing.SystemColors.Control
        Me.btnEnviar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnviar.ForeColor = System.Drawing.Color.Green
        Me.btnEnviar.Image = My.Resources.Resources.document_send
        Me.btnEnviar.Location = New System.Drawing.Point(604, 120)
        Me.btnEnviar.Name = "btnEnviar"
        Me.btnEnviar.Size = New System.Drawing.Size(74, 31)
        Me.btnEnviar.TabIndex = 103
        Me.btnEnviar.Text = "Enviar"
        Me.btnEnviar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEnviar.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "Enlace:"
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(329, 119)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(136, 18)
        Me.lbDestino.TabIndex = 104
        Me.lbDestino.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(568, 119)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(34, 31)
        Me.btnAceptar.TabIndex = 106
        Me.btnAceptar.UseVisualStyleBackColor = False
        Me.btnAceptar.Visible = False
        '
        'frmEnviarAutochekin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(683, 158)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.lbIdReserva)
        Me.Controls.Add(Me.btnEnviar)
        Me.Controls.Add(Me.txtWhatsapp)
        Me.Controls.Add(Me.ChWhatsapp)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.chEmail)
        Me.Controls.Add(Me.btnCopiar)
        Me.Controls.Add(Me.lbCliente)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbTitular)
        Me.Controls.Add(Me.txtUrl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEnviarAutochekin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Enviar solicitud Autochekin"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtUrl As TextBox
    Friend WithEvents lbTitular As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnCopiar As Button
    Friend WithEvents chEmail As CheckBox
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents ChWhatsapp As CheckBox
    Friend WithEvents txtWhatsapp As TextBox
    Friend WithEvents lbIdReserva As Label
    Friend WithEvents lbCliente As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnEnviar As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents lbDestino As Label
    Friend WithEvents btnAceptar As Button
End Class
