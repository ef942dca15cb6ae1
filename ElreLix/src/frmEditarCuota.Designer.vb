<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarCuota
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
        Me.components = New System.ComponentModel.Container()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.lbTiempoBusquedaProducto = New System.Windows.Forms.Label()
        Me.btnBuscarPartida = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtReferencia = New System.Windows.Forms.TextBox()
        Me.lbTipoRetencion = New System.Windows.Forms.Label()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.lbtipoIva = New System.Windows.Forms.Label()
        Me.txtRet = New System.Windows.Forms.ComboBox()
        Me.txtPeriodicidad = New System.Windows.Forms.ComboBox()
        Me.txtIva = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDto = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.txtSubTotal = New System.Windows.Forms.TextBox()
        Me.txtPrecio = New System.Windows.Forms.TextBox()
        Me.txtProximo = New System.Windows.Forms.TextBox()
        Me.txtFinVigencia = New System.Windows.Forms.TextBox()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.gb1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(153, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(119, 12)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "-'@A' o '@a' para año actual"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(18, 107)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(128, 12)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "-'@M' o '@m' para Mes actual"
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.lbTiempoBusquedaProducto)
        Me.gb1.Controls.Add(Me.btnBuscarPartida)
        Me.gb1.Controls.Add(Me.Label14)
        Me.gb1.Controls.Add(Me.txtReferencia)
        Me.gb1.Controls.Add(Me.lbTipoRetencion)
        Me.gb1.Controls.Add(Me.lbFila)
        Me.gb1.Controls.Add(Me.lbtipoIva)
        Me.gb1.Controls.Add(Me.txtRet)
        Me.gb1.Controls.Add(Me.txtPeriodicidad)
        Me.gb1.Controls.Add(Me.txtIva)
        Me.gb1.Controls.Add(Me.Label8)
        Me.gb1.Controls.Add(Me.Label5)
        Me.gb1.Controls.Add(Me.Label7)
        Me.gb1.Controls.Add(Me.Label6)
        Me.gb1.Controls.Add(Me.Label4)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Controls.Add(Me.Label11)
        Me.gb1.Controls.Add(Me.Label10)
        Me.gb1.Controls.Add(Me.Label9)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.txtDto)
        Me.gb1.Controls.Add(Me.txtTotal)
        Me.gb1.Controls.Add(Me.txtSubTotal)
        Me.gb1.Controls.Add(Me.txtPrecio)
        Me.gb1.Controls.Add(Me.txtProximo)
        Me.gb1.Controls.Add(Me.txtFinVigencia)
        Me.gb1.Controls.Add(Me.txtCantidad)
        Me.gb1.Controls.Add(Me.Label2)
        Me.gb1.Controls.Add(Me.txtConcepto)
        Me.gb1.Location = New System.Drawing.Point(11, 25)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(818, 91)
        Me.gb1.TabIndex = 8
        Me.gb1.TabStop = False
        '
        'lbTiempoBusquedaProducto
        '
        Me.lbTiempoBusquedaProducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusquedaProducto.Location = New System.Drawing.Point(39, 16)
        Me.lbTiempoBusquedaProducto.Name = "lbTiempoBusquedaProducto"
        Me.lbTiempoBusquedaProducto.Size = New System.Drawing.Size(12, 17)
        Me.lbTiempoBusquedaProducto.TabIndex = 101
        Me.lbTiempoBusquedaProducto.Text = "0"
        Me.lbTiempoBusquedaProducto.Visible = False
        '
        'btnBuscarPartida
        '
        Me.btnBuscarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarPartida.Location = New System.Drawing.Point(320, 34)
        Me.btnBuscarPartida.Name = "btnBuscarPartida"
        Me.btnBuscarPartida.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarPartida.TabIndex = 25
        Me.btnBuscarPartida.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(27, 13)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Ref."
        '
        'txtReferencia
        '
        Me.txtReferencia.Location = New System.Drawing.Point(6, 34)
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(55, 20)
        Me.txtReferencia.TabIndex = 0
        '
        'lbTipoRetencion
        '
        Me.lbTipoRetencion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoRetencion.Location = New System.Drawing.Point(731, 5)
        Me.lbTipoRetencion.Name = "lbTipoRetencion"
        Me.lbTipoRetencion.Size = New System.Drawing.Size(36, 13)
        Me.lbTipoRetencion.TabIndex = 11
        Me.lbTipoRetencion.Visible = False
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(202, 5)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(59, 13)
        Me.lbFila.TabIndex = 10
        Me.lbFila.Visible = False
        '
        'lbtipoIva
        '
        Me.lbtipoIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIva.Location = New System.Drawing.Point(670, 5)
        Me.lbtipoIva.Name = "lbtipoIva"
        Me.lbtipoIva.Size = New System.Drawing.Size(25, 13)
        Me.lbtipoIva.TabIndex = 10
        Me.lbtipoIva.Visible = False
        '
        'txtRet
        '
        Me.txtRet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRet.FormattingEnabled = True
        Me.txtRet.Location = New System.Drawing.Point(741, 34)
        Me.txtRet.Name = "txtRet"
        Me.txtRet.Size = New System.Drawing.Size(66, 21)
        Me.txtRet.TabIndex = 6
        '
        'txtPeriodicidad
        '
        Me.txtPeriodicidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtPeriodicidad.FormattingEnabled = True
        Me.txtPeriodicidad.Items.AddRange(New Object() {"MENSUAL", "BIMENSUAL", "TRIMESTRAL", "CUATRIMESTRAL", "SEMESTRAL", "ANUAL"})
        Me.txtPeriodicidad.Location = New System.Drawing.Point(273, 61)
        Me.txtPeriodicidad.Name = "txtPeriodicidad"
        Me.txtPeriodicidad.Size = New System.Drawing.Size(188, 21)
        Me.txtPeriodicidad.TabIndex = 7
        '
        'txtIva
        '
        Me.txtIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIva.FormattingEnabled = True
        Me.txtIva.Location = New System.Drawing.Point(669, 34)
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(66, 21)
        Me.txtIva.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(740, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Ret.:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(547, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Dto:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(668, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "IVA:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(589, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Total:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(472, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Subtotal:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(397, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Precio:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(199, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Periodicidad:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(484, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "F. Proximo:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(648, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "F. fin vigencia:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(343, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Cantidad:"
        '
        'txtDto
        '
        Me.txtDto.Location = New System.Drawing.Point(550, 34)
        Me.txtDto.Name = "txtDto"
        Me.txtDto.Size = New System.Drawing.Size(36, 20)
        Me.txtDto.TabIndex = 4
        '
        'txtTotal
        '
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotal.Location = New System.Drawing.Point(592, 34)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(69, 20)
        Me.txtTotal.TabIndex = 20
        '
        'txtSubTotal
        '
        Me.txtSubTotal.BackColor = System.Drawing.SystemColors.Control
        Me.txtSubTotal.Location = New System.Drawing.Point(475, 34)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.Size = New System.Drawing.Size(69, 20)
        Me.txtSubTotal.TabIndex = 20
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(400, 34)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(69, 20)
        Me.txtPrecio.TabIndex = 3
        '
        'txtProximo
        '
        Me.txtProximo.Location = New System.Drawing.Point(549, 61)
        Me.txtProximo.Name = "txtProximo"
        Me.txtProximo.Size = New System.Drawing.Size(77, 20)
        Me.txtProximo.TabIndex = 8
        '
        'txtFinVigencia
        '
        Me.txtFinVigencia.Location = New System.Drawing.Point(730, 61)
        Me.txtFinVigencia.Name = "txtFinVigencia"
        Me.txtFinVigencia.Size = New System.Drawing.Size(77, 20)
        Me.txtFinVigencia.TabIndex = 9
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(346, 34)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(48, 20)
        Me.txtCantidad.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(64, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Concepto"
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(67, 34)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(255, 20)
        Me.txtConcepto.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 26
        Me.Label15.Text = "Actividad:"
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarPartida.Location = New System.Drawing.Point(808, 104)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptarPartida.TabIndex = 10
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(68, 3)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(761, 21)
        Me.txtActividad.TabIndex = 96
        '
        'tmBusqueda
        '
        '
        'frmEditarCuota
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(837, 132)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btnAceptarPartida)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.gb1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarCuota"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Cuota"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents Label15 As Label
    Friend WithEvents btnBuscarPartida As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents txtReferencia As TextBox
    Friend WithEvents btnAceptarPartida As Button
    Friend WithEvents lbTipoRetencion As Label
    Friend WithEvents lbtipoIva As Label
    Friend WithEvents txtRet As ComboBox
    Friend WithEvents txtPeriodicidad As ComboBox
    Friend WithEvents txtIva As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtDto As TextBox
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents txtSubTotal As TextBox
    Friend WithEvents txtPrecio As TextBox
    Friend WithEvents txtProximo As TextBox
    Friend WithEvents txtFinVigencia As TextBox
    Friend WithEvents txtCantidad As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtConcepto As TextBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents lbFila As Label
    Friend WithEvents lbTiempoBusquedaProducto As Label
    Friend WithEvents tmBusqueda As Timer
End Class
