<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoIvas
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
        Me.lbId = New System.Windows.Forms.Label()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtReSuperreducido = New System.Windows.Forms.TextBox()
        Me.txtIvaSuperreducido = New System.Windows.Forms.TextBox()
        Me.txtReReducido = New System.Windows.Forms.TextBox()
        Me.txtIvaReducido = New System.Windows.Forms.TextBox()
        Me.txtReNormal = New System.Windows.Forms.TextBox()
        Me.txtIvaNormal = New System.Windows.Forms.TextBox()
        Me.txtFechaDesde = New System.Windows.Forms.TextBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.btnAñadir = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout
        Me.pnEditarPartida.SuspendLayout
        Me.SuspendLayout
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pnEditarPartida)
        Me.GroupBox2.Controls.Add(Me.lvListado)
        Me.GroupBox2.Controls.Add(Me.btnEliminar)
        Me.GroupBox2.Controls.Add(Me.btnAñadir)
        Me.GroupBox2.Controls.Add(Me.btnModificar)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(599, 292)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = false
        '
        'pnEditarPartida
        '
        Me.pnEditarPartida.Controls.Add(Me.lbId)
        Me.pnEditarPartida.Controls.Add(Me.btnCancelar)
        Me.pnEditarPartida.Controls.Add(Me.btnAceptar)
        Me.pnEditarPartida.Controls.Add(Me.Label6)
        Me.pnEditarPartida.Controls.Add(Me.Label5)
        Me.pnEditarPartida.Controls.Add(Me.Label4)
        Me.pnEditarPartida.Controls.Add(Me.Label3)
        Me.pnEditarPartida.Controls.Add(Me.Label2)
        Me.pnEditarPartida.Controls.Add(Me.Label1)
        Me.pnEditarPartida.Controls.Add(Me.Label12)
        Me.pnEditarPartida.Controls.Add(Me.txtReSuperreducido)
        Me.pnEditarPartida.Controls.Add(Me.txtIvaSuperreducido)
        Me.pnEditarPartida.Controls.Add(Me.txtReReducido)
        Me.pnEditarPartida.Controls.Add(Me.txtIvaReducido)
        Me.pnEditarPartida.Controls.Add(Me.txtReNormal)
        Me.pnEditarPartida.Controls.Add(Me.txtIvaNormal)
        Me.pnEditarPartida.Controls.Add(Me.txtFechaDesde)
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 149)
        Me.pnEditarPartida.Name = "pnEditarPartida"
        Me.pnEditarPartida.Size = New System.Drawing.Size(599, 55)
        Me.pnEditarPartida.TabIndex = 22
        Me.pnEditarPartida.TabStop = false
        Me.pnEditarPartida.Visible = false
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(548, 11)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(39, 13)
        Me.lbId.TabIndex = 17
        Me.lbId.Visible = false
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelar.Location = New System.Drawing.Point(570, 27)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelar.TabIndex = 8
        Me.btnCancelar.UseVisualStyleBackColor = false
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(547, 27)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptar.TabIndex = 7
        Me.btnAceptar.UseVisualStyleBackColor = false
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(472, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "R.E. superr."
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(396, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "I.V.A. superr."
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(320, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "R.E. reduc."
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(244, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "I.V.A. reduc."
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(168, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "R.E. normal"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(92, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "I.V.A. normal"
        '
        'Label12
        '
        Me.Label12.AutoSize = true
        Me.Label12.Location = New System.Drawing.Point(6, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Fecha desde"
        '
        'txtReSuperreducido
        '
        Me.txtReSuperreducido.Location = New System.Drawing.Point(473, 29)
        Me.txtReSuperreducido.Name = "txtReSuperreducido"
        Me.txtReSuperreducido.Size = New System.Drawing.Size(70, 20)
        Me.txtReSuperreducido.TabIndex = 6
        Me.txtReSuperreducido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIvaSuperreducido
        '
        Me.txtIvaSuperreducido.Location = New System.Drawing.Point(397, 29)
        Me.txtIvaSuperreducido.Name = "txtIvaSuperreducido"
        Me.txtIvaSuperreducido.Size = New System.Drawing.Size(70, 20)
        Me.txtIvaSuperreducido.TabIndex = 5
        Me.txtIvaSuperreducido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReReducido
        '
        Me.txtReReducido.Location = New System.Drawing.Point(321, 29)
        Me.txtReReducido.Name = "txtReReducido"
        Me.txtReReducido.Size = New System.Drawing.Size(70, 20)
        Me.txtReReducido.TabIndex = 4
        Me.txtReReducido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIvaReducido
        '
        Me.txtIvaReducido.Location = New System.Drawing.Point(245, 29)
        Me.txtIvaReducido.Name = "txtIvaReducido"
        Me.txtIvaReducido.Size = New System.Drawing.Size(70, 20)
        Me.txtIvaReducido.TabIndex = 3
        Me.txtIvaReducido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReNormal
        '
        Me.txtReNormal.Location = New System.Drawing.Point(169, 29)
        Me.txtReNormal.Name = "txtReNormal"
        Me.txtReNormal.Size = New System.Drawing.Size(70, 20)
        Me.txtReNormal.TabIndex = 2
        Me.txtReNormal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtIvaNormal
        '
        Me.txtIvaNormal.Location = New System.Drawing.Point(93, 29)
        Me.txtIvaNormal.Name = "txtIvaNormal"
        Me.txtIvaNormal.Size = New System.Drawing.Size(70, 20)
        Me.txtIvaNormal.TabIndex = 1
        Me.txtIvaNormal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFechaDesde
        '
        Me.txtFechaDesde.Location = New System.Drawing.Point(7, 29)
        Me.txtFechaDesde.Name = "txtFechaDesde"
        Me.txtFechaDesde.Size = New System.Drawing.Size(80, 20)
        Me.txtFechaDesde.TabIndex = 0
        Me.txtFechaDesde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader11, Me.ColumnHeader9, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader4})
        Me.lvListado.FullRowSelect = true
        Me.lvListado.GridLines = true
        Me.lvListado.HideSelection = false
        Me.lvListado.Location = New System.Drawing.Point(0, 41)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(582, 237)
        Me.lvListado.TabIndex = 11
        Me.lvListado.UseCompatibleStateImageBehavior = false
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "F. desde"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "I.V.A. normal"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "R.E. normal"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader11.Width = 80
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "I.V.A. reducid."
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 80
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "R.E. reducido"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader13.Width = 80
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "I.V.A. superr."
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader14.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "R.E. superred."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 80
        '
        'btnEliminar
        '
        Me.btnEliminar.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminar.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminar.Location = New System.Drawing.Point(518, 12)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminar.TabIndex = 2
        Me.btnEliminar.UseVisualStyleBackColor = false
        '
        'btnAñadir
        '
        Me.btnAñadir.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadir.Image = My.Resources.Resources.list_add_5
        Me.btnAñadir.Location = New System.Drawing.Point(564, 12)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadir.TabIndex = 0
        Me.btnAñadir.UseVisualStyleBackColor = false
        '
        'btnModificar
        '
        Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificar.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificar.Location = New System.Drawing.Point(541, 12)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(23, 23)
        Me.btnModificar.TabIndex = 1
        Me.btnModificar.UseVisualStyleBackColor = false
        '
        'frmListadoIvas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(615, 303)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmListadoIvas"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupBox2.ResumeLayout(false)
        Me.pnEditarPartida.ResumeLayout(false)
        Me.pnEditarPartida.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents pnEditarPartida As System.Windows.Forms.GroupBox
    Friend WithEvents lbId As System.Windows.Forms.Label
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtReSuperreducido As System.Windows.Forms.TextBox
    Friend WithEvents txtIvaSuperreducido As System.Windows.Forms.TextBox
    Friend WithEvents txtReReducido As System.Windows.Forms.TextBox
    Friend WithEvents txtIvaReducido As System.Windows.Forms.TextBox
    Friend WithEvents txtReNormal As System.Windows.Forms.TextBox
    Friend WithEvents txtIvaNormal As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaDesde As System.Windows.Forms.TextBox
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents btnAñadir As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
End Class
