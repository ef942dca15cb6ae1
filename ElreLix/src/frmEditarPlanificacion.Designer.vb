<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarPlanificacion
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbDia = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnBuscarUsuario = New System.Windows.Forms.Button()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.txtRuta = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lbIdUsuario = New System.Windows.Forms.Label()
        Me.lbIdRuta = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Trabajador"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(206, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Dia"
        '
        'cbDia
        '
        Me.cbDia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDia.FormattingEnabled = True
        Me.cbDia.Location = New System.Drawing.Point(209, 30)
        Me.cbDia.Name = "cbDia"
        Me.cbDia.Size = New System.Drawing.Size(125, 21)
        Me.cbDia.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(338, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Ruta"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(583, 30)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 52
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'btnBuscarUsuario
        '
        Me.btnBuscarUsuario.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarUsuario.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarUsuario.Location = New System.Drawing.Point(183, 29)
        Me.btnBuscarUsuario.Name = "btnBuscarUsuario"
        Me.btnBuscarUsuario.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarUsuario.TabIndex = 54
        Me.btnBuscarUsuario.UseVisualStyleBackColor = False
        '
        'txtUsuario
        '
        Me.txtUsuario.BackColor = System.Drawing.Color.White
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Location = New System.Drawing.Point(12, 30)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(170, 20)
        Me.txtUsuario.TabIndex = 53
        '
        'txtRuta
        '
        Me.txtRuta.BackColor = System.Drawing.Color.White
        Me.txtRuta.Enabled = False
        Me.txtRuta.Location = New System.Drawing.Point(340, 30)
        Me.txtRuta.Name = "txtRuta"
        Me.txtRuta.Size = New System.Drawing.Size(200, 20)
        Me.txtRuta.TabIndex = 53
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Image = My.Resources.Resources.edit_find_51
        Me.Button1.Location = New System.Drawing.Point(541, 29)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(20, 20)
        Me.Button1.TabIndex = 54
        Me.Button1.UseVisualStyleBackColor = False
        '
        'lbIdUsuario
        '
        Me.lbIdUsuario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdUsuario.Location = New System.Drawing.Point(55, 11)
        Me.lbIdUsuario.Name = "lbIdUsuario"
        Me.lbIdUsuario.Size = New System.Drawing.Size(24, 15)
        Me.lbIdUsuario.TabIndex = 55
        Me.lbIdUsuario.Visible = False
        '
        'lbIdRuta
        '
        Me.lbIdRuta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdRuta.Location = New System.Drawing.Point(374, 9)
        Me.lbIdRuta.Name = "lbIdRuta"
        Me.lbIdRuta.Size = New System.Drawing.Size(24, 15)
        Me.lbIdRuta.TabIndex = 55
        Me.lbIdRuta.Visible = False
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(265, 0)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(24, 15)
        Me.lbId.TabIndex = 55
        Me.lbId.Visible = False
        '
        'frmEditarPlanificacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(621, 72)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.lbIdRuta)
        Me.Controls.Add(Me.lbIdUsuario)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnBuscarUsuario)
        Me.Controls.Add(Me.txtRuta)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbDia)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarPlanificacion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Planificacion"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cbDia As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnBuscarUsuario As Button
    Friend WithEvents txtUsuario As TextBox
    Friend WithEvents txtRuta As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents lbIdUsuario As Label
    Friend WithEvents lbIdRuta As Label
    Friend WithEvents lbId As Label
End Class
