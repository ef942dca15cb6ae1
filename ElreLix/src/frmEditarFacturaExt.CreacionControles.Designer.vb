Partial Class frmEditarFacturaExt
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtObra = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chImprIbam = New System.Windows.Forms.CheckBox()
        Me.txtFormaPago = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pnIbam = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtCcc6 = New System.Windows.Forms.TextBox()
        Me.txtCcc1 = New System.Windows.Forms.TextBox()
        Me.txtCcc5 = New System.Windows.Forms.TextBox()
        Me.txtCcc2 = New System.Windows.Forms.TextBox()
        Me.txtCcc4 = New System.Windows.Forms.TextBox()
        Me.txtCcc3 = New System.Windows.Forms.TextBox()
        Me.pnPlazos = New System.Windows.Forms.Panel()
        Me.txtPlazos = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtPlazo4 = New System.Windows.Forms.TextBox()
        Me.txtPlazo3 = New System.Windows.Forms.TextBox()
        Me.txtPlazo2 = New System.Windows.Forms.TextBox()
        Me.txtPlazo1 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chRecargo = New System.Windows.Forms.CheckBox()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.lbRuta = New System.Windows.Forms.Label()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtNombreCliente = New System.Windows.Forms.TextBox()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.btnFacturaAbono = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnFacturae = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnEnviarEmail = New System.Windows.Forms.ToolStripButton()
        Me.btnVerifactu = New System.Windows.Forms.ToolStripButton()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.pnMencion = New System.Windows.Forms.Panel()
        Me.lbIdMencion = New System.Windows.Forms.Label()
        Me.lbMencion = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lvVencimientos = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnImportarPresupuesto = New System.Windows.Forms.Button()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnModificarEspecificaciones = New System.Windows.Forms.Button()
        Me.txtEspecificaciones = New System.Windows.Forms.TextBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbidProyecto = New System.Windows.Forms.Label()
        Me.btnEliminarPartida = New System.Windows.Forms.Button()
        Me.btnModificarPartida = New System.Windows.Forms.Button()
        Me.btnAñadirPartida = New System.Windows.Forms.Button()
        Me.lvTotales = New System.Windows.Forms.ListView()
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.gb4 = New System.Windows.Forms.GroupBox()
        Me.chIgic = New System.Windows.Forms.CheckBox()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.imgVerifactu = New System.Windows.Forms.PictureBox()
        Me.gb2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.pnIbam.SuspendLayout()
        Me.pnPlazos.SuspendLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb3.SuspendLayout()
        Me.pnMencion.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.gb4.SuspendLayout()
        CType(Me.imgVerifactu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Green
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(5, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1250, 16)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "Factura"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.Label16)
        Me.gb2.Controls.Add(Me.txtObra)
        Me.gb2.Controls.Add(Me.GroupBox6)
        Me.gb2.Controls.Add(Me.GroupBox4)
        Me.gb2.Controls.Add(Me.btnBuscarCliente)
        Me.gb2.Controls.Add(Me.txtNombreCliente)
        Me.gb2.Controls.Add(Me.txtCif)
        Me.gb2.Location = New System.Drawing.Point(8, 84)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(980, 137)
        Me.gb2.TabIndex = 69
        Me.gb2.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 111)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 13)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Obra:"
        '
        'txtObra
        '
        Me.txtObra.Location = New System.Drawing.Point(47, 108)
        Me.txtObra.Name = "txtObra"
        Me.txtObra.Size = New System.Drawing.Size(655, 20)
        Me.txtObra.TabIndex = 46
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chImprIbam)
        Me.GroupBox6.Controls.Add(Me.txtFormaPago)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.pnIbam)
        Me.GroupBox6.Controls.Add(Me.pnPlazos)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 33)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(691, 72)
        Me.GroupBox6.TabIndex = 30
        Me.GroupBox6.TabStop = False
        '
        'chImprIbam
        '
        Me.chImprIbam.AutoSize = True
        Me.chImprIbam.Location = New System.Drawing.Point(12, 47)
        Me.chImprIbam.Name = "chImprIbam"
        Me.chImprIbam.Size = New System.Drawing.Size(217, 17)
        Me.chImprIbam.TabIndex = 47
        Me.chImprIbam.Text = "Imbrimir Iban de la Empresa en la factura"
        Me.chImprIbam.UseVisualStyleBackColor = True
        Me.chImprIbam.Visible = False
        '
        'txtFormaPago
        '
        Me.txtFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtFormaPago.FormattingEnabled = True
        Me.txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE", "TARJETA BCO", "CONFIRMING"})
        Me.txtFormaPago.Location = New System.Drawing.Point(96, 17)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(152, 21)
        Me.txtFormaPago.TabIndex = 46
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(81, 13)
        Me.Label18.TabIndex = 45
        Me.Label18.Text = "Forma de pago:"
        '
        'pnIbam
        '
        Me.pnIbam.Controls.Add(Me.Label17)
        Me.pnIbam.Controls.Add(Me.txtCcc6)
        Me.pnIbam.Controls.Add(Me.txtCcc1)
        Me.pnIbam.Controls.Add(Me.txtCcc5)
        Me.pnIbam.Controls.Add(Me.txtCcc2)
        Me.pnIbam.Controls.Add(Me.txtCcc4)
        Me.pnIbam.Controls.Add(Me.txtCcc3)
        Me.pnIbam.Location = New System.Drawing.Point(254, 45)
        Me.pnIbam.Name = "pnIbam"
        Me.pnIbam.Size = New System.Drawing.Size(273, 21)
        Me.pnIbam.TabIndex = 44
        Me.pnIbam.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(7, 3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "IBAN:"
        '
        'txtCcc6
        '
        Me.txtCcc6.Location = New System.Drawing.Point(227, 0)
        Me.txtCcc6.MaxLength = 4
        Me.txtCcc6.Name = "txtCcc6"
        Me.txtCcc6.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc6.TabIndex = 42
        '
        'txtCcc1
        '
        Me.txtCcc1.Location = New System.Drawing.Point(53, 0)
        Me.txtCcc1.MaxLength = 4
        Me.txtCcc1.Name = "txtCcc1"
        Me.txtCcc1.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc1.TabIndex = 37
        Me.txtCcc1.Text = "ES"
        '
        'txtCcc5
        '
        Me.txtCcc5.Location = New System.Drawing.Point(192, 0)
        Me.txtCcc5.MaxLength = 4
        Me.txtCcc5.Name = "txtCcc5"
        Me.txtCcc5.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc5.TabIndex = 41
        '
        'txtCcc2
        '
        Me.txtCcc2.Location = New System.Drawing.Point(87, 0)
        Me.txtCcc2.MaxLength = 4
        Me.txtCcc2.Name = "txtCcc2"
        Me.txtCcc2.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc2.TabIndex = 38
        '
        'txtCcc4
        '
        Me.txtCcc4.Location = New System.Drawing.Point(157, 0)
        Me.txtCcc4.MaxLength = 4
        Me.txtCcc4.Name = "txtCcc4"
        Me.txtCcc4.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc4.TabIndex = 40
        '
        'txtCcc3
        '
        Me.txtCcc3.Location = New System.Drawing.Point(122, 0)
        Me.txtCcc3.MaxLength = 4
        Me.txtCcc3.Name = "txtCcc3"
        Me.txtCcc3.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc3.TabIndex = 39
        '
        'pnPlazos
        '
        Me.pnPlazos.Controls.Add(Me.txtPlazos)
        Me.pnPlazos.Controls.Add(Me.Label20)
        Me.pnPlazos.Controls.Add(Me.Label19)
        Me.pnPlazos.Controls.Add(Me.txtPlazo4)
        Me.pnPlazos.Controls.Add(Me.txtPlazo3)
        Me.pnPlazos.Controls.Add(Me.txtPlazo2)
        Me.pnPlazos.Controls.Add(Me.txtPlazo1)
        Me.pnPlazos.Location = New System.Drawing.Point(254, 15)
        Me.pnPlazos.Name = "pnPlazos"
        Me.pnPlazos.Size = New System.Drawing.Size(273, 25)
        Me.pnPlazos.TabIndex = 26
        Me.pnPlazos.Visible = False
        '
        'txtPlazos
        '
        Me.txtPlazos.Location = New System.Drawing.Point(53, 3)
        Me.txtPlazos.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtPlazos.Name = "txtPlazos"
        Me.txtPlazos.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazos.TabIndex = 38
        Me.txtPlazos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(243, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(26, 13)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "dias"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(7, 4)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "Plazos:"
        '
        'txtPlazo4
        '
        Me.txtPlazo4.Location = New System.Drawing.Point(205, 4)
        Me.txtPlazo4.MaxLength = 4
        Me.txtPlazo4.Name = "txtPlazo4"
        Me.txtPlazo4.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo4.TabIndex = 27
        Me.txtPlazo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo4.Visible = False
        '
        'txtPlazo3
        '
        Me.txtPlazo3.Location = New System.Drawing.Point(167, 4)
        Me.txtPlazo3.MaxLength = 4
        Me.txtPlazo3.Name = "txtPlazo3"
        Me.txtPlazo3.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo3.TabIndex = 28
        Me.txtPlazo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo3.Visible = False
        '
        'txtPlazo2
        '
        Me.txtPlazo2.Location = New System.Drawing.Point(129, 4)
        Me.txtPlazo2.MaxLength = 4
        Me.txtPlazo2.Name = "txtPlazo2"
        Me.txtPlazo2.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo2.TabIndex = 29
        Me.txtPlazo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo2.Visible = False
        '
        'txtPlazo1
        '
        Me.txtPlazo1.Location = New System.Drawing.Point(91, 4)
        Me.txtPlazo1.MaxLength = 4
        Me.txtPlazo1.Name = "txtPlazo1"
        Me.txtPlazo1.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo1.TabIndex = 30
        Me.txtPlazo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo1.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chRecargo)
        Me.GroupBox4.Controls.Add(Me.lbidcliente)
        Me.GroupBox4.Controls.Add(Me.lbRuta)
        Me.GroupBox4.Controls.Add(Me.lbCif)
        Me.GroupBox4.Controls.Add(Me.lbPoblacion)
        Me.GroupBox4.Controls.Add(Me.lbdireccion)
        Me.GroupBox4.Controls.Add(Me.lbCliente)
        Me.GroupBox4.Location = New System.Drawing.Point(708, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 119)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Datos de Cliente"
        '
        'chRecargo
        '
        Me.chRecargo.AutoSize = True
        Me.chRecargo.Location = New System.Drawing.Point(145, 89)
        Me.chRecargo.Name = "chRecargo"
        Me.chRecargo.Size = New System.Drawing.Size(113, 17)
        Me.chRecargo.TabIndex = 1
        Me.chRecargo.Text = "Rec. Equivalencia"
        Me.chRecargo.UseVisualStyleBackColor = True
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(237, 8)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(27, 15)
        Me.lbidcliente.TabIndex = 2
        Me.lbidcliente.Visible = False
        '
        'lbRuta
        '
        Me.lbRuta.Location = New System.Drawing.Point(13, 83)
        Me.lbRuta.Name = "lbRuta"
        Me.lbRuta.Size = New System.Drawing.Size(240, 15)
        Me.lbRuta.TabIndex = 2
        '
        'lbCif
        '
        Me.lbCif.Location = New System.Drawing.Point(13, 68)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(240, 15)
        Me.lbCif.TabIndex = 2
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(13, 53)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacion.TabIndex = 2
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(13, 38)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(240, 15)
        Me.lbdireccion.TabIndex = 2
        '
        'lbCliente
        '
        Me.lbCliente.Location = New System.Drawing.Point(13, 23)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(240, 15)
        Me.lbCliente.TabIndex = 2
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(95, 9)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 28
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Location = New System.Drawing.Point(121, 10)
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Size = New System.Drawing.Size(581, 20)
        Me.txtNombreCliente.TabIndex = 1
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(9, 10)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 0
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Controls.Add(Me.lbId)
        Me.gb1.Location = New System.Drawing.Point(8, 43)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(1247, 40)
        Me.gb1.TabIndex = 72
        Me.gb1.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(63, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(1178, 21)
        Me.txtActividad.TabIndex = 93
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 92
        Me.Label15.Text = "Actividad:"
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(371, -2)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(27, 15)
        Me.lbId.TabIndex = 2
        Me.lbId.Visible = False
        '
        'txtSerie
        '
        Me.txtSerie.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtSerie.FormattingEnabled = True
        Me.txtSerie.Location = New System.Drawing.Point(162, 23)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(86, 21)
        Me.txtSerie.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Numero:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(74, 23)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(86, 20)
        Me.txtNumero.TabIndex = 8
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(74, 57)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 8
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(107, 60)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.btnFacturaAbono, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.btnFacturae, Me.ToolStripSeparator2, Me.btnEnviarEmail, Me.btnVerifactu})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1261, 25)
        Me.ToolStrip1.TabIndex = 71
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
        Me.btnAñadir.Visible = False
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = My.Resources.Resources.dialog_close_2
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar factura"
        Me.btnEliminar.Visible = False
        '
        'btnFacturaAbono
        '
        Me.btnFacturaAbono.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFacturaAbono.Image = My.Resources.Resources.archive_remove
        Me.btnFacturaAbono.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFacturaAbono.Name = "btnFacturaAbono"
        Me.btnFacturaAbono.Size = New System.Drawing.Size(23, 22)
        Me.btnFacturaAbono.Text = "Generar abono"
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
        'btnFacturae
        '
        Me.btnFacturae.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFacturae.Image = My.Resources.Resources.facturare24
        Me.btnFacturae.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFacturae.Name = "btnFacturae"
        Me.btnFacturae.Size = New System.Drawing.Size(23, 22)
        Me.btnFacturae.Text = "Factura-e"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnEnviarEmail
        '
        Me.btnEnviarEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarEmail.Image = My.Resources.Resources.email_go
        Me.btnEnviarEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnviarEmail.Name = "btnEnviarEmail"
        Me.btnEnviarEmail.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarEmail.Text = "Enviar por email"
        '
        'btnVerifactu
        '
        Me.btnVerifactu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnVerifactu.Image = My.Resources.Resources.aeat_16
        Me.btnVerifactu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnVerifactu.Name = "btnVerifactu"
        Me.btnVerifactu.Size = New System.Drawing.Size(23, 22)
        Me.btnVerifactu.Text = "Remitir factura Veri*factu"
        Me.btnVerifactu.Visible = False
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.pnMencion)
        Me.gb3.Controls.Add(Me.Panel1)
        Me.gb3.Controls.Add(Me.Label13)
        Me.gb3.Controls.Add(Me.lvVencimientos)
        Me.gb3.Controls.Add(Me.Label12)
        Me.gb3.Controls.Add(Me.btnImportarPresupuesto)
        Me.gb3.Controls.Add(Me.txtTotal)
        Me.gb3.Controls.Add(Me.GroupBox5)
        Me.gb3.Controls.Add(Me.lvListado)
        Me.gb3.Controls.Add(Me.lbidProyecto)
        Me.gb3.Controls.Add(Me.btnEliminarPartida)
        Me.gb3.Controls.Add(Me.btnModificarPartida)
        Me.gb3.Controls.Add(Me.btnAñadirPartida)
        Me.gb3.Controls.Add(Me.lvTotales)
        Me.gb3.Location = New System.Drawing.Point(8, 222)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(1247, 507)
        Me.gb3.TabIndex = 80
        Me.gb3.TabStop = False
        '
        'pnMencion
        '
        Me.pnMencion.Controls.Add(Me.lbIdMencion)
        Me.pnMencion.Controls.Add(Me.lbMencion)
        Me.pnMencion.Location = New System.Drawing.Point(6, 394)
        Me.pnMencion.Name = "pnMencion"
        Me.pnMencion.Size = New System.Drawing.Size(497, 16)
        Me.pnMencion.TabIndex = 77
        '
        'lbIdMencion
        '
        Me.lbIdMencion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdMencion.Location = New System.Drawing.Point(456, 0)
        Me.lbIdMencion.Name = "lbIdMencion"
        Me.lbIdMencion.Size = New System.Drawing.Size(27, 15)
        Me.lbIdMencion.TabIndex = 17
        Me.lbIdMencion.Text = "0"
        Me.lbIdMencion.Visible = False
        '
        'lbMencion
        '
        Me.lbMencion.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMencion.ForeColor = System.Drawing.Color.Blue
        Me.lbMencion.Location = New System.Drawing.Point(6, 0)
        Me.lbMencion.Name = "lbMencion"
        Me.lbMencion.Size = New System.Drawing.Size(477, 15)
        Me.lbMencion.TabIndex = 17
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(517, 413)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(192, 2)
        Me.Panel1.TabIndex = 76
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(582, 399)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 13)
        Me.Label13.TabIndex = 75
        Me.Label13.Text = "Vencimientos"
        '
        'lvVencimientos
        '
        Me.lvVencimientos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvVencimientos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader20, Me.ColumnHeader30})
        Me.lvVencimientos.FullRowSelect = True
        Me.lvVencimientos.GridLines = True
        Me.lvVencimientos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvVencimientos.HideSelection = False
        Me.lvVencimientos.Location = New System.Drawing.Point(516, 417)
        Me.lvVencimientos.Name = "lvVencimientos"
        Me.lvVencimientos.Size = New System.Drawing.Size(194, 76)
        Me.lvVencimientos.TabIndex = 74
        Me.lvVencimientos.UseCompatibleStateImageBehavior = False
        Me.lvVencimientos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "id"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Vencimiento "
        Me.ColumnHeader20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader20.Width = 100
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Importe"
        Me.ColumnHeader30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader30.Width = 90
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(734, 483)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(347, 16)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "Total factura..............................................................."
        '
        'btnImportarPresupuesto
        '
        Me.btnImportarPresupuesto.BackColor = System.Drawing.SystemColors.Control
        Me.btnImportarPresupuesto.Image = My.Resources.Resources.application_put
        Me.btnImportarPresupuesto.Location = New System.Drawing.Point(1136, 12)
        Me.btnImportarPresupuesto.Name = "btnImportarPresupuesto"
        Me.btnImportarPresupuesto.Size = New System.Drawing.Size(23, 23)
        Me.btnImportarPresupuesto.TabIndex = 5
        Me.btnImportarPresupuesto.UseVisualStyleBackColor = False
        '
        'txtTotal
        '
        Me.txtTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(1127, 479)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(114, 22)
        Me.txtTotal.TabIndex = 72
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnModificarEspecificaciones)
        Me.GroupBox5.Controls.Add(Me.txtEspecificaciones)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 413)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(496, 88)
        Me.GroupBox5.TabIndex = 71
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Especificaciones"
        '
        'btnModificarEspecificaciones
        '
        Me.btnModificarEspecificaciones.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarEspecificaciones.Image = My.Resources.Resources.draw_freehand
        Me.btnModificarEspecificaciones.Location = New System.Drawing.Point(474, 3)
        Me.btnModificarEspecificaciones.Name = "btnModificarEspecificaciones"
        Me.btnModificarEspecificaciones.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarEspecificaciones.TabIndex = 15
        Me.btnModificarEspecificaciones.UseVisualStyleBackColor = False
        '
        'txtEspecificaciones
        '
        Me.txtEspecificaciones.BackColor = System.Drawing.Color.White
        Me.txtEspecificaciones.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEspecificaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEspecificaciones.Location = New System.Drawing.Point(6, 15)
        Me.txtEspecificaciones.Multiline = True
        Me.txtEspecificaciones.Name = "txtEspecificaciones"
        Me.txtEspecificaciones.ReadOnly = True
        Me.txtEspecificaciones.Size = New System.Drawing.Size(484, 65)
        Me.txtEspecificaciones.TabIndex = 66
        '
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 41)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(1235, 352)
        Me.lvListado.TabIndex = 18
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "referencia"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 320
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Detalle"
        Me.ColumnHeader2.Width = 450
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cant."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 50
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Precio"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Subtotal"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Dto"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 50
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Total"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "IVA"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 50
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Ret."
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 50
        '
        'lbidProyecto
        '
        Me.lbidProyecto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidProyecto.Location = New System.Drawing.Point(661, 12)
        Me.lbidProyecto.Name = "lbidProyecto"
        Me.lbidProyecto.Size = New System.Drawing.Size(30, 13)
        Me.lbidProyecto.TabIndex = 17
        Me.lbidProyecto.Visible = False
        '
        'btnEliminarPartida
        '
        Me.btnEliminarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarPartida.Location = New System.Drawing.Point(1169, 12)
        Me.btnEliminarPartida.Name = "btnEliminarPartida"
        Me.btnEliminarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarPartida.TabIndex = 5
        Me.btnEliminarPartida.UseVisualStyleBackColor = False
        '
        'btnModificarPartida
        '
        Me.btnModificarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarPartida.Location = New System.Drawing.Point(1194, 12)
        Me.btnModificarPartida.Name = "btnModificarPartida"
        Me.btnModificarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarPartida.TabIndex = 4
        Me.btnModificarPartida.UseVisualStyleBackColor = False
        '
        'btnAñadirPartida
        '
        Me.btnAñadirPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirPartida.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirPartida.Location = New System.Drawing.Point(1218, 12)
        Me.btnAñadirPartida.Name = "btnAñadirPartida"
        Me.btnAñadirPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirPartida.TabIndex = 3
        Me.btnAñadirPartida.UseVisualStyleBackColor = False
        '
        'lvTotales
        '
        Me.lvTotales.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvTotales.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29})
        Me.lvTotales.FullRowSelect = True
        Me.lvTotales.GridLines = True
        Me.lvTotales.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTotales.HideSelection = False
        Me.lvTotales.Location = New System.Drawing.Point(731, 399)
        Me.lvTotales.Name = "lvTotales"
        Me.lvTotales.Size = New System.Drawing.Size(510, 76)
        Me.lvTotales.TabIndex = 10
        Me.lvTotales.UseCompatibleStateImageBehavior = False
        Me.lvTotales.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "id"
        Me.ColumnHeader21.Width = 0
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "B. Imponible"
        Me.ColumnHeader22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader22.Width = 90
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "%"
        Me.ColumnHeader23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader23.Width = 40
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "IVA"
        Me.ColumnHeader24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader24.Width = 70
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "%"
        Me.ColumnHeader25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader25.Width = 40
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "R.E."
        Me.ColumnHeader26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader26.Width = 70
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "%"
        Me.ColumnHeader27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader27.Width = 40
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "Ret."
        Me.ColumnHeader28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader28.Width = 70
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Total"
        Me.ColumnHeader29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader29.Width = 90
        '
        'gb4
        '
        Me.gb4.Controls.Add(Me.chIgic)
        Me.gb4.Controls.Add(Me.txtNumero)
        Me.gb4.Controls.Add(Me.Label1)
        Me.gb4.Controls.Add(Me.txtSerie)
        Me.gb4.Controls.Add(Me.Label3)
        Me.gb4.Controls.Add(Me.txtFecha)
        Me.gb4.Controls.Add(Me.lbejercicio)
        Me.gb4.Location = New System.Drawing.Point(994, 84)
        Me.gb4.Name = "gb4"
        Me.gb4.Size = New System.Drawing.Size(261, 137)
        Me.gb4.TabIndex = 81
        Me.gb4.TabStop = False
        '
        'chIgic
        '
        Me.chIgic.AutoSize = True
        Me.chIgic.Location = New System.Drawing.Point(201, 110)
        Me.chIgic.Name = "chIgic"
        Me.chIgic.Size = New System.Drawing.Size(47, 17)
        Me.chIgic.TabIndex = 3
        Me.chIgic.Text = "IGIC"
        Me.chIgic.UseVisualStyleBackColor = True
        Me.chIgic.Visible = False
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(11, 708)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 82
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'imgVerifactu
        '
        Me.imgVerifactu.Image = My.Resources.Resources.verifactu
        Me.imgVerifactu.Location = New System.Drawing.Point(1157, 1)
        Me.imgVerifactu.Name = "imgVerifactu"
        Me.imgVerifactu.Size = New System.Drawing.Size(99, 24)
        Me.imgVerifactu.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgVerifactu.TabIndex = 83
        Me.imgVerifactu.TabStop = False
        Me.imgVerifactu.Visible = False
        '
        'frmEditarFacturaExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1261, 736)
        Me.Controls.Add(Me.imgVerifactu)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.gb4)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarFacturaExt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Factura"
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.pnIbam.ResumeLayout(False)
        Me.pnIbam.PerformLayout()
        Me.pnPlazos.ResumeLayout(False)
        Me.pnPlazos.PerformLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.pnMencion.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.gb4.ResumeLayout(False)
        Me.gb4.PerformLayout()
        CType(Me.imgVerifactu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
