Partial Class frmEditarAlbaranMecanica
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        gb2 = New GroupBox()
        Label16 = New Label()
        txtKms = New TextBox()
        txtNombreComercial = New ComboBox()
        txtVehiculo = New ComboBox()
        Label13 = New Label()
        GroupBox4 = New GroupBox()
        lbidcliente = New Label()
        lbTelefono = New Label()
        lbCif = New Label()
        lbPoblacion = New Label()
        lbdireccion = New Label()
        lbCliente = New Label()
        btnBuscarCliente = New Button()
        txtCif = New TextBox()
        gb1 = New GroupBox()
        txtActividad = New ComboBox()
        Label15 = New Label()
        txtFecha = New TextBox()
        Label1 = New Label()
        Label3 = New Label()
        txtNumero = New TextBox()
        lbejercicio = New Label()
        lbid = New Label()
        ToolStrip1 = New ToolStrip()
        btmImprimir = New ToolStripButton()
        btnGuardarPdf = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btnGenerarFactura = New ToolStripButton()
        Label2 = New Label()
        GroupBox1 = New GroupBox()
        gb4 = New GroupBox()
        btnModificarEspecificaciones = New Button()
        txtEspecificaciones = New TextBox()
        Label6 = New Label()
        txtTotalPartidas = New TextBox()
        lvTotalesPartida = New ListView()
        ColumnHeader21 = New ColumnHeader()
        ColumnHeader22 = New ColumnHeader()
        ColumnHeader23 = New ColumnHeader()
        ColumnHeader24 = New ColumnHeader()
        ColumnHeader29 = New ColumnHeader()
        pnEditarPartida = New GroupBox()
        txtDtoPartida = New TextBox()
        txtSubTotalPartida = New TextBox()
        Label8 = New Label()
        Label9 = New Label()
        txtIvaPartida = New ComboBox()
        lbtipoIvaPartida = New Label()
        Label10 = New Label()
        txtCantidadPartida = New TextBox()
        Label4 = New Label()
        btnBuscarPartida = New Button()
        txtTotalPartida = New TextBox()
        txtPrecioPartida = New TextBox()
        txtConceptoPartida = New TextBox()
        txtReferenciaPartida = New TextBox()
        lbIdProducto = New Label()
        lbFilaPartida = New Label()
        btnCancelarPartida = New Button()
        btnAceptarPartida = New Button()
        Label7 = New Label()
        Label12 = New Label()
        Label14 = New Label()
        Label5 = New Label()
        btnEliminarPartida = New Button()
        btnModificarPartida = New Button()
        btnAñadirPartida = New Button()
        lvPartidas = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader13 = New ColumnHeader()
        ColumnHeader20 = New ColumnHeader()
        chBloqueo = New CheckBox()
        tmBuscarPartida = New Timer(components)
        sfdPdf = New SaveFileDialog()
        chFacturado = New CheckBox()
        gb2.SuspendLayout()
        GroupBox4.SuspendLayout()
        gb1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        GroupBox1.SuspendLayout()
        gb4.SuspendLayout()
        pnEditarPartida.SuspendLayout()
        SuspendLayout()
        ' 
        ' gb2
        ' 
        gb2.Controls.Add(Label16)
        gb2.Controls.Add(txtKms)
        gb2.Controls.Add(txtNombreComercial)
        gb2.Controls.Add(txtVehiculo)
        gb2.Controls.Add(Label13)
        gb2.Controls.Add(GroupBox4)
        gb2.Controls.Add(btnBuscarCliente)
        gb2.Controls.Add(txtCif)
        gb2.Location = New Point(8, 88)
        gb2.Name = "gb2"
        gb2.Size = New Size(945, 101)
        gb2.TabIndex = 69
        gb2.TabStop = False
        ' 
        ' Label16
        ' 
        Label16.Location = New Point(522, 51)
        Label16.Name = "Label16"
        Label16.Size = New Size(42, 13)
        Label16.TabIndex = 52
        Label16.Text = "Kms:"
        Label16.TextAlign = ContentAlignment.TopRight
        ' 
        ' txtKms
        ' 
        txtKms.Location = New Point(566, 48)
        txtKms.Name = "txtKms"
        txtKms.Size = New Size(92, 20)
        txtKms.TabIndex = 51
        txtKms.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtNombreComercial
        ' 
        txtNombreComercial.DropDownStyle = ComboBoxStyle.DropDownList
        txtNombreComercial.FormattingEnabled = True
        txtNombreComercial.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE"})
        txtNombreComercial.Location = New Point(123, 19)
        txtNombreComercial.Name = "txtNombreComercial"
        txtNombreComercial.Size = New Size(535, 21)
        txtNombreComercial.TabIndex = 50
        ' 
        ' txtVehiculo
        ' 
        txtVehiculo.DropDownStyle = ComboBoxStyle.DropDownList
        txtVehiculo.FormattingEnabled = True
        txtVehiculo.Location = New Point(123, 47)
        txtVehiculo.Name = "txtVehiculo"
        txtVehiculo.Size = New Size(393, 21)
        txtVehiculo.TabIndex = 49
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Location = New Point(66, 50)
        Label13.Name = "Label13"
        Label13.Size = New Size(51, 13)
        Label13.TabIndex = 48
        Label13.Text = "Vehiculo:"
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(lbidcliente)
        GroupBox4.Controls.Add(lbTelefono)
        GroupBox4.Controls.Add(lbCif)
        GroupBox4.Controls.Add(lbPoblacion)
        GroupBox4.Controls.Add(lbdireccion)
        GroupBox4.Controls.Add(lbCliente)
        GroupBox4.Location = New Point(664, 9)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(276, 88)
        GroupBox4.TabIndex = 29
        GroupBox4.TabStop = False
        GroupBox4.Text = "Datos de Cliente"
        ' 
        ' lbidcliente
        ' 
        lbidcliente.BorderStyle = BorderStyle.FixedSingle
        lbidcliente.Location = New Point(226, 71)
        lbidcliente.Name = "lbidcliente"
        lbidcliente.Size = New Size(43, 15)
        lbidcliente.TabIndex = 2
        lbidcliente.Text = "0"
        lbidcliente.Visible = False
        ' 
        ' lbTelefono
        ' 
        lbTelefono.Location = New Point(120, 65)
        lbTelefono.Name = "lbTelefono"
        lbTelefono.Size = New Size(149, 15)
        lbTelefono.TabIndex = 2
        lbTelefono.TextAlign = ContentAlignment.TopRight
        ' 
        ' lbCif
        ' 
        lbCif.Location = New Point(13, 65)
        lbCif.Name = "lbCif"
        lbCif.Size = New Size(101, 15)
        lbCif.TabIndex = 2
        ' 
        ' lbPoblacion
        ' 
        lbPoblacion.Location = New Point(13, 50)
        lbPoblacion.Name = "lbPoblacion"
        lbPoblacion.Size = New Size(256, 15)
        lbPoblacion.TabIndex = 2
        ' 
        ' lbdireccion
        ' 
        lbdireccion.Location = New Point(13, 35)
        lbdireccion.Name = "lbdireccion"
        lbdireccion.Size = New Size(256, 15)
        lbdireccion.TabIndex = 2
        ' 
        ' lbCliente
        ' 
        lbCliente.Location = New Point(13, 20)
        lbCliente.Name = "lbCliente"
        lbCliente.Size = New Size(256, 15)
        lbCliente.TabIndex = 2
        ' 
        ' btnBuscarCliente
        ' 
        btnBuscarCliente.BackColor = SystemColors.Control
        btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        btnBuscarCliente.Location = New Point(95, 18)
        btnBuscarCliente.Name = "btnBuscarCliente"
        btnBuscarCliente.Size = New Size(22, 22)
        btnBuscarCliente.TabIndex = 28
        btnBuscarCliente.UseVisualStyleBackColor = False
        ' 
        ' txtCif
        ' 
        txtCif.Location = New Point(9, 19)
        txtCif.Name = "txtCif"
        txtCif.Size = New Size(95, 20)
        txtCif.TabIndex = 0
        ' 
        ' gb1
        ' 
        gb1.Controls.Add(txtActividad)
        gb1.Controls.Add(Label15)
        gb1.Controls.Add(txtFecha)
        gb1.Controls.Add(Label1)
        gb1.Controls.Add(Label3)
        gb1.Controls.Add(txtNumero)
        gb1.Controls.Add(lbejercicio)
        gb1.Location = New Point(8, 46)
        gb1.Name = "gb1"
        gb1.Size = New Size(945, 40)
        gb1.TabIndex = 71
        gb1.TabStop = False
        ' 
        ' txtActividad
        ' 
        txtActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        txtActividad.DropDownStyle = ComboBoxStyle.DropDownList
        txtActividad.FlatStyle = FlatStyle.Flat
        txtActividad.FormattingEnabled = True
        txtActividad.Location = New Point(63, 13)
        txtActividad.Name = "txtActividad"
        txtActividad.Size = New Size(589, 21)
        txtActividad.TabIndex = 95
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(9, 16)
        Label15.Name = "Label15"
        Label15.Size = New Size(54, 13)
        Label15.TabIndex = 94
        Label15.Text = "Actividad:"
        ' 
        ' txtFecha
        ' 
        txtFecha.Location = New Point(873, 13)
        txtFecha.Name = "txtFecha"
        txtFecha.Size = New Size(35, 20)
        txtFecha.TabIndex = 8
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(658, 16)
        Label1.Name = "Label1"
        Label1.Size = New Size(47, 13)
        Label1.TabIndex = 9
        Label1.Text = "Numero:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(834, 16)
        Label3.Name = "Label3"
        Label3.Size = New Size(40, 13)
        Label3.TabIndex = 9
        Label3.Text = "Fecha:"
        ' 
        ' txtNumero
        ' 
        txtNumero.Location = New Point(709, 13)
        txtNumero.Name = "txtNumero"
        txtNumero.Size = New Size(69, 20)
        txtNumero.TabIndex = 8
        txtNumero.TextAlign = HorizontalAlignment.Right
        ' 
        ' lbejercicio
        ' 
        lbejercicio.AutoSize = True
        lbejercicio.Location = New Point(906, 16)
        lbejercicio.Name = "lbejercicio"
        lbejercicio.Size = New Size(0, 13)
        lbejercicio.TabIndex = 7
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(621, 31)
        lbid.Name = "lbid"
        lbid.Size = New Size(27, 15)
        lbid.TabIndex = 68
        lbid.Visible = False
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btmImprimir, btnGuardarPdf, ToolStripSeparator1, btnGenerarFactura})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(959, 25)
        ToolStrip1.TabIndex = 70
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' btmImprimir
        ' 
        btmImprimir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btmImprimir.Image = My.Resources.Resources.document_print_4
        btmImprimir.ImageTransparentColor = Color.Magenta
        btmImprimir.Name = "btmImprimir"
        btmImprimir.Size = New Size(23, 22)
        btmImprimir.Text = "Imprimir"
        ' 
        ' btnGuardarPdf
        ' 
        btnGuardarPdf.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        btnGuardarPdf.ImageTransparentColor = Color.Magenta
        btnGuardarPdf.Name = "btnGuardarPdf"
        btnGuardarPdf.Size = New Size(23, 22)
        btnGuardarPdf.Text = "Guardar en PDF"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 25)
        ' 
        ' btnGenerarFactura
        ' 
        btnGenerarFactura.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnGenerarFactura.Image = My.Resources.Resources.edit_find_and_replace_2
        btnGenerarFactura.ImageTransparentColor = Color.Magenta
        btnGenerarFactura.Name = "btnGenerarFactura"
        btnGenerarFactura.Size = New Size(23, 22)
        btnGenerarFactura.Text = "Generar factura"
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.Green
        Label2.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.White
        Label2.Location = New Point(5, 28)
        Label2.Name = "Label2"
        Label2.Size = New Size(948, 18)
        Label2.TabIndex = 72
        Label2.Text = "Albaran"
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(gb4)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(txtTotalPartidas)
        GroupBox1.Controls.Add(lvTotalesPartida)
        GroupBox1.Controls.Add(pnEditarPartida)
        GroupBox1.Controls.Add(btnEliminarPartida)
        GroupBox1.Controls.Add(btnModificarPartida)
        GroupBox1.Controls.Add(btnAñadirPartida)
        GroupBox1.Controls.Add(lvPartidas)
        GroupBox1.Location = New Point(8, 189)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(945, 393)
        GroupBox1.TabIndex = 73
        GroupBox1.TabStop = False
        ' 
        ' gb4
        ' 
        gb4.Controls.Add(btnModificarEspecificaciones)
        gb4.Controls.Add(txtEspecificaciones)
        gb4.Location = New Point(7, 285)
        gb4.Name = "gb4"
        gb4.Size = New Size(625, 97)
        gb4.TabIndex = 84
        gb4.TabStop = False
        gb4.Text = "Especificaciones"
        ' 
        ' btnModificarEspecificaciones
        ' 
        btnModificarEspecificaciones.BackColor = SystemColors.Control
        btnModificarEspecificaciones.Image = My.Resources.Resources.draw_freehand
        btnModificarEspecificaciones.Location = New Point(601, 1)
        btnModificarEspecificaciones.Name = "btnModificarEspecificaciones"
        btnModificarEspecificaciones.Size = New Size(23, 23)
        btnModificarEspecificaciones.TabIndex = 15
        btnModificarEspecificaciones.UseVisualStyleBackColor = False
        ' 
        ' txtEspecificaciones
        ' 
        txtEspecificaciones.BackColor = Color.White
        txtEspecificaciones.BorderStyle = BorderStyle.None
        txtEspecificaciones.Enabled = False
        txtEspecificaciones.Font = New Font("Microsoft Sans Serif", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtEspecificaciones.Location = New Point(10, 14)
        txtEspecificaciones.Multiline = True
        txtEspecificaciones.Name = "txtEspecificaciones"
        txtEspecificaciones.Size = New Size(610, 77)
        txtEspecificaciones.TabIndex = 66
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label6.ForeColor = Color.Blue
        Label6.Location = New Point(645, 366)
        Label6.Name = "Label6"
        Label6.Size = New Size(176, 16)
        Label6.TabIndex = 83
        Label6.Text = "Total ................................"
        ' 
        ' txtTotalPartidas
        ' 
        txtTotalPartidas.BorderStyle = BorderStyle.FixedSingle
        txtTotalPartidas.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        txtTotalPartidas.Location = New Point(847, 365)
        txtTotalPartidas.Name = "txtTotalPartidas"
        txtTotalPartidas.ReadOnly = True
        txtTotalPartidas.Size = New Size(91, 20)
        txtTotalPartidas.TabIndex = 82
        txtTotalPartidas.TextAlign = HorizontalAlignment.Right
        ' 
        ' lvTotalesPartida
        ' 
        lvTotalesPartida.BorderStyle = BorderStyle.None
        lvTotalesPartida.Columns.AddRange(New ColumnHeader() {ColumnHeader21, ColumnHeader22, ColumnHeader23, ColumnHeader24, ColumnHeader29})
        lvTotalesPartida.FullRowSelect = True
        lvTotalesPartida.GridLines = True
        lvTotalesPartida.HeaderStyle = ColumnHeaderStyle.Nonclickable
        lvTotalesPartida.HideSelection = False
        lvTotalesPartida.Location = New Point(648, 286)
        lvTotalesPartida.Name = "lvTotalesPartida"
        lvTotalesPartida.Size = New Size(291, 76)
        lvTotalesPartida.TabIndex = 81
        lvTotalesPartida.UseCompatibleStateImageBehavior = False
        lvTotalesPartida.View = View.Details
        ' 
        ' ColumnHeader21
        ' 
        ColumnHeader21.Text = "id"
        ColumnHeader21.Width = 0
        ' 
        ' ColumnHeader22
        ' 
        ColumnHeader22.Text = "B. Imponible"
        ColumnHeader22.TextAlign = HorizontalAlignment.Right
        ColumnHeader22.Width = 90
        ' 
        ' ColumnHeader23
        ' 
        ColumnHeader23.Text = "%"
        ColumnHeader23.TextAlign = HorizontalAlignment.Right
        ColumnHeader23.Width = 40
        ' 
        ' ColumnHeader24
        ' 
        ColumnHeader24.Text = "IVA"
        ColumnHeader24.TextAlign = HorizontalAlignment.Right
        ColumnHeader24.Width = 70
        ' 
        ' ColumnHeader29
        ' 
        ColumnHeader29.Text = "Total"
        ColumnHeader29.TextAlign = HorizontalAlignment.Right
        ColumnHeader29.Width = 90
        ' 
        ' pnEditarPartida
        ' 
        pnEditarPartida.Controls.Add(txtDtoPartida)
        pnEditarPartida.Controls.Add(txtSubTotalPartida)
        pnEditarPartida.Controls.Add(Label8)
        pnEditarPartida.Controls.Add(Label9)
        pnEditarPartida.Controls.Add(txtIvaPartida)
        pnEditarPartida.Controls.Add(lbtipoIvaPartida)
        pnEditarPartida.Controls.Add(Label10)
        pnEditarPartida.Controls.Add(txtCantidadPartida)
        pnEditarPartida.Controls.Add(Label4)
        pnEditarPartida.Controls.Add(btnBuscarPartida)
        pnEditarPartida.Controls.Add(txtTotalPartida)
        pnEditarPartida.Controls.Add(txtPrecioPartida)
        pnEditarPartida.Controls.Add(txtConceptoPartida)
        pnEditarPartida.Controls.Add(txtReferenciaPartida)
        pnEditarPartida.Controls.Add(lbIdProducto)
        pnEditarPartida.Controls.Add(lbFilaPartida)
        pnEditarPartida.Controls.Add(btnCancelarPartida)
        pnEditarPartida.Controls.Add(btnAceptarPartida)
        pnEditarPartida.Controls.Add(Label7)
        pnEditarPartida.Controls.Add(Label12)
        pnEditarPartida.Controls.Add(Label14)
        pnEditarPartida.Controls.Add(Label5)
        pnEditarPartida.Location = New Point(2, 134)
        pnEditarPartida.Name = "pnEditarPartida"
        pnEditarPartida.Size = New Size(943, 55)
        pnEditarPartida.TabIndex = 80
        pnEditarPartida.TabStop = False
        pnEditarPartida.Visible = False
        ' 
        ' txtDtoPartida
        ' 
        txtDtoPartida.Location = New Point(719, 29)
        txtDtoPartida.Name = "txtDtoPartida"
        txtDtoPartida.Size = New Size(31, 20)
        txtDtoPartida.TabIndex = 102
        txtDtoPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtSubTotalPartida
        ' 
        txtSubTotalPartida.Location = New Point(652, 29)
        txtSubTotalPartida.Name = "txtSubTotalPartida"
        txtSubTotalPartida.ReadOnly = True
        txtSubTotalPartida.Size = New Size(66, 20)
        txtSubTotalPartida.TabIndex = 103
        txtSubTotalPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(716, 13)
        Label8.Name = "Label8"
        Label8.Size = New Size(27, 13)
        Label8.TabIndex = 100
        Label8.Text = "Dto:"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(645, 13)
        Label9.Name = "Label9"
        Label9.Size = New Size(49, 13)
        Label9.TabIndex = 101
        Label9.Text = "Subtotal:"
        ' 
        ' txtIvaPartida
        ' 
        txtIvaPartida.DropDownStyle = ComboBoxStyle.DropDownList
        txtIvaPartida.FormattingEnabled = True
        txtIvaPartida.Location = New Point(837, 29)
        txtIvaPartida.Name = "txtIvaPartida"
        txtIvaPartida.Size = New Size(52, 21)
        txtIvaPartida.TabIndex = 19
        ' 
        ' lbtipoIvaPartida
        ' 
        lbtipoIvaPartida.BorderStyle = BorderStyle.FixedSingle
        lbtipoIvaPartida.Location = New Point(792, 0)
        lbtipoIvaPartida.Name = "lbtipoIvaPartida"
        lbtipoIvaPartida.Size = New Size(69, 13)
        lbtipoIvaPartida.TabIndex = 20
        lbtipoIvaPartida.Visible = False
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(834, 14)
        Label10.Name = "Label10"
        Label10.Size = New Size(27, 13)
        Label10.TabIndex = 18
        Label10.Text = "IVA:"
        ' 
        ' txtCantidadPartida
        ' 
        txtCantidadPartida.Location = New Point(538, 29)
        txtCantidadPartida.Name = "txtCantidadPartida"
        txtCantidadPartida.Size = New Size(42, 20)
        txtCantidadPartida.TabIndex = 3
        txtCantidadPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(536, 12)
        Label4.Name = "Label4"
        Label4.Size = New Size(32, 13)
        Label4.TabIndex = 10
        Label4.Text = "Cant."
        ' 
        ' btnBuscarPartida
        ' 
        btnBuscarPartida.BackColor = SystemColors.Control
        btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        btnBuscarPartida.Location = New Point(513, 28)
        btnBuscarPartida.Name = "btnBuscarPartida"
        btnBuscarPartida.Size = New Size(20, 20)
        btnBuscarPartida.TabIndex = 2
        btnBuscarPartida.UseVisualStyleBackColor = False
        ' 
        ' txtTotalPartida
        ' 
        txtTotalPartida.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        txtTotalPartida.Enabled = False
        txtTotalPartida.Location = New Point(752, 29)
        txtTotalPartida.Name = "txtTotalPartida"
        txtTotalPartida.Size = New Size(81, 20)
        txtTotalPartida.TabIndex = 8
        txtTotalPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecioPartida
        ' 
        txtPrecioPartida.Location = New Point(584, 29)
        txtPrecioPartida.Name = "txtPrecioPartida"
        txtPrecioPartida.Size = New Size(64, 20)
        txtPrecioPartida.TabIndex = 4
        txtPrecioPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtConceptoPartida
        ' 
        txtConceptoPartida.Location = New Point(83, 29)
        txtConceptoPartida.Name = "txtConceptoPartida"
        txtConceptoPartida.Size = New Size(437, 20)
        txtConceptoPartida.TabIndex = 1
        ' 
        ' txtReferenciaPartida
        ' 
        txtReferenciaPartida.Location = New Point(7, 29)
        txtReferenciaPartida.Name = "txtReferenciaPartida"
        txtReferenciaPartida.Size = New Size(70, 20)
        txtReferenciaPartida.TabIndex = 0
        ' 
        ' lbIdProducto
        ' 
        lbIdProducto.BorderStyle = BorderStyle.FixedSingle
        lbIdProducto.Location = New Point(36, 12)
        lbIdProducto.Name = "lbIdProducto"
        lbIdProducto.Size = New Size(30, 13)
        lbIdProducto.TabIndex = 17
        lbIdProducto.Text = "0"
        lbIdProducto.Visible = False
        ' 
        ' lbFilaPartida
        ' 
        lbFilaPartida.BorderStyle = BorderStyle.FixedSingle
        lbFilaPartida.Location = New Point(141, 11)
        lbFilaPartida.Name = "lbFilaPartida"
        lbFilaPartida.Size = New Size(30, 13)
        lbFilaPartida.TabIndex = 17
        lbFilaPartida.Visible = False
        ' 
        ' btnCancelarPartida
        ' 
        btnCancelarPartida.BackColor = SystemColors.Control
        btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarPartida.Location = New Point(916, 26)
        btnCancelarPartida.Name = "btnCancelarPartida"
        btnCancelarPartida.Size = New Size(23, 23)
        btnCancelarPartida.TabIndex = 6
        btnCancelarPartida.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarPartida
        ' 
        btnAceptarPartida.BackColor = SystemColors.Control
        btnAceptarPartida.Image = My.Resources.Resources.dialog_accept1
        btnAceptarPartida.Location = New Point(893, 26)
        btnAceptarPartida.Name = "btnAceptarPartida"
        btnAceptarPartida.Size = New Size(23, 23)
        btnAceptarPartida.TabIndex = 5
        btnAceptarPartida.UseVisualStyleBackColor = False
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(749, 14)
        Label7.Name = "Label7"
        Label7.Size = New Size(34, 13)
        Label7.TabIndex = 10
        Label7.Text = "Total:"
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(581, 14)
        Label12.Name = "Label12"
        Label12.Size = New Size(40, 13)
        Label12.TabIndex = 10
        Label12.Text = "Precio:"
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Location = New Point(82, 13)
        Label14.Name = "Label14"
        Label14.Size = New Size(53, 13)
        Label14.TabIndex = 10
        Label14.Text = "Concepto"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(6, 13)
        Label5.Name = "Label5"
        Label5.Size = New Size(30, 13)
        Label5.TabIndex = 10
        Label5.Text = "Ref.:"
        ' 
        ' btnEliminarPartida
        ' 
        btnEliminarPartida.BackColor = SystemColors.Control
        btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        btnEliminarPartida.Location = New Point(866, 11)
        btnEliminarPartida.Name = "btnEliminarPartida"
        btnEliminarPartida.Size = New Size(23, 23)
        btnEliminarPartida.TabIndex = 79
        btnEliminarPartida.UseVisualStyleBackColor = False
        ' 
        ' btnModificarPartida
        ' 
        btnModificarPartida.BackColor = SystemColors.Control
        btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        btnModificarPartida.Location = New Point(891, 11)
        btnModificarPartida.Name = "btnModificarPartida"
        btnModificarPartida.Size = New Size(23, 23)
        btnModificarPartida.TabIndex = 78
        btnModificarPartida.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirPartida
        ' 
        btnAñadirPartida.AccessibleRole = AccessibleRole.WhiteSpace
        btnAñadirPartida.BackColor = SystemColors.Control
        btnAñadirPartida.Image = My.Resources.Resources.list_add_5
        btnAñadirPartida.Location = New Point(915, 11)
        btnAñadirPartida.Name = "btnAñadirPartida"
        btnAñadirPartida.Size = New Size(23, 23)
        btnAñadirPartida.TabIndex = 77
        btnAñadirPartida.UseVisualStyleBackColor = False
        ' 
        ' lvPartidas
        ' 
        lvPartidas.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader5, ColumnHeader7, ColumnHeader4, ColumnHeader6, ColumnHeader8, ColumnHeader13, ColumnHeader20})
        lvPartidas.FullRowSelect = True
        lvPartidas.GridLines = True
        lvPartidas.HideSelection = False
        lvPartidas.Location = New Point(6, 39)
        lvPartidas.Name = "lvPartidas"
        lvPartidas.Size = New Size(933, 245)
        lvPartidas.TabIndex = 76
        lvPartidas.UseCompatibleStateImageBehavior = False
        lvPartidas.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "idProducto"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Referencia"
        ColumnHeader2.Width = 70
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Concepto"
        ColumnHeader3.Width = 460
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Cant."
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ColumnHeader5.Width = 50
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "Precio"
        ColumnHeader7.TextAlign = HorizontalAlignment.Right
        ColumnHeader7.Width = 80
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Subtotal"
        ColumnHeader4.TextAlign = HorizontalAlignment.Right
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Dto"
        ColumnHeader6.TextAlign = HorizontalAlignment.Right
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "Total"
        ColumnHeader8.TextAlign = HorizontalAlignment.Right
        ColumnHeader8.Width = 80
        ' 
        ' ColumnHeader13
        ' 
        ColumnHeader13.Text = "IVA"
        ColumnHeader13.TextAlign = HorizontalAlignment.Right
        ColumnHeader13.Width = 50
        ' 
        ' ColumnHeader20
        ' 
        ColumnHeader20.Text = "tipoIva"
        ColumnHeader20.Width = 0
        ' 
        ' chBloqueo
        ' 
        chBloqueo.AutoSize = True
        chBloqueo.ForeColor = Color.Red
        chBloqueo.Location = New Point(11, 571)
        chBloqueo.Name = "chBloqueo"
        chBloqueo.Size = New Size(65, 17)
        chBloqueo.TabIndex = 74
        chBloqueo.Text = "Bloqueo"
        chBloqueo.UseVisualStyleBackColor = True
        chBloqueo.Visible = False
        ' 
        ' tmBuscarPartida
        ' 
        tmBuscarPartida.Interval = 300
        ' 
        ' sfdPdf
        ' 
        sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        sfdPdf.Title = "Guardar Pdf"
        ' 
        ' chFacturado
        ' 
        chFacturado.AutoSize = True
        chFacturado.BackColor = Color.Green
        chFacturado.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        chFacturado.ForeColor = Color.Pink
        chFacturado.Location = New Point(800, 28)
        chFacturado.Name = "chFacturado"
        chFacturado.Size = New Size(149, 17)
        chFacturado.TabIndex = 77
        chFacturado.Text = "Pendiente de facturar"
        chFacturado.UseVisualStyleBackColor = False
        ' 
        ' frmEditarAlbaranMecanica
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(959, 594)
        Controls.Add(chFacturado)
        Controls.Add(chBloqueo)
        Controls.Add(GroupBox1)
        Controls.Add(gb2)
        Controls.Add(gb1)
        Controls.Add(lbid)
        Controls.Add(ToolStrip1)
        Controls.Add(Label2)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmEditarAlbaranMecanica"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Editar Albaran"
        gb2.ResumeLayout(False)
        gb2.PerformLayout()
        GroupBox4.ResumeLayout(False)
        gb1.ResumeLayout(False)
        gb1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        gb4.ResumeLayout(False)
        gb4.PerformLayout()
        pnEditarPartida.ResumeLayout(False)
        pnEditarPartida.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
End Class
