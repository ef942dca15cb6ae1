Partial Class frmEditarGasto
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnPlazos = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtPlazo4 = New System.Windows.Forms.TextBox()
        Me.txtPlazo3 = New System.Windows.Forms.TextBox()
        Me.txtPlazo2 = New System.Windows.Forms.TextBox()
        Me.txtPlazo1 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.btnCambiarEmpresa = New System.Windows.Forms.Button()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbIdProveedor = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtTipoCompra = New System.Windows.Forms.ComboBox()
        Me.txtFormaPago = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtPlazos = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lvVencimientos = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTipoRet4 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe4 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCuotaRet4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva4 = New System.Windows.Forms.TextBox()
        Me.txtTipoRet3 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe3 = New System.Windows.Forms.TextBox()
        Me.txtTipoIva4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet3 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe3 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva3 = New System.Windows.Forms.TextBox()
        Me.txtBase4 = New System.Windows.Forms.TextBox()
        Me.txtTipoRet2 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet2 = New System.Windows.Forms.TextBox()
        Me.txtTipoIva3 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva2 = New System.Windows.Forms.TextBox()
        Me.txtBase3 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet1 = New System.Windows.Forms.TextBox()
        Me.txtTipoIva2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe1 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva1 = New System.Windows.Forms.TextBox()
        Me.txtBase2 = New System.Windows.Forms.TextBox()
        Me.txtTipoRet1 = New System.Windows.Forms.TextBox()
        Me.txtTipoIva1 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe1 = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.txtBase1 = New System.Windows.Forms.TextBox()
        Me.lbId = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.pnPlazos.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Red
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(5, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(659, 16)
        Me.Label13.TabIndex = 58
        Me.Label13.Text = "Compra"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(7, 343)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 57
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(637, 343)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 55
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pnPlazos)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.txtTipoCompra)
        Me.GroupBox1.Controls.Add(Me.txtFormaPago)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.txtPlazos)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.lvVencimientos)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtTipoRet4)
        Me.GroupBox1.Controls.Add(Me.txtTipoRe4)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCuotaRet4)
        Me.GroupBox1.Controls.Add(Me.txtCuotaRe4)
        Me.GroupBox1.Controls.Add(Me.txtCuotaIva4)
        Me.GroupBox1.Controls.Add(Me.txtTipoRet3)
        Me.GroupBox1.Controls.Add(Me.txtTipoRe3)
        Me.GroupBox1.Controls.Add(Me.txtTipoIva4)
        Me.GroupBox1.Controls.Add(Me.txtCuotaRet3)
        Me.GroupBox1.Controls.Add(Me.txtCuotaRe3)
        Me.GroupBox1.Controls.Add(Me.txtCuotaIva3)
        Me.GroupBox1.Controls.Add(Me.txtBase4)
        Me.GroupBox1.Controls.Add(Me.txtTipoRet2)
        Me.GroupBox1.Controls.Add(Me.txtTipoRe2)
        Me.GroupBox1.Controls.Add(Me.txtCuotaRet2)
        Me.GroupBox1.Controls.Add(Me.txtTipoIva3)
        Me.GroupBox1.Controls.Add(Me.txtCuotaRe2)
        Me.GroupBox1.Controls.Add(Me.txtCuotaIva2)
        Me.GroupBox1.Controls.Add(Me.txtBase3)
        Me.GroupBox1.Controls.Add(Me.txtCuotaRet1)
        Me.GroupBox1.Controls.Add(Me.txtTipoIva2)
        Me.GroupBox1.Controls.Add(Me.txtCuotaRe1)
        Me.GroupBox1.Controls.Add(Me.txtCuotaIva1)
        Me.GroupBox1.Controls.Add(Me.txtBase2)
        Me.GroupBox1.Controls.Add(Me.txtTipoRet1)
        Me.GroupBox1.Controls.Add(Me.txtTipoIva1)
        Me.GroupBox1.Controls.Add(Me.txtTipoRe1)
        Me.GroupBox1.Controls.Add(Me.txtTotal)
        Me.GroupBox1.Controls.Add(Me.txtBase1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 71)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(656, 266)
        Me.GroupBox1.TabIndex = 54
        Me.GroupBox1.TabStop = False
        '
        'pnPlazos
        '
        Me.pnPlazos.Controls.Add(Me.Label20)
        Me.pnPlazos.Controls.Add(Me.txtPlazo4)
        Me.pnPlazos.Controls.Add(Me.txtPlazo3)
        Me.pnPlazos.Controls.Add(Me.txtPlazo2)
        Me.pnPlazos.Controls.Add(Me.txtPlazo1)
        Me.pnPlazos.Location = New System.Drawing.Point(472, 136)
        Me.pnPlazos.Name = "pnPlazos"
        Me.pnPlazos.Size = New System.Drawing.Size(181, 25)
        Me.pnPlazos.TabIndex = 50
        Me.pnPlazos.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(155, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(26, 13)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "dias"
        '
        'txtPlazo4
        '
        Me.txtPlazo4.Location = New System.Drawing.Point(117, 2)
        Me.txtPlazo4.MaxLength = 4
        Me.txtPlazo4.Name = "txtPlazo4"
        Me.txtPlazo4.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo4.TabIndex = 27
        Me.txtPlazo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo4.Visible = False
        '
        'txtPlazo3
        '
        Me.txtPlazo3.Location = New System.Drawing.Point(79, 2)
        Me.txtPlazo3.MaxLength = 4
        Me.txtPlazo3.Name = "txtPlazo3"
        Me.txtPlazo3.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo3.TabIndex = 28
        Me.txtPlazo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo3.Visible = False
        '
        'txtPlazo2
        '
        Me.txtPlazo2.Location = New System.Drawing.Point(41, 2)
        Me.txtPlazo2.MaxLength = 4
        Me.txtPlazo2.Name = "txtPlazo2"
        Me.txtPlazo2.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo2.TabIndex = 29
        Me.txtPlazo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo2.Visible = False
        '
        'txtPlazo1
        '
        Me.txtPlazo1.Location = New System.Drawing.Point(3, 2)
        Me.txtPlazo1.MaxLength = 4
        Me.txtPlazo1.Name = "txtPlazo1"
        Me.txtPlazo1.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo1.TabIndex = 30
        Me.txtPlazo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo1.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtFecha)
        Me.GroupBox2.Controls.Add(Me.lbejercicio)
        Me.GroupBox2.Controls.Add(Me.btnCambiarEmpresa)
        Me.GroupBox2.Controls.Add(Me.txtCif)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.lbIdProveedor)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNumero)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 36)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(641, 64)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(567, 12)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 3
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(600, 15)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 9
        '
        'btnCambiarEmpresa
        '
        Me.btnCambiarEmpresa.BackColor = System.Drawing.SystemColors.Control
        Me.btnCambiarEmpresa.Image = My.Resources.Resources.edit_find_51
        Me.btnCambiarEmpresa.Location = New System.Drawing.Point(99, 26)
        Me.btnCambiarEmpresa.Name = "btnCambiarEmpresa"
        Me.btnCambiarEmpresa.Size = New System.Drawing.Size(22, 22)
        Me.btnCambiarEmpresa.TabIndex = 1
        Me.btnCambiarEmpresa.UseVisualStyleBackColor = False
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(11, 28)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(117, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Nombre:"
        '
        'lbIdProveedor
        '
        Me.lbIdProveedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdProveedor.Location = New System.Drawing.Point(211, 11)
        Me.lbIdProveedor.Name = "lbIdProveedor"
        Me.lbIdProveedor.Size = New System.Drawing.Size(47, 13)
        Me.lbIdProveedor.TabIndex = 1
        Me.lbIdProveedor.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "CIF/NIF:"
        '
        'txtNombre
        '
        Me.txtNombre.Enabled = False
        Me.txtNombre.Location = New System.Drawing.Point(121, 28)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(396, 20)
        Me.txtNombre.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(523, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Fecha"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(523, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Numero"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(567, 36)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(68, 20)
        Me.txtNumero.TabIndex = 4
        '
        'txtTipoCompra
        '
        Me.txtTipoCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoCompra.FormattingEnabled = True
        Me.txtTipoCompra.Location = New System.Drawing.Point(51, 9)
        Me.txtTipoCompra.Name = "txtTipoCompra"
        Me.txtTipoCompra.Size = New System.Drawing.Size(590, 21)
        Me.txtTipoCompra.TabIndex = 30
        '
        'txtFormaPago
        '
        Me.txtFormaPago.FormattingEnabled = True
        Me.txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE", "CONFIRMING"})
        Me.txtFormaPago.Location = New System.Drawing.Point(475, 114)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(126, 21)
        Me.txtFormaPago.TabIndex = 30
        Me.txtFormaPago.Text = "EFECTIVO"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(14, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(31, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Tipo:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(472, 100)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(81, 13)
        Me.Label18.TabIndex = 47
        Me.Label18.Text = "Forma de pago:"
        '
        'txtPlazos
        '
        Me.txtPlazos.Location = New System.Drawing.Point(607, 114)
        Me.txtPlazos.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtPlazos.Name = "txtPlazos"
        Me.txtPlazos.Size = New System.Drawing.Size(38, 20)
        Me.txtPlazos.TabIndex = 31
        Me.txtPlazos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(604, 100)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "Plazos:"
        '
        'lvVencimientos
        '
        Me.lvVencimientos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvVencimientos.FullRowSelect = True
        Me.lvVencimientos.GridLines = True
        Me.lvVencimientos.HideSelection = False
        Me.lvVencimientos.Location = New System.Drawing.Point(475, 163)
        Me.lvVencimientos.Name = "lvVencimientos"
        Me.lvVencimientos.Size = New System.Drawing.Size(170, 96)
        Me.lvVencimientos.TabIndex = 32
        Me.lvVencimientos.UseCompatibleStateImageBehavior = False
        Me.lvVencimientos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Vencimiento"
        Me.ColumnHeader3.Width = 70
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Importe"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 90
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(338, 140)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "% Ret."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(214, 140)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "% R.E."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(394, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Cuota Ret."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(270, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Cuota R.E."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(147, 140)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Cuota IVA"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(93, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "% IVA"
        '
        'txtTipoRet4
        '
        Me.txtTipoRet4.Location = New System.Drawing.Point(337, 234)
        Me.txtTipoRet4.Name = "txtTipoRet4"
        Me.txtTipoRet4.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRet4.TabIndex = 28
        Me.txtTipoRet4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe4
        '
        Me.txtTipoRe4.Location = New System.Drawing.Point(213, 234)
        Me.txtTipoRe4.Name = "txtTipoRe4"
        Me.txtTipoRe4.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRe4.TabIndex = 26
        Me.txtTipoRe4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(296, 114)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Total factura"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Base Imponible"
        '
        'txtCuotaRet4
        '
        Me.txtCuotaRet4.Enabled = False
        Me.txtCuotaRet4.Location = New System.Drawing.Point(393, 234)
        Me.txtCuotaRet4.Name = "txtCuotaRet4"
        Me.txtCuotaRet4.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRet4.TabIndex = 29
        Me.txtCuotaRet4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe4
        '
        Me.txtCuotaRe4.Enabled = False
        Me.txtCuotaRe4.Location = New System.Drawing.Point(269, 234)
        Me.txtCuotaRe4.Name = "txtCuotaRe4"
        Me.txtCuotaRe4.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRe4.TabIndex = 27
        Me.txtCuotaRe4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva4
        '
        Me.txtCuotaIva4.Enabled = False
        Me.txtCuotaIva4.Location = New System.Drawing.Point(146, 234)
        Me.txtCuotaIva4.Name = "txtCuotaIva4"
        Me.txtCuotaIva4.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaIva4.TabIndex = 25
        Me.txtCuotaIva4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRet3
        '
        Me.txtTipoRet3.Location = New System.Drawing.Point(337, 208)
        Me.txtTipoRet3.Name = "txtTipoRet3"
        Me.txtTipoRet3.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRet3.TabIndex = 21
        Me.txtTipoRet3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe3
        '
        Me.txtTipoRe3.Location = New System.Drawing.Point(213, 208)
        Me.txtTipoRe3.Name = "txtTipoRe3"
        Me.txtTipoRe3.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRe3.TabIndex = 19
        Me.txtTipoRe3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoIva4
        '
        Me.txtTipoIva4.Location = New System.Drawing.Point(92, 234)
        Me.txtTipoIva4.Name = "txtTipoIva4"
        Me.txtTipoIva4.Size = New System.Drawing.Size(49, 20)
        Me.txtTipoIva4.TabIndex = 24
        Me.txtTipoIva4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet3
        '
        Me.txtCuotaRet3.Enabled = False
        Me.txtCuotaRet3.Location = New System.Drawing.Point(393, 208)
        Me.txtCuotaRet3.Name = "txtCuotaRet3"
        Me.txtCuotaRet3.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRet3.TabIndex = 22
        Me.txtCuotaRet3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe3
        '
        Me.txtCuotaRe3.Enabled = False
        Me.txtCuotaRe3.Location = New System.Drawing.Point(269, 208)
        Me.txtCuotaRe3.Name = "txtCuotaRe3"
        Me.txtCuotaRe3.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRe3.TabIndex = 20
        Me.txtCuotaRe3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva3
        '
        Me.txtCuotaIva3.Enabled = False
        Me.txtCuotaIva3.Location = New System.Drawing.Point(146, 208)
        Me.txtCuotaIva3.Name = "txtCuotaIva3"
        Me.txtCuotaIva3.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaIva3.TabIndex = 18
        Me.txtCuotaIva3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBase4
        '
        Me.txtBase4.Location = New System.Drawing.Point(11, 234)
        Me.txtBase4.Name = "txtBase4"
        Me.txtBase4.Size = New System.Drawing.Size(75, 20)
        Me.txtBase4.TabIndex = 23
        Me.txtBase4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRet2
        '
        Me.txtTipoRet2.Location = New System.Drawing.Point(337, 182)
        Me.txtTipoRet2.Name = "txtTipoRet2"
        Me.txtTipoRet2.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRet2.TabIndex = 14
        Me.txtTipoRet2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe2
        '
        Me.txtTipoRe2.Location = New System.Drawing.Point(213, 182)
        Me.txtTipoRe2.Name = "txtTipoRe2"
        Me.txtTipoRe2.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRe2.TabIndex = 12
        Me.txtTipoRe2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet2
        '
        Me.txtCuotaRet2.Enabled = False
        Me.txtCuotaRet2.Location = New System.Drawing.Point(393, 182)
        Me.txtCuotaRet2.Name = "txtCuotaRet2"
        Me.txtCuotaRet2.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRet2.TabIndex = 15
        Me.txtCuotaRet2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoIva3
        '
        Me.txtTipoIva3.Location = New System.Drawing.Point(92, 208)
        Me.txtTipoIva3.Name = "txtTipoIva3"
        Me.txtTipoIva3.Size = New System.Drawing.Size(49, 20)
        Me.txtTipoIva3.TabIndex = 17
        Me.txtTipoIva3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe2
        '
        Me.txtCuotaRe2.Enabled = False
        Me.txtCuotaRe2.Location = New System.Drawing.Point(269, 182)
        Me.txtCuotaRe2.Name = "txtCuotaRe2"
        Me.txtCuotaRe2.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRe2.TabIndex = 13
        Me.txtCuotaRe2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva2
        '
        Me.txtCuotaIva2.Enabled = False
        Me.txtCuotaIva2.Location = New System.Drawing.Point(146, 182)
        Me.txtCuotaIva2.Name = "txtCuotaIva2"
        Me.txtCuotaIva2.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaIva2.TabIndex = 11
        Me.txtCuotaIva2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBase3
        '
        Me.txtBase3.Location = New System.Drawing.Point(11, 208)
        Me.txtBase3.Name = "txtBase3"
        Me.txtBase3.Size = New System.Drawing.Size(75, 20)
        Me.txtBase3.TabIndex = 16
        Me.txtBase3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet1
        '
        Me.txtCuotaRet1.Enabled = False
        Me.txtCuotaRet1.Location = New System.Drawing.Point(393, 156)
        Me.txtCuotaRet1.Name = "txtCuotaRet1"
        Me.txtCuotaRet1.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRet1.TabIndex = 8
        Me.txtCuotaRet1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoIva2
        '
        Me.txtTipoIva2.Location = New System.Drawing.Point(92, 182)
        Me.txtTipoIva2.Name = "txtTipoIva2"
        Me.txtTipoIva2.Size = New System.Drawing.Size(49, 20)
        Me.txtTipoIva2.TabIndex = 10
        Me.txtTipoIva2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe1
        '
        Me.txtCuotaRe1.Enabled = False
        Me.txtCuotaRe1.Location = New System.Drawing.Point(269, 156)
        Me.txtCuotaRe1.Name = "txtCuotaRe1"
        Me.txtCuotaRe1.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRe1.TabIndex = 6
        Me.txtCuotaRe1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva1
        '
        Me.txtCuotaIva1.Enabled = False
        Me.txtCuotaIva1.Location = New System.Drawing.Point(146, 156)
        Me.txtCuotaIva1.Name = "txtCuotaIva1"
        Me.txtCuotaIva1.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaIva1.TabIndex = 4
        Me.txtCuotaIva1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBase2
        '
        Me.txtBase2.Location = New System.Drawing.Point(11, 182)
        Me.txtBase2.Name = "txtBase2"
        Me.txtBase2.Size = New System.Drawing.Size(75, 20)
        Me.txtBase2.TabIndex = 9
        Me.txtBase2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRet1
        '
        Me.txtTipoRet1.Location = New System.Drawing.Point(338, 156)
        Me.txtTipoRet1.Name = "txtTipoRet1"
        Me.txtTipoRet1.Size = New System.Drawing.Size(49, 20)
        Me.txtTipoRet1.TabIndex = 7
        Me.txtTipoRet1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoIva1
        '
        Me.txtTipoIva1.Location = New System.Drawing.Point(92, 156)
        Me.txtTipoIva1.Name = "txtTipoIva1"
        Me.txtTipoIva1.Size = New System.Drawing.Size(49, 20)
        Me.txtTipoIva1.TabIndex = 3
        Me.txtTipoIva1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe1
        '
        Me.txtTipoRe1.Location = New System.Drawing.Point(214, 156)
        Me.txtTipoRe1.Name = "txtTipoRe1"
        Me.txtTipoRe1.Size = New System.Drawing.Size(49, 20)
        Me.txtTipoRe1.TabIndex = 5
        Me.txtTipoRe1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(376, 110)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(78, 20)
        Me.txtTotal.TabIndex = 1
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBase1
        '
        Me.txtBase1.Location = New System.Drawing.Point(11, 156)
        Me.txtBase1.Name = "txtBase1"
        Me.txtBase1.Size = New System.Drawing.Size(75, 20)
        Me.txtBase1.TabIndex = 2
        Me.txtBase1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(242, 32)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(47, 13)
        Me.lbId.TabIndex = 1
        Me.lbId.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(672, 25)
        Me.ToolStrip1.TabIndex = 56
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = My.Resources.Resources.list_add
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nueva factura"
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = My.Resources.Resources.dialog_close_2
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar factura"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btmImprimir
        '
        Me.btmImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImprimir.Image = My.Resources.Resources.document_print_4
        Me.btmImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImprimir.Name = "btmImprimir"
        Me.btmImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btmImprimir.Text = "Imprimir factura"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar en PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(58, 50)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(606, 21)
        Me.txtActividad.TabIndex = 95
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(4, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "Actividad:"
        '
        'frmEditarCompra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(672, 373)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.Label13)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarCompra"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnPlazos.ResumeLayout(False)
        Me.pnPlazos.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
