<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarPieza
    Inherits System.Windows.Forms.Form

    'Descartar invalidaciones de formularios de Dispose para limpiar la lista de componentes.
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
        Me.gbMaterial = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.txtTotalPartida = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSubTotalPartida = New System.Windows.Forms.TextBox()
        Me.lbtipoIva = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtIva = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDto = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPrecio = New System.Windows.Forms.TextBox()
        Me.gbMaterial.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(504, 99)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(28, 28)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'gbMaterial
        '
        Me.gbMaterial.Controls.Add(Me.Label18)
        Me.gbMaterial.Controls.Add(Me.lbId)
        Me.gbMaterial.Controls.Add(Me.Label9)
        Me.gbMaterial.Controls.Add(Me.lbDestino)
        Me.gbMaterial.Controls.Add(Me.txtConcepto)
        Me.gbMaterial.Controls.Add(Me.txtTotalPartida)
        Me.gbMaterial.Controls.Add(Me.Label10)
        Me.gbMaterial.Controls.Add(Me.txtSubTotalPartida)
        Me.gbMaterial.Controls.Add(Me.lbtipoIva)
        Me.gbMaterial.Controls.Add(Me.Label5)
        Me.gbMaterial.Controls.Add(Me.txtIva)
        Me.gbMaterial.Controls.Add(Me.Label4)
        Me.gbMaterial.Controls.Add(Me.txtDto)
        Me.gbMaterial.Controls.Add(Me.Label2)
        Me.gbMaterial.Controls.Add(Me.txtPrecio)
        Me.gbMaterial.Location = New System.Drawing.Point(6, 3)
        Me.gbMaterial.Name = "gbMaterial"
        Me.gbMaterial.Size = New System.Drawing.Size(524, 113)
        Me.gbMaterial.TabIndex = 2
        Me.gbMaterial.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(435, 57)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(34, 13)
        Me.Label18.TabIndex = 63
        Me.Label18.Text = "Total:"
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(401, 0)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(31, 13)
        Me.lbId.TabIndex = 1
        Me.lbId.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(285, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 63
        Me.Label9.Text = "Subtotal:"
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(101, 6)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(98, 13)
        Me.lbDestino.TabIndex = 1
        Me.lbDestino.Visible = False
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(8, 29)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(507, 20)
        Me.txtConcepto.TabIndex = 1
        '
        'txtTotalPartida
        '
        Me.txtTotalPartida.Location = New System.Drawing.Point(438, 73)
        Me.txtTotalPartida.Name = "txtTotalPartida"
        Me.txtTotalPartida.ReadOnly = True
        Me.txtTotalPartida.Size = New System.Drawing.Size(77, 20)
        Me.txtTotalPartida.TabIndex = 6
        Me.txtTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(368, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "IVA:"
        '
        'txtSubTotalPartida
        '
        Me.txtSubTotalPartida.Location = New System.Drawing.Point(288, 73)
        Me.txtSubTotalPartida.Name = "txtSubTotalPartida"
        Me.txtSubTotalPartida.ReadOnly = True
        Me.txtSubTotalPartida.Size = New System.Drawing.Size(77, 20)
        Me.txtSubTotalPartida.TabIndex = 6
        Me.txtSubTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbtipoIva
        '
        Me.lbtipoIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIva.Location = New System.Drawing.Point(363, 102)
        Me.lbtipoIva.Name = "lbtipoIva"
        Me.lbtipoIva.Size = New System.Drawing.Size(69, 13)
        Me.lbtipoIva.TabIndex = 21
        Me.lbtipoIva.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(139, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Precio"
        '
        'txtIva
        '
        Me.txtIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIva.FormattingEnabled = True
        Me.txtIva.Location = New System.Drawing.Point(370, 73)
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(64, 21)
        Me.txtIva.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(225, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Dto"
        '
        'txtDto
        '
        Me.txtDto.Location = New System.Drawing.Point(225, 73)
        Me.txtDto.Name = "txtDto"
        Me.txtDto.Size = New System.Drawing.Size(57, 20)
        Me.txtDto.TabIndex = 5
        Me.txtDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Concepto"
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(142, 73)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(77, 20)
        Me.txtPrecio.TabIndex = 4
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmEditarPieza
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(537, 129)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gbMaterial)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarPieza"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pieza"
        Me.gbMaterial.ResumeLayout(False)
        Me.gbMaterial.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents gbMaterial As System.Windows.Forms.GroupBox
    Friend WithEvents lbId As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbDestino As System.Windows.Forms.Label
    Friend WithEvents txtTotalPartida As System.Windows.Forms.TextBox
    Friend WithEvents txtSubTotalPartida As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As System.Windows.Forms.TextBox
    Friend WithEvents txtDto As System.Windows.Forms.TextBox
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents txtIva As System.Windows.Forms.ComboBox
    Friend WithEvents lbtipoIva As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
