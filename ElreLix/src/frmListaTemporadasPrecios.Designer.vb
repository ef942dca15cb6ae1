<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaTemporadasPrecios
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
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbIdTemporada = New System.Windows.Forms.Label()
        Me.lvTipos = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnEditarTipo = New System.Windows.Forms.GroupBox()
        Me.btnCancelarPartida = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.btnEliminarTipo = New System.Windows.Forms.Button()
        Me.btnModificarTipo = New System.Windows.Forms.Button()
        Me.btnAñadirTipo = New System.Windows.Forms.Button()
        Me.lbIdTipo = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbTipo = New System.Windows.Forms.Label()
        Me.btnCopiarTemporadas = New System.Windows.Forms.Button()
        Me.btnEliminarTemporada = New System.Windows.Forms.Button()
        Me.btnModificarTemporada = New System.Windows.Forms.Button()
        Me.btnAñadirTemporada = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.pnEditarTipo.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvListado
        '
        Me.lvListado.AllowDrop = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 39)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(672, 211)
        Me.lvListado.TabIndex = 61
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Nombre"
        Me.ColumnHeader2.Width = 410
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Precio/persona"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "+ AD"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 50
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "+ MP"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 50
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "+ PC"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 50
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Blue
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(8, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(875, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Listado de temporadas y precios"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbIdTemporada
        '
        Me.lbIdTemporada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdTemporada.Location = New System.Drawing.Point(80, -2)
        Me.lbIdTemporada.Name = "lbIdTemporada"
        Me.lbIdTemporada.Size = New System.Drawing.Size(35, 16)
        Me.lbIdTemporada.TabIndex = 64
        Me.lbIdTemporada.Visible = False
        '
        'lvTipos
        '
        Me.lvTipos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lvTipos.FullRowSelect = True
        Me.lvTipos.GridLines = True
        Me.lvTipos.HideSelection = False
        Me.lvTipos.Location = New System.Drawing.Point(6, 41)
        Me.lvTipos.Name = "lvTipos"
        Me.lvTipos.Size = New System.Drawing.Size(171, 211)
        Me.lvTipos.TabIndex = 61
        Me.lvTipos.UseCompatibleStateImageBehavior = False
        Me.lvTipos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "id"
        Me.ColumnHeader9.Width = 0
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Tipo/Situacion"
        Me.ColumnHeader10.Width = 150
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pnEditarTipo)
        Me.GroupBox1.Controls.Add(Me.btnEliminarTipo)
        Me.GroupBox1.Controls.Add(Me.btnModificarTipo)
        Me.GroupBox1.Controls.Add(Me.btnAñadirTipo)
        Me.GroupBox1.Controls.Add(Me.lbIdTipo)
        Me.GroupBox1.Controls.Add(Me.lvTipos)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 22)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(182, 260)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        '
        'pnEditarTipo
        '
        Me.pnEditarTipo.Controls.Add(Me.btnCancelarPartida)
        Me.pnEditarTipo.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarTipo.Controls.Add(Me.Label14)
        Me.pnEditarTipo.Controls.Add(Me.txtTipo)
        Me.pnEditarTipo.Location = New System.Drawing.Point(0, 71)
        Me.pnEditarTipo.Name = "pnEditarTipo"
        Me.pnEditarTipo.Size = New System.Drawing.Size(182, 48)
        Me.pnEditarTipo.TabIndex = 67
        Me.pnEditarTipo.TabStop = False
        Me.pnEditarTipo.Visible = False
        '
        'btnCancelarPartida
        '
        Me.btnCancelarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPartida.Location = New System.Drawing.Point(152, 22)
        Me.btnCancelarPartida.Name = "btnCancelarPartida"
        Me.btnCancelarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarPartida.TabIndex = 16
        Me.btnCancelarPartida.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarPartida.Location = New System.Drawing.Point(129, 22)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarPartida.TabIndex = 15
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Tipo/Situación"
        '
        'txtTipo
        '
        Me.txtTipo.Location = New System.Drawing.Point(6, 24)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(121, 20)
        Me.txtTipo.TabIndex = 6
        '
        'btnEliminarTipo
        '
        Me.btnEliminarTipo.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarTipo.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarTipo.Location = New System.Drawing.Point(104, 13)
        Me.btnEliminarTipo.Name = "btnEliminarTipo"
        Me.btnEliminarTipo.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarTipo.TabIndex = 64
        Me.btnEliminarTipo.UseVisualStyleBackColor = False
        '
        'btnModificarTipo
        '
        Me.btnModificarTipo.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarTipo.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarTipo.Location = New System.Drawing.Point(129, 13)
        Me.btnModificarTipo.Name = "btnModificarTipo"
        Me.btnModificarTipo.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarTipo.TabIndex = 63
        Me.btnModificarTipo.UseVisualStyleBackColor = False
        '
        'btnAñadirTipo
        '
        Me.btnAñadirTipo.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirTipo.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirTipo.Location = New System.Drawing.Point(153, 13)
        Me.btnAñadirTipo.Name = "btnAñadirTipo"
        Me.btnAñadirTipo.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirTipo.TabIndex = 62
        Me.btnAñadirTipo.UseVisualStyleBackColor = False
        '
        'lbIdTipo
        '
        Me.lbIdTipo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdTipo.Location = New System.Drawing.Point(21, 13)
        Me.lbIdTipo.Name = "lbIdTipo"
        Me.lbIdTipo.Size = New System.Drawing.Size(35, 16)
        Me.lbIdTipo.TabIndex = 64
        Me.lbIdTipo.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbTipo)
        Me.GroupBox2.Controls.Add(Me.btnCopiarTemporadas)
        Me.GroupBox2.Controls.Add(Me.btnEliminarTemporada)
        Me.GroupBox2.Controls.Add(Me.lvListado)
        Me.GroupBox2.Controls.Add(Me.btnModificarTemporada)
        Me.GroupBox2.Controls.Add(Me.lbIdTemporada)
        Me.GroupBox2.Controls.Add(Me.btnAñadirTemporada)
        Me.GroupBox2.Location = New System.Drawing.Point(197, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(686, 258)
        Me.GroupBox2.TabIndex = 66
        Me.GroupBox2.TabStop = False
        '
        'lbTipo
        '
        Me.lbTipo.AutoSize = True
        Me.lbTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipo.ForeColor = System.Drawing.Color.Blue
        Me.lbTipo.Location = New System.Drawing.Point(6, 16)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(36, 13)
        Me.lbTipo.TabIndex = 65
        Me.lbTipo.Text = "TIPO"
        '
        'btnCopiarTemporadas
        '
        Me.btnCopiarTemporadas.BackColor = System.Drawing.SystemColors.Control
        Me.btnCopiarTemporadas.Image = My.Resources.Resources.media_optical_copy
        Me.btnCopiarTemporadas.Location = New System.Drawing.Point(0, 232)
        Me.btnCopiarTemporadas.Name = "btnCopiarTemporadas"
        Me.btnCopiarTemporadas.Size = New System.Drawing.Size(23, 23)
        Me.btnCopiarTemporadas.TabIndex = 64
        Me.btnCopiarTemporadas.UseVisualStyleBackColor = False
        '
        'btnEliminarTemporada
        '
        Me.btnEliminarTemporada.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarTemporada.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarTemporada.Location = New System.Drawing.Point(606, 10)
        Me.btnEliminarTemporada.Name = "btnEliminarTemporada"
        Me.btnEliminarTemporada.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarTemporada.TabIndex = 64
        Me.btnEliminarTemporada.UseVisualStyleBackColor = False
        '
        'btnModificarTemporada
        '
        Me.btnModificarTemporada.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarTemporada.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarTemporada.Location = New System.Drawing.Point(631, 10)
        Me.btnModificarTemporada.Name = "btnModificarTemporada"
        Me.btnModificarTemporada.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarTemporada.TabIndex = 63
        Me.btnModificarTemporada.UseVisualStyleBackColor = False
        '
        'btnAñadirTemporada
        '
        Me.btnAñadirTemporada.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirTemporada.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirTemporada.Location = New System.Drawing.Point(655, 10)
        Me.btnAñadirTemporada.Name = "btnAñadirTemporada"
        Me.btnAñadirTemporada.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirTemporada.TabIndex = 62
        Me.btnAñadirTemporada.UseVisualStyleBackColor = False
        '
        'frmListaTemporadasPrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(891, 291)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label7)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmListaTemporadasPrecios"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lista de temporadas y precios"
        Me.GroupBox1.ResumeLayout(False)
        Me.pnEditarTipo.ResumeLayout(False)
        Me.pnEditarTipo.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbIdTemporada As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvTipos As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnEliminarTipo As System.Windows.Forms.Button
    Friend WithEvents btnModificarTipo As System.Windows.Forms.Button
    Friend WithEvents btnAñadirTipo As System.Windows.Forms.Button
    Friend WithEvents btnEliminarTemporada As System.Windows.Forms.Button
    Friend WithEvents btnModificarTemporada As System.Windows.Forms.Button
    Friend WithEvents btnAñadirTemporada As System.Windows.Forms.Button
    Friend WithEvents lbIdTipo As System.Windows.Forms.Label
    Friend WithEvents pnEditarTipo As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelarPartida As System.Windows.Forms.Button
    Friend WithEvents btnAceptarPartida As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTipo As System.Windows.Forms.TextBox
    Friend WithEvents lbTipo As System.Windows.Forms.Label
    Friend WithEvents btnCopiarTemporadas As System.Windows.Forms.Button
End Class
