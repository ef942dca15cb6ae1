<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegularizacionAlmacen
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
    Me.components = New System.ComponentModel.Container()
    Me.txtFecha = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.gb3 = New System.Windows.Forms.GroupBox()
    Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
    Me.btnBuscarPartida = New System.Windows.Forms.Button()
    Me.lbFila = New System.Windows.Forms.Label()
    Me.lbIdProducto = New System.Windows.Forms.Label()
    Me.btnCancelar = New System.Windows.Forms.Button()
    Me.btnAceptar = New System.Windows.Forms.Button()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label14 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.txtStock = New System.Windows.Forms.TextBox()
    Me.txtRegularizacion = New System.Windows.Forms.TextBox()
    Me.txtReferencia = New System.Windows.Forms.TextBox()
    Me.txtCantidad = New System.Windows.Forms.TextBox()
    Me.txtConcepto = New System.Windows.Forms.TextBox()
    Me.btnEliminar = New System.Windows.Forms.Button()
    Me.btnModificar = New System.Windows.Forms.Button()
    Me.btnAñadir = New System.Windows.Forms.Button()
    Me.lvListado = New System.Windows.Forms.ListView()
    Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
    Me.gb3.SuspendLayout()
    Me.pnEditarPartida.SuspendLayout()
    Me.SuspendLayout()
    '
    'txtFecha
    '
    Me.txtFecha.Location = New System.Drawing.Point(55, 6)
    Me.txtFecha.Name = "txtFecha"
    Me.txtFecha.Size = New System.Drawing.Size(68, 20)
    Me.txtFecha.TabIndex = 3
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(12, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(40, 13)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "Fecha:"
    '
    'gb3
    '
    Me.gb3.Controls.Add(Me.pnEditarPartida)
    Me.gb3.Controls.Add(Me.btnEliminar)
    Me.gb3.Controls.Add(Me.btnModificar)
    Me.gb3.Controls.Add(Me.btnAñadir)
    Me.gb3.Controls.Add(Me.lvListado)
    Me.gb3.Location = New System.Drawing.Point(12, 27)
    Me.gb3.Name = "gb3"
    Me.gb3.Size = New System.Drawing.Size(821, 539)
    Me.gb3.TabIndex = 49
    Me.gb3.TabStop = False
    '
    'pnEditarPartida
    '
    Me.pnEditarPartida.Controls.Add(Me.btnBuscarPartida)
    Me.pnEditarPartida.Controls.Add(Me.lbFila)
    Me.pnEditarPartida.Controls.Add(Me.lbIdProducto)
    Me.pnEditarPartida.Controls.Add(Me.btnCancelar)
    Me.pnEditarPartida.Controls.Add(Me.btnAceptar)
    Me.pnEditarPartida.Controls.Add(Me.Label2)
    Me.pnEditarPartida.Controls.Add(Me.Label7)
    Me.pnEditarPartida.Controls.Add(Me.Label14)
    Me.pnEditarPartida.Controls.Add(Me.Label5)
    Me.pnEditarPartida.Controls.Add(Me.Label4)
    Me.pnEditarPartida.Controls.Add(Me.txtStock)
    Me.pnEditarPartida.Controls.Add(Me.txtRegularizacion)
    Me.pnEditarPartida.Controls.Add(Me.txtReferencia)
    Me.pnEditarPartida.Controls.Add(Me.txtCantidad)
    Me.pnEditarPartida.Controls.Add(Me.txtConcepto)
    Me.pnEditarPartida.Location = New System.Drawing.Point(0, 96)
    Me.pnEditarPartida.Name = "pnEditarPartida"
    Me.pnEditarPartida.Size = New System.Drawing.Size(821, 55)
    Me.pnEditarPartida.TabIndex = 11
    Me.pnEditarPartida.TabStop = False
    Me.pnEditarPartida.Visible = False
    '
    'btnBuscarPartida
    '
    Me.btnBuscarPartida.BackColor = System.Drawing.SystemColors.Control
    Me.btnBuscarPartida.Image = My.Resources.edit_find_51
    Me.btnBuscarPartida.Location = New System.Drawing.Point(517, 28)
    Me.btnBuscarPartida.Name = "btnBuscarPartida"
    Me.btnBuscarPartida.Size = New System.Drawing.Size(20, 20)
    Me.btnBuscarPartida.TabIndex = 19
    Me.btnBuscarPartida.UseVisualStyleBackColor = False
    '
    'lbFila
    '
    Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lbFila.Location = New System.Drawing.Point(784, 4)
    Me.lbFila.Name = "lbFila"
    Me.lbFila.Size = New System.Drawing.Size(30, 13)
    Me.lbFila.TabIndex = 17
    Me.lbFila.Visible = False
    '
    'lbIdProducto
    '
    Me.lbIdProducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lbIdProducto.Location = New System.Drawing.Point(74, 10)
    Me.lbIdProducto.Name = "lbIdProducto"
    Me.lbIdProducto.Size = New System.Drawing.Size(30, 13)
    Me.lbIdProducto.TabIndex = 17
    Me.lbIdProducto.Visible = False
    '
    'btnCancelar
    '
    Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
    Me.btnCancelar.Image = My.Resources.dialog_cancel_5
    Me.btnCancelar.Location = New System.Drawing.Point(792, 26)
    Me.btnCancelar.Name = "btnCancelar"
    Me.btnCancelar.Size = New System.Drawing.Size(23, 23)
    Me.btnCancelar.TabIndex = 16
    Me.btnCancelar.UseVisualStyleBackColor = False
    '
    'btnAceptar
    '
    Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
    Me.btnAceptar.Image = My.Resources.dialog_accept
    Me.btnAceptar.Location = New System.Drawing.Point(769, 26)
    Me.btnAceptar.Name = "btnAceptar"
    Me.btnAceptar.Size = New System.Drawing.Size(23, 23)
    Me.btnAceptar.TabIndex = 15
    Me.btnAceptar.UseVisualStyleBackColor = False
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(604, 11)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(38, 13)
    Me.Label2.TabIndex = 10
    Me.Label2.Text = "Stock:"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(684, 11)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(80, 13)
    Me.Label7.TabIndex = 10
    Me.Label7.Text = "Regularización:"
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Location = New System.Drawing.Point(6, 11)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(62, 13)
    Me.Label14.TabIndex = 10
    Me.Label14.Text = "Referencia:"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(540, 11)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(49, 13)
    Me.Label5.TabIndex = 10
    Me.Label5.Text = "Cantidad"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(123, 12)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(56, 13)
    Me.Label4.TabIndex = 10
    Me.Label4.Text = "Concepto:"
    '
    'txtStock
    '
    Me.txtStock.Location = New System.Drawing.Point(604, 27)
    Me.txtStock.Name = "txtStock"
    Me.txtStock.ReadOnly = True
    Me.txtStock.Size = New System.Drawing.Size(77, 20)
    Me.txtStock.TabIndex = 10
    Me.txtStock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtRegularizacion
    '
    Me.txtRegularizacion.Location = New System.Drawing.Point(687, 27)
    Me.txtRegularizacion.Name = "txtRegularizacion"
    Me.txtRegularizacion.ReadOnly = True
    Me.txtRegularizacion.Size = New System.Drawing.Size(77, 20)
    Me.txtRegularizacion.TabIndex = 10
    Me.txtRegularizacion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtReferencia
    '
    Me.txtReferencia.Location = New System.Drawing.Point(6, 27)
    Me.txtReferencia.Name = "txtReferencia"
    Me.txtReferencia.Size = New System.Drawing.Size(114, 20)
    Me.txtReferencia.TabIndex = 6
    '
    'txtCantidad
    '
    Me.txtCantidad.Location = New System.Drawing.Point(543, 27)
    Me.txtCantidad.Name = "txtCantidad"
    Me.txtCantidad.Size = New System.Drawing.Size(55, 20)
    Me.txtCantidad.TabIndex = 8
    Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtConcepto
    '
    Me.txtConcepto.Enabled = False
    Me.txtConcepto.Location = New System.Drawing.Point(126, 28)
    Me.txtConcepto.Name = "txtConcepto"
    Me.txtConcepto.Size = New System.Drawing.Size(394, 20)
    Me.txtConcepto.TabIndex = 7
    '
    'btnEliminar
    '
    Me.btnEliminar.BackColor = System.Drawing.SystemColors.Control
    Me.btnEliminar.Image = My.Resources.dialog_close_21
    Me.btnEliminar.Location = New System.Drawing.Point(743, 12)
    Me.btnEliminar.Name = "btnEliminar"
    Me.btnEliminar.Size = New System.Drawing.Size(23, 23)
    Me.btnEliminar.TabIndex = 5
    Me.btnEliminar.UseVisualStyleBackColor = False
    '
    'btnModificar
    '
    Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
    Me.btnModificar.Image = My.Resources.system_quick_restart
    Me.btnModificar.Location = New System.Drawing.Point(768, 12)
    Me.btnModificar.Name = "btnModificar"
    Me.btnModificar.Size = New System.Drawing.Size(23, 23)
    Me.btnModificar.TabIndex = 4
    Me.btnModificar.UseVisualStyleBackColor = False
    '
    'btnAñadir
    '
    Me.btnAñadir.BackColor = System.Drawing.SystemColors.Control
    Me.btnAñadir.Image = My.Resources.list_add_5
    Me.btnAñadir.Location = New System.Drawing.Point(792, 12)
    Me.btnAñadir.Name = "btnAñadir"
    Me.btnAñadir.Size = New System.Drawing.Size(23, 23)
    Me.btnAñadir.TabIndex = 3
    Me.btnAñadir.UseVisualStyleBackColor = False
    '
    'lvListado
    '
    Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
    Me.lvListado.FullRowSelect = True
    Me.lvListado.GridLines = True
    Me.lvListado.HideSelection = False
    Me.lvListado.Location = New System.Drawing.Point(6, 41)
    Me.lvListado.Name = "lvListado"
    Me.lvListado.Size = New System.Drawing.Size(809, 492)
    Me.lvListado.TabIndex = 10
    Me.lvListado.UseCompatibleStateImageBehavior = False
    Me.lvListado.View = System.Windows.Forms.View.Details
    '
    'ColumnHeader1
    '
    Me.ColumnHeader1.Text = "idProducto"
    Me.ColumnHeader1.Width = 0
    '
    'ColumnHeader3
    '
    Me.ColumnHeader3.Text = "Referencia"
    Me.ColumnHeader3.Width = 100
    '
    'ColumnHeader4
    '
    Me.ColumnHeader4.Text = "Concepto"
    Me.ColumnHeader4.Width = 450
    '
    'ColumnHeader5
    '
    Me.ColumnHeader5.Text = "Cantidad"
    Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.ColumnHeader5.Width = 80
    '
    'ColumnHeader6
    '
    Me.ColumnHeader6.Text = "Stock"
    Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.ColumnHeader6.Width = 80
    '
    'ColumnHeader7
    '
    Me.ColumnHeader7.Text = "Regularización"
    Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.ColumnHeader7.Width = 80
    '
    'tmBusqueda
    '
    Me.tmBusqueda.Interval = 1000
    '
    'frmRegularizacionAlmacen
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(838, 575)
    Me.Controls.Add(Me.gb3)
    Me.Controls.Add(Me.txtFecha)
    Me.Controls.Add(Me.Label1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Name = "frmRegularizacionAlmacen"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Regularizacion Almacen"
    Me.gb3.ResumeLayout(False)
    Me.pnEditarPartida.ResumeLayout(False)
    Me.pnEditarPartida.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents txtFecha As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents gb3 As System.Windows.Forms.GroupBox
  Friend WithEvents pnEditarPartida As System.Windows.Forms.GroupBox
  Friend WithEvents btnBuscarPartida As System.Windows.Forms.Button
  Friend WithEvents lbIdProducto As System.Windows.Forms.Label
  Friend WithEvents btnCancelar As System.Windows.Forms.Button
  Friend WithEvents btnAceptar As System.Windows.Forms.Button
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents txtRegularizacion As System.Windows.Forms.TextBox
  Friend WithEvents txtReferencia As System.Windows.Forms.TextBox
  Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
  Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
  Friend WithEvents btnEliminar As System.Windows.Forms.Button
  Friend WithEvents btnModificar As System.Windows.Forms.Button
  Friend WithEvents btnAñadir As System.Windows.Forms.Button
  Friend WithEvents lvListado As System.Windows.Forms.ListView
  Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
  Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
  Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
  Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
  Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
  Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
  Friend WithEvents tmBusqueda As System.Windows.Forms.Timer
    Friend WithEvents Label2 As Label
    Friend WithEvents txtStock As TextBox
    Friend WithEvents lbFila As Label
End Class
