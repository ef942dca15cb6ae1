Partial Class frmEditarOrdenTrabajoMecanica
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Label2 = New Label()
        gb2 = New GroupBox()
        txtVehiculo = New ComboBox()
        Label13 = New Label()
        txtNombreCliente = New TextBox()
        GroupBox4 = New GroupBox()
        lbidcliente = New Label()
        lbTelefono = New Label()
        lbCif = New Label()
        lbPoblacion = New Label()
        lbdireccion = New Label()
        lbCliente = New Label()
        btnBuscarCliente = New Button()
        txtKilometros = New TextBox()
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
        btnAñadir = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btmImprimir = New ToolStripButton()
        btnGuardarPdf = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        btnGenerarAlbaran = New ToolStripButton()
        TabControl1 = New TabControl()
        TabPage1 = New TabPage()
        Label6 = New Label()
        txtTotalOrdenes = New TextBox()
        lvTotalesOrden = New ListView()
        ColumnHeader21 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader22 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader23 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader24 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader29 = CType(New ColumnHeader(), ColumnHeader)
        pnEditarOrden = New GroupBox()
        txtIvaOrden = New ComboBox()
        lbtipoIvaOrden = New Label()
        Label10 = New Label()
        txtCantidadOrden = New TextBox()
        Label4 = New Label()
        btnBuscarOrden = New Button()
        txtSubtotalOrden = New TextBox()
        txtTotalOrden = New TextBox()
        txtDtoOrden = New TextBox()
        txtPrecioOrden = New TextBox()
        txtConceptoOrden = New TextBox()
        txtReferenciaOrden = New TextBox()
        lbFilaOrden = New Label()
        btnCancelarOrden = New Button()
        Label20 = New Label()
        btnAceptarOrden = New Button()
        Label21 = New Label()
        Label7 = New Label()
        Label12 = New Label()
        Label14 = New Label()
        Label5 = New Label()
        btnEliminarOrden = New Button()
        btnModificarOrden = New Button()
        btnAñadirOrden = New Button()
        lvOrdenes = New ListView()
        ColumnHeader1 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader2 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader3 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader5 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader7 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader27 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader28 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader8 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader13 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader20 = CType(New ColumnHeader(), ColumnHeader)
        TabPage2 = New TabPage()
        Label11 = New Label()
        txtTotalMateriales = New TextBox()
        lvTotalesMateriales = New ListView()
        ColumnHeader15 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader16 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader17 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader18 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader19 = CType(New ColumnHeader(), ColumnHeader)
        pnEditarMaterial = New GroupBox()
        txtDtoMaterial = New TextBox()
        Label26 = New Label()
        lbIdProducto = New Label()
        txtIvaMaterial = New ComboBox()
        lbTipoIvaMaterial = New Label()
        Label8 = New Label()
        txtCantidadMaterial = New TextBox()
        Label9 = New Label()
        btnBuscarmaterial = New Button()
        txtSubtotalMaterial = New TextBox()
        txtTotalMaterial = New TextBox()
        txtPrecioMaterial = New TextBox()
        txtConceptoMaterial = New TextBox()
        txtReferenciaMaterial = New TextBox()
        lbFilaMaterial = New Label()
        btnCancelarMaterial = New Button()
        Label25 = New Label()
        btnAceptarMaterial = New Button()
        Label16 = New Label()
        Label17 = New Label()
        Label18 = New Label()
        Label19 = New Label()
        btnEliminarMaterial = New Button()
        btnModificarMaterial = New Button()
        btnAñadirMaterial = New Button()
        lvMateriales = New ListView()
        ColumnHeader4 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader6 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader9 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader10 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader11 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader30 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader31 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader12 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader14 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader25 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader26 = CType(New ColumnHeader(), ColumnHeader)
        chBloqueo = New CheckBox()
        tmBuscarProducto = New Timer(components)
        tmBuscarServicio = New Timer(components)
        Panel2 = New Panel()
        txtTotalServ = New TextBox()
        Label22 = New Label()
        txtTotalMater = New TextBox()
        Label23 = New Label()
        txtTotalOrd = New TextBox()
        Label24 = New Label()
        gb4 = New GroupBox()
        btnModificarEspecificaciones = New Button()
        txtEspecificaciones = New TextBox()
        sfdPdf = New SaveFileDialog()
        chCompletado = New CheckBox()
        gb2.SuspendLayout()
        GroupBox4.SuspendLayout()
        gb1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        TabControl1.SuspendLayout()
        TabPage1.SuspendLayout()
        pnEditarOrden.SuspendLayout()
        TabPage2.SuspendLayout()
        pnEditarMaterial.SuspendLayout()
        Panel2.SuspendLayout()
        gb4.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.Green
        Label2.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.White
        Label2.Location = New Point(5, 28)
        Label2.Name = "Label2"
        Label2.Size = New Size(948, 18)
        Label2.TabIndex = 67
        Label2.Text = "Orden de trabajo"
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' gb2
        ' 
        gb2.Controls.Add(txtVehiculo)
        gb2.Controls.Add(Label13)
        gb2.Controls.Add(txtNombreCliente)
        gb2.Controls.Add(GroupBox4)
        gb2.Controls.Add(btnBuscarCliente)
        gb2.Controls.Add(txtKilometros)
        gb2.Controls.Add(txtCif)
        gb2.Location = New Point(8, 88)
        gb2.Name = "gb2"
        gb2.Size = New Size(945, 101)
        gb2.TabIndex = 64
        gb2.TabStop = False
        ' 
        ' txtVehiculo
        ' 
        txtVehiculo.DropDownStyle = ComboBoxStyle.DropDownList
        txtVehiculo.FormattingEnabled = True
        txtVehiculo.Location = New Point(123, 47)
        txtVehiculo.Name = "txtVehiculo"
        txtVehiculo.Size = New Size(432, 21)
        txtVehiculo.TabIndex = 49
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Location = New Point(12, 50)
        Label13.Name = "Label13"
        Label13.Size = New Size(104, 13)
        Label13.TabIndex = 48
        Label13.Text = "Vehiculo/Kilometros:"
        ' 
        ' txtNombreCliente
        ' 
        txtNombreCliente.Enabled = False
        txtNombreCliente.Location = New Point(123, 18)
        txtNombreCliente.Name = "txtNombreCliente"
        txtNombreCliente.Size = New Size(535, 20)
        txtNombreCliente.TabIndex = 47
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
        lbTelefono.Location = New Point(117, 65)
        lbTelefono.Name = "lbTelefono"
        lbTelefono.Size = New Size(153, 15)
        lbTelefono.TabIndex = 3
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
        ' txtKilometros
        ' 
        txtKilometros.Location = New Point(563, 48)
        txtKilometros.Name = "txtKilometros"
        txtKilometros.Size = New Size(95, 20)
        txtKilometros.TabIndex = 0
        txtKilometros.TextAlign = HorizontalAlignment.Right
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
        gb1.TabIndex = 66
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
        lbid.TabIndex = 2
        lbid.Visible = False
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnEliminar, ToolStripSeparator1, btmImprimir, btnGuardarPdf, ToolStripSeparator2, btnGenerarAlbaran})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(959, 25)
        ToolStrip1.TabIndex = 65
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' btnAñadir
        ' 
        btnAñadir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnAñadir.Image = My.Resources.Resources.list_add
        btnAñadir.ImageTransparentColor = Color.Magenta
        btnAñadir.Name = "btnAñadir"
        btnAñadir.Size = New Size(23, 22)
        btnAñadir.Text = "Nueva factura"
        btnAñadir.Visible = False
        ' 
        ' btnEliminar
        ' 
        btnEliminar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnEliminar.Image = My.Resources.Resources.dialog_close_2
        btnEliminar.ImageTransparentColor = Color.Magenta
        btnEliminar.Name = "btnEliminar"
        btnEliminar.Size = New Size(23, 22)
        btnEliminar.Text = "Eliminar factura"
        btnEliminar.Visible = False
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 25)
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
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' btnGenerarAlbaran
        ' 
        btnGenerarAlbaran.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnGenerarAlbaran.Image = My.Resources.Resources.edit_find_and_replace_2
        btnGenerarAlbaran.ImageTransparentColor = Color.Magenta
        btnGenerarAlbaran.Name = "btnGenerarAlbaran"
        btnGenerarAlbaran.Size = New Size(23, 22)
        btnGenerarAlbaran.Text = "Generar albaran"
        ' 
        ' TabControl1
        ' 
        TabControl1.Controls.Add(TabPage1)
        TabControl1.Controls.Add(TabPage2)
        TabControl1.Location = New Point(8, 191)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(945, 412)
        TabControl1.TabIndex = 68
        ' 
        ' TabPage1
        ' 
        TabPage1.BackColor = Color.White
        TabPage1.Controls.Add(Label6)
        TabPage1.Controls.Add(txtTotalOrdenes)
        TabPage1.Controls.Add(lvTotalesOrden)
        TabPage1.Controls.Add(pnEditarOrden)
        TabPage1.Controls.Add(btnEliminarOrden)
        TabPage1.Controls.Add(btnModificarOrden)
        TabPage1.Controls.Add(btnAñadirOrden)
        TabPage1.Controls.Add(lvOrdenes)
        TabPage1.Location = New Point(4, 22)
        TabPage1.Name = "TabPage1"
        TabPage1.Padding = New Padding(3)
        TabPage1.Size = New Size(937, 386)
        TabPage1.TabIndex = 0
        TabPage1.Text = "Defectos/Causa"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label6.ForeColor = Color.Blue
        Label6.Location = New Point(637, 363)
        Label6.Name = "Label6"
        Label6.Size = New Size(199, 16)
        Label6.TabIndex = 75
        Label6.Text = "Total servicios......................"
        ' 
        ' txtTotalOrdenes
        ' 
        txtTotalOrdenes.BorderStyle = BorderStyle.FixedSingle
        txtTotalOrdenes.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        txtTotalOrdenes.Location = New Point(839, 362)
        txtTotalOrdenes.Name = "txtTotalOrdenes"
        txtTotalOrdenes.ReadOnly = True
        txtTotalOrdenes.Size = New Size(91, 20)
        txtTotalOrdenes.TabIndex = 74
        txtTotalOrdenes.TextAlign = HorizontalAlignment.Right
        ' 
        ' lvTotalesOrden
        ' 
        lvTotalesOrden.BorderStyle = BorderStyle.None
        lvTotalesOrden.Columns.AddRange(New ColumnHeader() {ColumnHeader21, ColumnHeader22, ColumnHeader23, ColumnHeader24, ColumnHeader29})
        lvTotalesOrden.FullRowSelect = True
        lvTotalesOrden.GridLines = True
        lvTotalesOrden.HeaderStyle = ColumnHeaderStyle.Nonclickable
        lvTotalesOrden.HideSelection = False
        lvTotalesOrden.Location = New Point(640, 283)
        lvTotalesOrden.Name = "lvTotalesOrden"
        lvTotalesOrden.Size = New Size(291, 76)
        lvTotalesOrden.TabIndex = 24
        lvTotalesOrden.UseCompatibleStateImageBehavior = False
        lvTotalesOrden.View = View.Details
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
        ' pnEditarOrden
        ' 
        pnEditarOrden.Controls.Add(txtIvaOrden)
        pnEditarOrden.Controls.Add(lbtipoIvaOrden)
        pnEditarOrden.Controls.Add(Label10)
        pnEditarOrden.Controls.Add(txtCantidadOrden)
        pnEditarOrden.Controls.Add(Label4)
        pnEditarOrden.Controls.Add(btnBuscarOrden)
        pnEditarOrden.Controls.Add(txtSubtotalOrden)
        pnEditarOrden.Controls.Add(txtTotalOrden)
        pnEditarOrden.Controls.Add(txtDtoOrden)
        pnEditarOrden.Controls.Add(txtPrecioOrden)
        pnEditarOrden.Controls.Add(txtConceptoOrden)
        pnEditarOrden.Controls.Add(txtReferenciaOrden)
        pnEditarOrden.Controls.Add(lbFilaOrden)
        pnEditarOrden.Controls.Add(btnCancelarOrden)
        pnEditarOrden.Controls.Add(Label20)
        pnEditarOrden.Controls.Add(btnAceptarOrden)
        pnEditarOrden.Controls.Add(Label21)
        pnEditarOrden.Controls.Add(Label7)
        pnEditarOrden.Controls.Add(Label12)
        pnEditarOrden.Controls.Add(Label14)
        pnEditarOrden.Controls.Add(Label5)
        pnEditarOrden.Location = New Point(2, 131)
        pnEditarOrden.Name = "pnEditarOrden"
        pnEditarOrden.Size = New Size(935, 55)
        pnEditarOrden.TabIndex = 23
        pnEditarOrden.TabStop = False
        pnEditarOrden.Visible = False
        ' 
        ' txtIvaOrden
        ' 
        txtIvaOrden.DropDownStyle = ComboBoxStyle.DropDownList
        txtIvaOrden.FormattingEnabled = True
        txtIvaOrden.Location = New Point(828, 29)
        txtIvaOrden.Name = "txtIvaOrden"
        txtIvaOrden.Size = New Size(52, 21)
        txtIvaOrden.TabIndex = 8
        ' 
        ' lbtipoIvaOrden
        ' 
        lbtipoIvaOrden.BorderStyle = BorderStyle.FixedSingle
        lbtipoIvaOrden.Location = New Point(792, 0)
        lbtipoIvaOrden.Name = "lbtipoIvaOrden"
        lbtipoIvaOrden.Size = New Size(69, 13)
        lbtipoIvaOrden.TabIndex = 20
        lbtipoIvaOrden.Visible = False
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(825, 14)
        Label10.Name = "Label10"
        Label10.Size = New Size(27, 13)
        Label10.TabIndex = 18
        Label10.Text = "IVA:"
        ' 
        ' txtCantidadOrden
        ' 
        txtCantidadOrden.Location = New Point(495, 29)
        txtCantidadOrden.Name = "txtCantidadOrden"
        txtCantidadOrden.Size = New Size(42, 20)
        txtCantidadOrden.TabIndex = 3
        txtCantidadOrden.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(493, 12)
        Label4.Name = "Label4"
        Label4.Size = New Size(32, 13)
        Label4.TabIndex = 10
        Label4.Text = "Cant."
        ' 
        ' btnBuscarOrden
        ' 
        btnBuscarOrden.BackColor = SystemColors.Control
        btnBuscarOrden.Image = My.Resources.Resources.edit_find_51
        btnBuscarOrden.Location = New Point(469, 28)
        btnBuscarOrden.Name = "btnBuscarOrden"
        btnBuscarOrden.Size = New Size(20, 20)
        btnBuscarOrden.TabIndex = 2
        btnBuscarOrden.UseVisualStyleBackColor = False
        ' 
        ' txtSubtotalOrden
        ' 
        txtSubtotalOrden.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        txtSubtotalOrden.Enabled = False
        txtSubtotalOrden.Location = New Point(611, 28)
        txtSubtotalOrden.Name = "txtSubtotalOrden"
        txtSubtotalOrden.Size = New Size(75, 20)
        txtSubtotalOrden.TabIndex = 5
        txtSubtotalOrden.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtTotalOrden
        ' 
        txtTotalOrden.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        txtTotalOrden.Enabled = False
        txtTotalOrden.Location = New Point(750, 29)
        txtTotalOrden.Name = "txtTotalOrden"
        txtTotalOrden.Size = New Size(75, 20)
        txtTotalOrden.TabIndex = 7
        txtTotalOrden.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtDtoOrden
        ' 
        txtDtoOrden.Location = New Point(692, 28)
        txtDtoOrden.Name = "txtDtoOrden"
        txtDtoOrden.Size = New Size(52, 20)
        txtDtoOrden.TabIndex = 6
        txtDtoOrden.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecioOrden
        ' 
        txtPrecioOrden.Location = New Point(541, 29)
        txtPrecioOrden.Name = "txtPrecioOrden"
        txtPrecioOrden.Size = New Size(64, 20)
        txtPrecioOrden.TabIndex = 4
        txtPrecioOrden.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtConceptoOrden
        ' 
        txtConceptoOrden.Location = New Point(85, 29)
        txtConceptoOrden.Name = "txtConceptoOrden"
        txtConceptoOrden.Size = New Size(391, 20)
        txtConceptoOrden.TabIndex = 1
        ' 
        ' txtReferenciaOrden
        ' 
        txtReferenciaOrden.Location = New Point(7, 29)
        txtReferenciaOrden.Name = "txtReferenciaOrden"
        txtReferenciaOrden.Size = New Size(70, 20)
        txtReferenciaOrden.TabIndex = 0
        ' 
        ' lbFilaOrden
        ' 
        lbFilaOrden.BorderStyle = BorderStyle.FixedSingle
        lbFilaOrden.Location = New Point(141, 11)
        lbFilaOrden.Name = "lbFilaOrden"
        lbFilaOrden.Size = New Size(30, 13)
        lbFilaOrden.TabIndex = 17
        lbFilaOrden.Visible = False
        ' 
        ' btnCancelarOrden
        ' 
        btnCancelarOrden.BackColor = SystemColors.Control
        btnCancelarOrden.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarOrden.Location = New Point(907, 26)
        btnCancelarOrden.Name = "btnCancelarOrden"
        btnCancelarOrden.Size = New Size(23, 23)
        btnCancelarOrden.TabIndex = 10
        btnCancelarOrden.UseVisualStyleBackColor = False
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Location = New Point(611, 13)
        Label20.Name = "Label20"
        Label20.Size = New Size(49, 13)
        Label20.TabIndex = 10
        Label20.Text = "Subtotal:"
        ' 
        ' btnAceptarOrden
        ' 
        btnAceptarOrden.BackColor = SystemColors.Control
        btnAceptarOrden.Image = My.Resources.Resources.dialog_accept1
        btnAceptarOrden.Location = New Point(884, 26)
        btnAceptarOrden.Name = "btnAceptarOrden"
        btnAceptarOrden.Size = New Size(23, 23)
        btnAceptarOrden.TabIndex = 9
        btnAceptarOrden.UseVisualStyleBackColor = False
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Location = New Point(691, 13)
        Label21.Name = "Label21"
        Label21.Size = New Size(24, 13)
        Label21.TabIndex = 10
        Label21.Text = "Dto"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(747, 14)
        Label7.Name = "Label7"
        Label7.Size = New Size(34, 13)
        Label7.TabIndex = 10
        Label7.Text = "Total:"
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(538, 14)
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
        ' btnEliminarOrden
        ' 
        btnEliminarOrden.BackColor = SystemColors.Control
        btnEliminarOrden.Image = My.Resources.Resources.dialog_close_21
        btnEliminarOrden.Location = New Point(859, 6)
        btnEliminarOrden.Name = "btnEliminarOrden"
        btnEliminarOrden.Size = New Size(23, 23)
        btnEliminarOrden.TabIndex = 22
        btnEliminarOrden.UseVisualStyleBackColor = False
        ' 
        ' btnModificarOrden
        ' 
        btnModificarOrden.BackColor = SystemColors.Control
        btnModificarOrden.Image = My.Resources.Resources.system_quick_restart
        btnModificarOrden.Location = New Point(884, 6)
        btnModificarOrden.Name = "btnModificarOrden"
        btnModificarOrden.Size = New Size(23, 23)
        btnModificarOrden.TabIndex = 21
        btnModificarOrden.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirOrden
        ' 
        btnAñadirOrden.AccessibleRole = AccessibleRole.WhiteSpace
        btnAñadirOrden.BackColor = SystemColors.Control
        btnAñadirOrden.Image = My.Resources.Resources.list_add_5
        btnAñadirOrden.Location = New Point(908, 6)
        btnAñadirOrden.Name = "btnAñadirOrden"
        btnAñadirOrden.Size = New Size(23, 23)
        btnAñadirOrden.TabIndex = 20
        btnAñadirOrden.UseVisualStyleBackColor = False
        ' 
        ' lvOrdenes
        ' 
        lvOrdenes.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader5, ColumnHeader7, ColumnHeader27, ColumnHeader28, ColumnHeader8, ColumnHeader13, ColumnHeader20})
        lvOrdenes.FullRowSelect = True
        lvOrdenes.GridLines = True
        lvOrdenes.HideSelection = False
        lvOrdenes.Location = New Point(8, 36)
        lvOrdenes.Name = "lvOrdenes"
        lvOrdenes.Size = New Size(923, 245)
        lvOrdenes.TabIndex = 16
        lvOrdenes.UseCompatibleStateImageBehavior = False
        lvOrdenes.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "id"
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
        ColumnHeader3.Width = 435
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
        ' ColumnHeader27
        ' 
        ColumnHeader27.Text = "Subtotal"
        ColumnHeader27.TextAlign = HorizontalAlignment.Right
        ColumnHeader27.Width = 80
        ' 
        ' ColumnHeader28
        ' 
        ColumnHeader28.Text = "Dto"
        ColumnHeader28.TextAlign = HorizontalAlignment.Right
        ColumnHeader28.Width = 50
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
        ' TabPage2
        ' 
        TabPage2.BackColor = Color.White
        TabPage2.Controls.Add(Label11)
        TabPage2.Controls.Add(txtTotalMateriales)
        TabPage2.Controls.Add(lvTotalesMateriales)
        TabPage2.Controls.Add(pnEditarMaterial)
        TabPage2.Controls.Add(btnEliminarMaterial)
        TabPage2.Controls.Add(btnModificarMaterial)
        TabPage2.Controls.Add(btnAñadirMaterial)
        TabPage2.Controls.Add(lvMateriales)
        TabPage2.Location = New Point(4, 22)
        TabPage2.Name = "TabPage2"
        TabPage2.Padding = New Padding(3)
        TabPage2.Size = New Size(937, 386)
        TabPage2.TabIndex = 1
        TabPage2.Text = "Materiales empleados"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label11.ForeColor = Color.Blue
        Label11.Location = New Point(644, 362)
        Label11.Name = "Label11"
        Label11.Size = New Size(193, 16)
        Label11.TabIndex = 77
        Label11.Text = "Total materiales.................."
        ' 
        ' txtTotalMateriales
        ' 
        txtTotalMateriales.BorderStyle = BorderStyle.FixedSingle
        txtTotalMateriales.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        txtTotalMateriales.Location = New Point(843, 361)
        txtTotalMateriales.Name = "txtTotalMateriales"
        txtTotalMateriales.ReadOnly = True
        txtTotalMateriales.Size = New Size(91, 20)
        txtTotalMateriales.TabIndex = 76
        txtTotalMateriales.TextAlign = HorizontalAlignment.Right
        ' 
        ' lvTotalesMateriales
        ' 
        lvTotalesMateriales.BorderStyle = BorderStyle.None
        lvTotalesMateriales.Columns.AddRange(New ColumnHeader() {ColumnHeader15, ColumnHeader16, ColumnHeader17, ColumnHeader18, ColumnHeader19})
        lvTotalesMateriales.FullRowSelect = True
        lvTotalesMateriales.GridLines = True
        lvTotalesMateriales.HeaderStyle = ColumnHeaderStyle.Nonclickable
        lvTotalesMateriales.HideSelection = False
        lvTotalesMateriales.Location = New Point(641, 283)
        lvTotalesMateriales.Name = "lvTotalesMateriales"
        lvTotalesMateriales.Size = New Size(291, 76)
        lvTotalesMateriales.TabIndex = 27
        lvTotalesMateriales.UseCompatibleStateImageBehavior = False
        lvTotalesMateriales.View = View.Details
        ' 
        ' ColumnHeader15
        ' 
        ColumnHeader15.Text = "id"
        ColumnHeader15.Width = 0
        ' 
        ' ColumnHeader16
        ' 
        ColumnHeader16.Text = "B. Imponible"
        ColumnHeader16.TextAlign = HorizontalAlignment.Right
        ColumnHeader16.Width = 90
        ' 
        ' ColumnHeader17
        ' 
        ColumnHeader17.Text = "%"
        ColumnHeader17.TextAlign = HorizontalAlignment.Right
        ColumnHeader17.Width = 40
        ' 
        ' ColumnHeader18
        ' 
        ColumnHeader18.Text = "IVA"
        ColumnHeader18.TextAlign = HorizontalAlignment.Right
        ColumnHeader18.Width = 70
        ' 
        ' ColumnHeader19
        ' 
        ColumnHeader19.Text = "Total"
        ColumnHeader19.TextAlign = HorizontalAlignment.Right
        ColumnHeader19.Width = 90
        ' 
        ' pnEditarMaterial
        ' 
        pnEditarMaterial.Controls.Add(txtDtoMaterial)
        pnEditarMaterial.Controls.Add(Label26)
        pnEditarMaterial.Controls.Add(lbIdProducto)
        pnEditarMaterial.Controls.Add(txtIvaMaterial)
        pnEditarMaterial.Controls.Add(lbTipoIvaMaterial)
        pnEditarMaterial.Controls.Add(Label8)
        pnEditarMaterial.Controls.Add(txtCantidadMaterial)
        pnEditarMaterial.Controls.Add(Label9)
        pnEditarMaterial.Controls.Add(btnBuscarmaterial)
        pnEditarMaterial.Controls.Add(txtSubtotalMaterial)
        pnEditarMaterial.Controls.Add(txtTotalMaterial)
        pnEditarMaterial.Controls.Add(txtPrecioMaterial)
        pnEditarMaterial.Controls.Add(txtConceptoMaterial)
        pnEditarMaterial.Controls.Add(txtReferenciaMaterial)
        pnEditarMaterial.Controls.Add(lbFilaMaterial)
        pnEditarMaterial.Controls.Add(btnCancelarMaterial)
        pnEditarMaterial.Controls.Add(Label25)
        pnEditarMaterial.Controls.Add(btnAceptarMaterial)
        pnEditarMaterial.Controls.Add(Label16)
        pnEditarMaterial.Controls.Add(Label17)
        pnEditarMaterial.Controls.Add(Label18)
        pnEditarMaterial.Controls.Add(Label19)
        pnEditarMaterial.Location = New Point(1, 131)
        pnEditarMaterial.Name = "pnEditarMaterial"
        pnEditarMaterial.Size = New Size(935, 55)
        pnEditarMaterial.TabIndex = 26
        pnEditarMaterial.TabStop = False
        pnEditarMaterial.Visible = False
        ' 
        ' txtDtoMaterial
        ' 
        txtDtoMaterial.Location = New Point(693, 29)
        txtDtoMaterial.Name = "txtDtoMaterial"
        txtDtoMaterial.Size = New Size(52, 20)
        txtDtoMaterial.TabIndex = 6
        txtDtoMaterial.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Location = New Point(692, 14)
        Label26.Name = "Label26"
        Label26.Size = New Size(24, 13)
        Label26.TabIndex = 23
        Label26.Text = "Dto"
        ' 
        ' lbIdProducto
        ' 
        lbIdProducto.BorderStyle = BorderStyle.FixedSingle
        lbIdProducto.Location = New Point(42, 11)
        lbIdProducto.Name = "lbIdProducto"
        lbIdProducto.Size = New Size(30, 13)
        lbIdProducto.TabIndex = 21
        lbIdProducto.Text = "0"
        lbIdProducto.Visible = False
        ' 
        ' txtIvaMaterial
        ' 
        txtIvaMaterial.DropDownStyle = ComboBoxStyle.DropDownList
        txtIvaMaterial.FormattingEnabled = True
        txtIvaMaterial.Location = New Point(828, 29)
        txtIvaMaterial.Name = "txtIvaMaterial"
        txtIvaMaterial.Size = New Size(52, 21)
        txtIvaMaterial.TabIndex = 8
        ' 
        ' lbTipoIvaMaterial
        ' 
        lbTipoIvaMaterial.BorderStyle = BorderStyle.FixedSingle
        lbTipoIvaMaterial.Location = New Point(792, 0)
        lbTipoIvaMaterial.Name = "lbTipoIvaMaterial"
        lbTipoIvaMaterial.Size = New Size(69, 13)
        lbTipoIvaMaterial.TabIndex = 20
        lbTipoIvaMaterial.Visible = False
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(825, 14)
        Label8.Name = "Label8"
        Label8.Size = New Size(27, 13)
        Label8.TabIndex = 18
        Label8.Text = "IVA:"
        ' 
        ' txtCantidadMaterial
        ' 
        txtCantidadMaterial.Location = New Point(498, 29)
        txtCantidadMaterial.Name = "txtCantidadMaterial"
        txtCantidadMaterial.Size = New Size(42, 20)
        txtCantidadMaterial.TabIndex = 3
        txtCantidadMaterial.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(496, 12)
        Label9.Name = "Label9"
        Label9.Size = New Size(32, 13)
        Label9.TabIndex = 10
        Label9.Text = "Cant."
        ' 
        ' btnBuscarmaterial
        ' 
        btnBuscarmaterial.BackColor = SystemColors.Control
        btnBuscarmaterial.Image = My.Resources.Resources.edit_find_51
        btnBuscarmaterial.Location = New Point(473, 28)
        btnBuscarmaterial.Name = "btnBuscarmaterial"
        btnBuscarmaterial.Size = New Size(20, 20)
        btnBuscarmaterial.TabIndex = 2
        btnBuscarmaterial.UseVisualStyleBackColor = False
        ' 
        ' txtSubtotalMaterial
        ' 
        txtSubtotalMaterial.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        txtSubtotalMaterial.Enabled = False
        txtSubtotalMaterial.Location = New Point(614, 29)
        txtSubtotalMaterial.Name = "txtSubtotalMaterial"
        txtSubtotalMaterial.Size = New Size(75, 20)
        txtSubtotalMaterial.TabIndex = 5
        txtSubtotalMaterial.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtTotalMaterial
        ' 
        txtTotalMaterial.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        txtTotalMaterial.Enabled = False
        txtTotalMaterial.Location = New Point(749, 29)
        txtTotalMaterial.Name = "txtTotalMaterial"
        txtTotalMaterial.Size = New Size(75, 20)
        txtTotalMaterial.TabIndex = 7
        txtTotalMaterial.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecioMaterial
        ' 
        txtPrecioMaterial.Location = New Point(544, 29)
        txtPrecioMaterial.Name = "txtPrecioMaterial"
        txtPrecioMaterial.Size = New Size(64, 20)
        txtPrecioMaterial.TabIndex = 4
        txtPrecioMaterial.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtConceptoMaterial
        ' 
        txtConceptoMaterial.Enabled = False
        txtConceptoMaterial.Location = New Point(85, 29)
        txtConceptoMaterial.Name = "txtConceptoMaterial"
        txtConceptoMaterial.Size = New Size(395, 20)
        txtConceptoMaterial.TabIndex = 1
        ' 
        ' txtReferenciaMaterial
        ' 
        txtReferenciaMaterial.Location = New Point(7, 29)
        txtReferenciaMaterial.Name = "txtReferenciaMaterial"
        txtReferenciaMaterial.Size = New Size(70, 20)
        txtReferenciaMaterial.TabIndex = 0
        ' 
        ' lbFilaMaterial
        ' 
        lbFilaMaterial.BorderStyle = BorderStyle.FixedSingle
        lbFilaMaterial.Location = New Point(141, 11)
        lbFilaMaterial.Name = "lbFilaMaterial"
        lbFilaMaterial.Size = New Size(30, 13)
        lbFilaMaterial.TabIndex = 17
        lbFilaMaterial.Visible = False
        ' 
        ' btnCancelarMaterial
        ' 
        btnCancelarMaterial.BackColor = SystemColors.Control
        btnCancelarMaterial.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarMaterial.Location = New Point(907, 26)
        btnCancelarMaterial.Name = "btnCancelarMaterial"
        btnCancelarMaterial.Size = New Size(23, 23)
        btnCancelarMaterial.TabIndex = 10
        btnCancelarMaterial.UseVisualStyleBackColor = False
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Location = New Point(611, 14)
        Label25.Name = "Label25"
        Label25.Size = New Size(49, 13)
        Label25.TabIndex = 10
        Label25.Text = "Subtotal:"
        ' 
        ' btnAceptarMaterial
        ' 
        btnAceptarMaterial.BackColor = SystemColors.Control
        btnAceptarMaterial.Image = My.Resources.Resources.dialog_accept1
        btnAceptarMaterial.Location = New Point(884, 26)
        btnAceptarMaterial.Name = "btnAceptarMaterial"
        btnAceptarMaterial.Size = New Size(23, 23)
        btnAceptarMaterial.TabIndex = 9
        btnAceptarMaterial.UseVisualStyleBackColor = False
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Location = New Point(746, 14)
        Label16.Name = "Label16"
        Label16.Size = New Size(34, 13)
        Label16.TabIndex = 10
        Label16.Text = "Total:"
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Location = New Point(541, 14)
        Label17.Name = "Label17"
        Label17.Size = New Size(40, 13)
        Label17.TabIndex = 10
        Label17.Text = "Precio:"
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Location = New Point(82, 13)
        Label18.Name = "Label18"
        Label18.Size = New Size(53, 13)
        Label18.TabIndex = 10
        Label18.Text = "Concepto"
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Location = New Point(6, 13)
        Label19.Name = "Label19"
        Label19.Size = New Size(30, 13)
        Label19.TabIndex = 10
        Label19.Text = "Ref.:"
        ' 
        ' btnEliminarMaterial
        ' 
        btnEliminarMaterial.BackColor = SystemColors.Control
        btnEliminarMaterial.Image = My.Resources.Resources.dialog_close_21
        btnEliminarMaterial.Location = New Point(859, 6)
        btnEliminarMaterial.Name = "btnEliminarMaterial"
        btnEliminarMaterial.Size = New Size(23, 23)
        btnEliminarMaterial.TabIndex = 25
        btnEliminarMaterial.UseVisualStyleBackColor = False
        ' 
        ' btnModificarMaterial
        ' 
        btnModificarMaterial.BackColor = SystemColors.Control
        btnModificarMaterial.Image = My.Resources.Resources.system_quick_restart
        btnModificarMaterial.Location = New Point(884, 6)
        btnModificarMaterial.Name = "btnModificarMaterial"
        btnModificarMaterial.Size = New Size(23, 23)
        btnModificarMaterial.TabIndex = 24
        btnModificarMaterial.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirMaterial
        ' 
        btnAñadirMaterial.AccessibleRole = AccessibleRole.WhiteSpace
        btnAñadirMaterial.BackColor = SystemColors.Control
        btnAñadirMaterial.Image = My.Resources.Resources.list_add_5
        btnAñadirMaterial.Location = New Point(908, 6)
        btnAñadirMaterial.Name = "btnAñadirMaterial"
        btnAñadirMaterial.Size = New Size(23, 23)
        btnAñadirMaterial.TabIndex = 23
        btnAñadirMaterial.UseVisualStyleBackColor = False
        ' 
        ' lvMateriales
        ' 
        lvMateriales.Columns.AddRange(New ColumnHeader() {ColumnHeader4, ColumnHeader6, ColumnHeader9, ColumnHeader10, ColumnHeader11, ColumnHeader30, ColumnHeader31, ColumnHeader12, ColumnHeader14, ColumnHeader25, ColumnHeader26})
        lvMateriales.FullRowSelect = True
        lvMateriales.GridLines = True
        lvMateriales.HideSelection = False
        lvMateriales.Location = New Point(8, 36)
        lvMateriales.Name = "lvMateriales"
        lvMateriales.Size = New Size(923, 245)
        lvMateriales.TabIndex = 17
        lvMateriales.UseCompatibleStateImageBehavior = False
        lvMateriales.View = View.Details
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "id"
        ColumnHeader4.Width = 0
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Referencia"
        ColumnHeader6.Width = 70
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "Concepto"
        ColumnHeader9.Width = 445
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "Cant."
        ColumnHeader10.TextAlign = HorizontalAlignment.Right
        ColumnHeader10.Width = 50
        ' 
        ' ColumnHeader11
        ' 
        ColumnHeader11.Text = "Precio"
        ColumnHeader11.TextAlign = HorizontalAlignment.Right
        ColumnHeader11.Width = 80
        ' 
        ' ColumnHeader30
        ' 
        ColumnHeader30.Text = "Subtotal"
        ColumnHeader30.TextAlign = HorizontalAlignment.Right
        ColumnHeader30.Width = 70
        ' 
        ' ColumnHeader31
        ' 
        ColumnHeader31.Text = "Dto"
        ColumnHeader31.TextAlign = HorizontalAlignment.Right
        ColumnHeader31.Width = 50
        ' 
        ' ColumnHeader12
        ' 
        ColumnHeader12.Text = "Total"
        ColumnHeader12.TextAlign = HorizontalAlignment.Right
        ColumnHeader12.Width = 80
        ' 
        ' ColumnHeader14
        ' 
        ColumnHeader14.Text = "IVA"
        ColumnHeader14.Width = 50
        ' 
        ' ColumnHeader25
        ' 
        ColumnHeader25.Text = "tipoiva"
        ColumnHeader25.Width = 0
        ' 
        ' ColumnHeader26
        ' 
        ColumnHeader26.Text = "idProducto"
        ColumnHeader26.Width = 0
        ' 
        ' chBloqueo
        ' 
        chBloqueo.AutoSize = True
        chBloqueo.ForeColor = Color.Red
        chBloqueo.Location = New Point(11, 640)
        chBloqueo.Name = "chBloqueo"
        chBloqueo.Size = New Size(65, 17)
        chBloqueo.TabIndex = 69
        chBloqueo.Text = "Bloqueo"
        chBloqueo.UseVisualStyleBackColor = True
        chBloqueo.Visible = False
        ' 
        ' tmBuscarProducto
        ' 
        tmBuscarProducto.Interval = 300
        ' 
        ' tmBuscarServicio
        ' 
        tmBuscarServicio.Interval = 300
        ' 
        ' Panel2
        ' 
        Panel2.BackColor = Color.FromArgb(CByte(192), CByte(255), CByte(192))
        Panel2.Controls.Add(txtTotalServ)
        Panel2.Controls.Add(Label22)
        Panel2.Controls.Add(txtTotalMater)
        Panel2.Controls.Add(Label23)
        Panel2.Controls.Add(txtTotalOrd)
        Panel2.Controls.Add(Label24)
        Panel2.Location = New Point(617, 605)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(336, 53)
        Panel2.TabIndex = 70
        ' 
        ' txtTotalServ
        ' 
        txtTotalServ.Location = New Point(13, 23)
        txtTotalServ.Name = "txtTotalServ"
        txtTotalServ.ReadOnly = True
        txtTotalServ.Size = New Size(100, 20)
        txtTotalServ.TabIndex = 20
        txtTotalServ.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Location = New Point(35, 5)
        Label22.Name = "Label22"
        Label22.Size = New Size(77, 13)
        Label22.TabIndex = 19
        Label22.Text = "TOTAL SERV."
        ' 
        ' txtTotalMater
        ' 
        txtTotalMater.Location = New Point(119, 23)
        txtTotalMater.Name = "txtTotalMater"
        txtTotalMater.ReadOnly = True
        txtTotalMater.Size = New Size(100, 20)
        txtTotalMater.TabIndex = 20
        txtTotalMater.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Location = New Point(130, 5)
        Label23.Name = "Label23"
        Label23.Size = New Size(86, 13)
        Label23.TabIndex = 19
        Label23.Text = "TOTAL MATER."
        ' 
        ' txtTotalOrd
        ' 
        txtTotalOrd.Location = New Point(225, 23)
        txtTotalOrd.Name = "txtTotalOrd"
        txtTotalOrd.ReadOnly = True
        txtTotalOrd.Size = New Size(100, 20)
        txtTotalOrd.TabIndex = 20
        txtTotalOrd.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label24.Location = New Point(274, 5)
        Label24.Name = "Label24"
        Label24.Size = New Size(47, 13)
        Label24.TabIndex = 19
        Label24.Text = "TOTAL"
        ' 
        ' gb4
        ' 
        gb4.Controls.Add(btnModificarEspecificaciones)
        gb4.Controls.Add(txtEspecificaciones)
        gb4.Location = New Point(18, 495)
        gb4.Name = "gb4"
        gb4.Size = New Size(625, 97)
        gb4.TabIndex = 71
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
        ' sfdPdf
        ' 
        sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        sfdPdf.Title = "Guardar Pdf"
        ' 
        ' chCompletado
        ' 
        chCompletado.AutoSize = True
        chCompletado.BackColor = Color.Green
        chCompletado.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        chCompletado.ForeColor = Color.Pink
        chCompletado.Location = New Point(810, 28)
        chCompletado.Name = "chCompletado"
        chCompletado.Size = New Size(134, 17)
        chCompletado.TabIndex = 76
        chCompletado.Text = "Trabajo incompleto"
        chCompletado.UseVisualStyleBackColor = False
        ' 
        ' frmEditarOrdenTrabajoMecanica
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(959, 660)
        Controls.Add(chCompletado)
        Controls.Add(gb4)
        Controls.Add(Panel2)
        Controls.Add(chBloqueo)
        Controls.Add(TabControl1)
        Controls.Add(gb2)
        Controls.Add(gb1)
        Controls.Add(lbid)
        Controls.Add(ToolStrip1)
        Controls.Add(Label2)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmEditarOrdenTrabajoMecanica"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = " "
        gb2.ResumeLayout(False)
        gb2.PerformLayout()
        GroupBox4.ResumeLayout(False)
        gb1.ResumeLayout(False)
        gb1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        TabControl1.ResumeLayout(False)
        TabPage1.ResumeLayout(False)
        TabPage1.PerformLayout()
        pnEditarOrden.ResumeLayout(False)
        pnEditarOrden.PerformLayout()
        TabPage2.ResumeLayout(False)
        TabPage2.PerformLayout()
        pnEditarMaterial.ResumeLayout(False)
        pnEditarMaterial.PerformLayout()
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        gb4.ResumeLayout(False)
        gb4.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
