Partial Class frmEditarCliente
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        chRecargo = New CheckBox()
        gb1 = New GroupBox()
        txtPais = New ComboBox()
        Panel3 = New Panel()
        pnOtrosDni = New Panel()
        txtSexo = New ComboBox()
        Label31 = New Label()
        Label30 = New Label()
        txtFechaNacimiento = New TextBox()
        Label40 = New Label()
        Label27 = New Label()
        txtSoporteDocumento = New TextBox()
        txtFechaExpedicion = New TextBox()
        Label24 = New Label()
        txtNombreComercial = New TextBox()
        Panel1 = New Panel()
        btnBuscarDato = New Button()
        Label2 = New Label()
        Label28 = New Label()
        Label29 = New Label()
        txtApellido2 = New TextBox()
        txtApellido1 = New TextBox()
        txtTipoDocumento = New ComboBox()
        Label25 = New Label()
        txtNombre = New TextBox()
        Label1 = New Label()
        txtCif = New TextBox()
        lbid = New Label()
        txtTelefono2 = New TextBox()
        Label16 = New Label()
        txtFax = New TextBox()
        Label15 = New Label()
        txtEmail = New TextBox()
        Label14 = New Label()
        txtTelefono = New TextBox()
        Label13 = New Label()
        txtPuerta = New TextBox()
        Label12 = New Label()
        Label11 = New Label()
        txtProvincia = New TextBox()
        Label10 = New Label()
        txtMunicipio = New TextBox()
        Label39 = New Label()
        Label9 = New Label()
        txtVia = New TextBox()
        txtCodMunicipio = New TextBox()
        txtCp = New TextBox()
        Label8 = New Label()
        Label7 = New Label()
        txtPiso = New TextBox()
        Label6 = New Label()
        txtEsc = New TextBox()
        Label5 = New Label()
        txtNumero = New TextBox()
        Label4 = New Label()
        txtDireccion = New TextBox()
        Label3 = New Label()
        Label18 = New Label()
        txtFormaPago = New ComboBox()
        pnPlazos = New Panel()
        txtPlazos = New NumericUpDown()
        Label20 = New Label()
        Label19 = New Label()
        txtPlazo4 = New TextBox()
        txtPlazo3 = New TextBox()
        txtPlazo2 = New TextBox()
        txtPlazo1 = New TextBox()
        pnIbam = New Panel()
        txtNombreBanco = New TextBox()
        Label17 = New Label()
        txtCcc6 = New TextBox()
        txtCcc1 = New TextBox()
        txtCcc5 = New TextBox()
        txtCcc2 = New TextBox()
        txtCcc4 = New TextBox()
        txtCcc3 = New TextBox()
        chImprIbam = New CheckBox()
        chFacturaEmail = New CheckBox()
        txtRuta = New TextBox()
        Label21 = New Label()
        tpLocales = New TabPage()
        btnEliminarReparto = New Button()
        lvReparto = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        ColumnHeader11 = New ColumnHeader()
        ColumnHeader12 = New ColumnHeader()
        ColumnHeader13 = New ColumnHeader()
        ColumnHeader14 = New ColumnHeader()
        ColumnHeader15 = New ColumnHeader()
        ColumnHeader16 = New ColumnHeader()
        ColumnHeader17 = New ColumnHeader()
        ColumnHeader18 = New ColumnHeader()
        btnAñadirReparto = New Button()
        btnModificarReparto = New Button()
        tcCliente = New TabControl()
        tpRepresentantes = New TabPage()
        btnEliminarRepresentante = New Button()
        lvRepresentantes = New ListView()
        ColumnHeader30 = New ColumnHeader()
        ColumnHeader31 = New ColumnHeader()
        ColumnHeader32 = New ColumnHeader()
        ColumnHeader33 = New ColumnHeader()
        ColumnHeader34 = New ColumnHeader()
        ColumnHeader41 = New ColumnHeader()
        ColumnHeader42 = New ColumnHeader()
        ColumnHeader43 = New ColumnHeader()
        ColumnHeader44 = New ColumnHeader()
        ColumnHeader45 = New ColumnHeader()
        ColumnHeader46 = New ColumnHeader()
        ColumnHeader47 = New ColumnHeader()
        ColumnHeader48 = New ColumnHeader()
        ColumnHeader49 = New ColumnHeader()
        ColumnHeader50 = New ColumnHeader()
        ColumnHeader51 = New ColumnHeader()
        ColumnHeader52 = New ColumnHeader()
        ColumnHeader53 = New ColumnHeader()
        ColumnHeader54 = New ColumnHeader()
        btnAñadirRepresentante = New Button()
        btnModificarRepresentante = New Button()
        tnCuotas = New TabPage()
        btnEliminarCuota = New Button()
        btnAñadirCuota = New Button()
        btnModificarCuota = New Button()
        lvCuotas = New ListView()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader19 = New ColumnHeader()
        ColumnHeader20 = New ColumnHeader()
        ColumnHeader21 = New ColumnHeader()
        ColumnHeader22 = New ColumnHeader()
        ColumnHeader23 = New ColumnHeader()
        ColumnHeader24 = New ColumnHeader()
        ColumnHeader25 = New ColumnHeader()
        ColumnHeader26 = New ColumnHeader()
        ColumnHeader27 = New ColumnHeader()
        ColumnHeader28 = New ColumnHeader()
        ColumnHeader29 = New ColumnHeader()
        tpProductos = New TabPage()
        pnEditarproducto = New GroupBox()
        btnBuscarProducto = New Button()
        lbIdProducto = New Label()
        lbAccionProducto = New Label()
        txtDtoProducto = New TextBox()
        txtPrecioProducto = New TextBox()
        txtReferenciaProducto = New TextBox()
        txtConceptoProducto = New TextBox()
        btnCancelarProducto = New Button()
        btnAceptarProducto = New Button()
        btnAmpliarProductos = New Button()
        btnEliminarProducto = New Button()
        btnModificarProducto = New Button()
        lvProductos = New ListView()
        ColumnHeader35 = New ColumnHeader()
        ColumnHeader36 = New ColumnHeader()
        ColumnHeader37 = New ColumnHeader()
        ColumnHeader38 = New ColumnHeader()
        ColumnHeader39 = New ColumnHeader()
        ColumnHeader40 = New ColumnHeader()
        btnAñadirProducto = New Button()
        tpNotificaciones = New TabPage()
        btnEliminarNotificacion = New Button()
        btnAñadirNotificacion = New Button()
        btnModificarNotificacion = New Button()
        lvNotificaciones = New ListView()
        ColumnHeader62 = New ColumnHeader()
        ColumnHeader64 = New ColumnHeader()
        ColumnHeader68 = New ColumnHeader()
        ColumnHeader69 = New ColumnHeader()
        ColumnHeader70 = New ColumnHeader()
        ColumnHeader63 = New ColumnHeader()
        ColumnHeader66 = New ColumnHeader()
        ColumnHeader65 = New ColumnHeader()
        ColumnHeader67 = New ColumnHeader()
        tpOpciones = New TabPage()
        GroupBox1 = New GroupBox()
        rbAgruparProductos = New RadioButton()
        rbAgruparAlbaranes = New RadioButton()
        tpFormaciones = New TabPage()
        lvFormaciones = New ListView()
        ColumnHeader55 = New ColumnHeader()
        ColumnHeader61 = New ColumnHeader()
        ColumnHeader56 = New ColumnHeader()
        ColumnHeader57 = New ColumnHeader()
        ColumnHeader58 = New ColumnHeader()
        ColumnHeader59 = New ColumnHeader()
        ColumnHeader60 = New ColumnHeader()
        cmsOpcionesFormacion = New ContextMenuStrip(components)
        DiplomaToolStripMenuItem = New ToolStripMenuItem()
        tpEstancia = New TabPage()
        lvReservas = New ListView()
        ColumnHeader71 = New ColumnHeader()
        ColumnHeader72 = New ColumnHeader()
        ColumnHeader73 = New ColumnHeader()
        ColumnHeader74 = New ColumnHeader()
        ColumnHeader75 = New ColumnHeader()
        ColumnHeader76 = New ColumnHeader()
        ColumnHeader77 = New ColumnHeader()
        tpVehiculos = New TabPage()
        btnEliminarVehiculo = New Button()
        btnAñadirVehiculo = New Button()
        btnModificarVehiculo = New Button()
        lvVehiculos = New ListView()
        ColumnHeader78 = New ColumnHeader()
        ColumnHeader79 = New ColumnHeader()
        ColumnHeader80 = New ColumnHeader()
        ColumnHeader81 = New ColumnHeader()
        ColumnHeader82 = New ColumnHeader()
        ColumnHeader83 = New ColumnHeader()
        ColumnHeader85 = New ColumnHeader()
        ColumnHeader84 = New ColumnHeader()
        ColumnHeader86 = New ColumnHeader()
        ColumnHeader87 = New ColumnHeader()
        ColumnHeader88 = New ColumnHeader()
        ColumnHeader89 = New ColumnHeader()
        ColumnHeader90 = New ColumnHeader()
        ColumnHeader91 = New ColumnHeader()
        ColumnHeader92 = New ColumnHeader()
        ColumnHeader93 = New ColumnHeader()
        ColumnHeader94 = New ColumnHeader()
        gbIdentificacion3 = New GroupBox()
        txtEmailAdministrador = New TextBox()
        Label22 = New Label()
        txtTelefonoAdministrador = New TextBox()
        Label23 = New Label()
        txtNombreAdministrador = New TextBox()
        Label26 = New Label()
        btnAceptar = New Button()
        TabControl1 = New TabControl()
        tpIngresos = New TabPage()
        chIgic = New CheckBox()
        Panel5 = New Panel()
        tpFace = New TabPage()
        GroupBox4 = New GroupBox()
        txtNombreContable = New TextBox()
        txtCodigoContable = New TextBox()
        Label36 = New Label()
        Label37 = New Label()
        GroupBox3 = New GroupBox()
        txtNombreTramitadora = New TextBox()
        txtCodigoTramitadora = New TextBox()
        Label34 = New Label()
        Label35 = New Label()
        GroupBox2 = New GroupBox()
        txtNombreGestor = New TextBox()
        txtCodigoGestor = New TextBox()
        Label33 = New Label()
        Label32 = New Label()
        GroupBox5 = New GroupBox()
        txtTarifa = New ComboBox()
        Label38 = New Label()
        gbComerciales = New GroupBox()
        btnBuscarComercial = New Button()
        lbNombreComercial = New Label()
        lbIdComercial = New Label()
        tmCodigoPostal = New Timer(components)
        lbDestino = New Label()
        gb1.SuspendLayout()
        Panel3.SuspendLayout()
        pnOtrosDni.SuspendLayout()
        pnPlazos.SuspendLayout()
        CType(txtPlazos, ComponentModel.ISupportInitialize).BeginInit()
        pnIbam.SuspendLayout()
        tpLocales.SuspendLayout()
        tcCliente.SuspendLayout()
        tpRepresentantes.SuspendLayout()
        tnCuotas.SuspendLayout()
        tpProductos.SuspendLayout()
        pnEditarproducto.SuspendLayout()
        tpNotificaciones.SuspendLayout()
        tpOpciones.SuspendLayout()
        GroupBox1.SuspendLayout()
        tpFormaciones.SuspendLayout()
        cmsOpcionesFormacion.SuspendLayout()
        tpEstancia.SuspendLayout()
        tpVehiculos.SuspendLayout()
        gbIdentificacion3.SuspendLayout()
        TabControl1.SuspendLayout()
        tpIngresos.SuspendLayout()
        tpFace.SuspendLayout()
        GroupBox4.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox2.SuspendLayout()
        GroupBox5.SuspendLayout()
        gbComerciales.SuspendLayout()
        SuspendLayout()
        ' 
        ' chRecargo
        ' 
        chRecargo.AutoSize = True
        chRecargo.Location = New Point(37, 15)
        chRecargo.Margin = New Padding(4, 3, 4, 3)
        chRecargo.Name = "chRecargo"
        chRecargo.Size = New Size(117, 19)
        chRecargo.TabIndex = 0
        chRecargo.Text = "Rec. Equivalencia"
        chRecargo.UseVisualStyleBackColor = True
        ' 
        ' gb1
        ' 
        gb1.Controls.Add(txtPais)
        gb1.Controls.Add(Panel3)
        gb1.Controls.Add(lbid)
        gb1.Controls.Add(txtTelefono2)
        gb1.Controls.Add(Label16)
        gb1.Controls.Add(txtFax)
        gb1.Controls.Add(Label15)
        gb1.Controls.Add(txtEmail)
        gb1.Controls.Add(Label14)
        gb1.Controls.Add(txtTelefono)
        gb1.Controls.Add(Label13)
        gb1.Controls.Add(txtPuerta)
        gb1.Controls.Add(Label12)
        gb1.Controls.Add(Label11)
        gb1.Controls.Add(txtProvincia)
        gb1.Controls.Add(Label10)
        gb1.Controls.Add(txtMunicipio)
        gb1.Controls.Add(Label39)
        gb1.Controls.Add(Label9)
        gb1.Controls.Add(txtVia)
        gb1.Controls.Add(txtCodMunicipio)
        gb1.Controls.Add(txtCp)
        gb1.Controls.Add(Label8)
        gb1.Controls.Add(Label7)
        gb1.Controls.Add(txtPiso)
        gb1.Controls.Add(Label6)
        gb1.Controls.Add(txtEsc)
        gb1.Controls.Add(Label5)
        gb1.Controls.Add(txtNumero)
        gb1.Controls.Add(Label4)
        gb1.Controls.Add(txtDireccion)
        gb1.Controls.Add(Label3)
        gb1.Location = New Point(8, 6)
        gb1.Margin = New Padding(4, 3, 4, 3)
        gb1.Name = "gb1"
        gb1.Padding = New Padding(4, 3, 4, 3)
        gb1.Size = New Size(817, 363)
        gb1.TabIndex = 0
        gb1.TabStop = False
        ' 
        ' txtPais
        ' 
        txtPais.DropDownStyle = ComboBoxStyle.DropDownList
        txtPais.FormattingEnabled = True
        txtPais.Location = New Point(287, 276)
        txtPais.Margin = New Padding(4, 3, 4, 3)
        txtPais.Name = "txtPais"
        txtPais.Size = New Size(520, 23)
        txtPais.TabIndex = 36
        ' 
        ' Panel3
        ' 
        Panel3.BackColor = Color.FromArgb(CByte(192), CByte(192), CByte(255))
        Panel3.Controls.Add(pnOtrosDni)
        Panel3.Controls.Add(Label24)
        Panel3.Controls.Add(txtNombreComercial)
        Panel3.Controls.Add(Panel1)
        Panel3.Controls.Add(btnBuscarDato)
        Panel3.Controls.Add(Label2)
        Panel3.Controls.Add(Label28)
        Panel3.Controls.Add(Label29)
        Panel3.Controls.Add(txtApellido2)
        Panel3.Controls.Add(txtApellido1)
        Panel3.Controls.Add(txtTipoDocumento)
        Panel3.Controls.Add(Label25)
        Panel3.Controls.Add(txtNombre)
        Panel3.Controls.Add(Label1)
        Panel3.Controls.Add(txtCif)
        Panel3.Location = New Point(5, 16)
        Panel3.Margin = New Padding(4, 3, 4, 3)
        Panel3.Name = "Panel3"
        Panel3.Size = New Size(805, 136)
        Panel3.TabIndex = 0
        ' 
        ' pnOtrosDni
        ' 
        pnOtrosDni.Controls.Add(txtSexo)
        pnOtrosDni.Controls.Add(Label31)
        pnOtrosDni.Controls.Add(Label30)
        pnOtrosDni.Controls.Add(txtFechaNacimiento)
        pnOtrosDni.Controls.Add(Label40)
        pnOtrosDni.Controls.Add(Label27)
        pnOtrosDni.Controls.Add(txtSoporteDocumento)
        pnOtrosDni.Controls.Add(txtFechaExpedicion)
        pnOtrosDni.Location = New Point(320, 3)
        pnOtrosDni.Margin = New Padding(4, 3, 4, 3)
        pnOtrosDni.Name = "pnOtrosDni"
        pnOtrosDni.Size = New Size(483, 47)
        pnOtrosDni.TabIndex = 3
        pnOtrosDni.Visible = False
        ' 
        ' txtSexo
        ' 
        txtSexo.DropDownStyle = ComboBoxStyle.DropDownList
        txtSexo.FormattingEnabled = True
        txtSexo.Items.AddRange(New Object() {"Masculino", "Femenino"})
        txtSexo.Location = New Point(372, 21)
        txtSexo.Margin = New Padding(4, 3, 4, 3)
        txtSexo.Name = "txtSexo"
        txtSexo.Size = New Size(101, 23)
        txtSexo.TabIndex = 7
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.Location = New Point(369, 1)
        Label31.Margin = New Padding(4, 0, 4, 0)
        Label31.Name = "Label31"
        Label31.Size = New Size(34, 15)
        Label31.TabIndex = 130
        Label31.Text = "Sexo:"
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.Location = New Point(252, 2)
        Label30.Margin = New Padding(4, 0, 4, 0)
        Label30.Name = "Label30"
        Label30.Size = New Size(106, 15)
        Label30.TabIndex = 128
        Label30.Text = "Fecha Nacimiento:"
        ' 
        ' txtFechaNacimiento
        ' 
        txtFechaNacimiento.Location = New Point(255, 21)
        txtFechaNacimiento.Margin = New Padding(4, 3, 4, 3)
        txtFechaNacimiento.Name = "txtFechaNacimiento"
        txtFechaNacimiento.Size = New Size(110, 23)
        txtFechaNacimiento.TabIndex = 6
        ' 
        ' Label40
        ' 
        Label40.AutoSize = True
        Label40.Location = New Point(132, 1)
        Label40.Margin = New Padding(4, 0, 4, 0)
        Label40.Name = "Label40"
        Label40.Size = New Size(114, 15)
        Label40.TabIndex = 126
        Label40.Text = "Soporte Documento"
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Location = New Point(14, 1)
        Label27.Margin = New Padding(4, 0, 4, 0)
        Label27.Name = "Label27"
        Label27.Size = New Size(101, 15)
        Label27.TabIndex = 126
        Label27.Text = "Fecha expedicion:"
        ' 
        ' txtSoporteDocumento
        ' 
        txtSoporteDocumento.Location = New Point(135, 20)
        txtSoporteDocumento.Margin = New Padding(4, 3, 4, 3)
        txtSoporteDocumento.Name = "txtSoporteDocumento"
        txtSoporteDocumento.Size = New Size(115, 23)
        txtSoporteDocumento.TabIndex = 5
        ' 
        ' txtFechaExpedicion
        ' 
        txtFechaExpedicion.Location = New Point(18, 20)
        txtFechaExpedicion.Margin = New Padding(4, 3, 4, 3)
        txtFechaExpedicion.Name = "txtFechaExpedicion"
        txtFechaExpedicion.Size = New Size(110, 23)
        txtFechaExpedicion.TabIndex = 4
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Location = New Point(10, 110)
        Label24.Margin = New Padding(4, 0, 4, 0)
        Label24.Name = "Label24"
        Label24.Size = New Size(109, 15)
        Label24.TabIndex = 3
        Label24.Text = "Nombre comercial:"
        ' 
        ' txtNombreComercial
        ' 
        txtNombreComercial.CharacterCasing = CharacterCasing.Upper
        txtNombreComercial.Location = New Point(128, 106)
        txtNombreComercial.Margin = New Padding(4, 3, 4, 3)
        txtNombreComercial.Name = "txtNombreComercial"
        txtNombreComercial.Size = New Size(664, 23)
        txtNombreComercial.TabIndex = 7
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.Blue
        Panel1.ForeColor = Color.Blue
        Panel1.Location = New Point(8, 97)
        Panel1.Margin = New Padding(4, 3, 4, 3)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(785, 2)
        Panel1.TabIndex = 37
        ' 
        ' btnBuscarDato
        ' 
        btnBuscarDato.BackColor = SystemColors.Control
        btnBuscarDato.Image = My.Resources.Resources.edit_find_51
        btnBuscarDato.Location = New Point(229, 22)
        btnBuscarDato.Margin = New Padding(4, 3, 4, 3)
        btnBuscarDato.Name = "btnBuscarDato"
        btnBuscarDato.Size = New Size(26, 25)
        btnBuscarDato.TabIndex = 2
        btnBuscarDato.UseVisualStyleBackColor = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(5, 50)
        Label2.Margin = New Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(54, 15)
        Label2.TabIndex = 61
        Label2.Text = "Nombre:"
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Location = New Point(538, 50)
        Label28.Margin = New Padding(4, 0, 4, 0)
        Label28.Name = "Label28"
        Label28.Size = New Size(63, 15)
        Label28.TabIndex = 59
        Label28.Text = "2º apellido"
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Location = New Point(258, 48)
        Label29.Margin = New Padding(4, 0, 4, 0)
        Label29.Name = "Label29"
        Label29.Size = New Size(63, 15)
        Label29.TabIndex = 60
        Label29.Text = "1º apellido"
        ' 
        ' txtApellido2
        ' 
        txtApellido2.Location = New Point(537, 68)
        txtApellido2.Margin = New Padding(4, 3, 4, 3)
        txtApellido2.Name = "txtApellido2"
        txtApellido2.Size = New Size(256, 23)
        txtApellido2.TabIndex = 6
        ' 
        ' txtApellido1
        ' 
        txtApellido1.Location = New Point(261, 68)
        txtApellido1.Margin = New Padding(4, 3, 4, 3)
        txtApellido1.Name = "txtApellido1"
        txtApellido1.Size = New Size(268, 23)
        txtApellido1.TabIndex = 5
        ' 
        ' txtTipoDocumento
        ' 
        txtTipoDocumento.DropDownStyle = ComboBoxStyle.DropDownList
        txtTipoDocumento.FormattingEnabled = True
        txtTipoDocumento.Items.AddRange(New Object() {"NIF", "NIE", "CIF", "PAS", "OTRO"})
        txtTipoDocumento.Location = New Point(14, 23)
        txtTipoDocumento.Margin = New Padding(4, 3, 4, 3)
        txtTipoDocumento.Name = "txtTipoDocumento"
        txtTipoDocumento.Size = New Size(73, 23)
        txtTipoDocumento.TabIndex = 0
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Location = New Point(9, 5)
        Label25.Margin = New Padding(4, 0, 4, 0)
        Label25.Name = "Label25"
        Label25.Size = New Size(34, 15)
        Label25.TabIndex = 123
        Label25.Text = "Tipo:"
        ' 
        ' txtNombre
        ' 
        txtNombre.Location = New Point(8, 68)
        txtNombre.Margin = New Padding(4, 3, 4, 3)
        txtNombre.Name = "txtNombre"
        txtNombre.Size = New Size(245, 23)
        txtNombre.TabIndex = 4
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(93, 5)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(69, 15)
        Label1.TabIndex = 1
        Label1.Text = "N.I.F./N.I.E.:"
        ' 
        ' txtCif
        ' 
        txtCif.Location = New Point(97, 23)
        txtCif.Margin = New Padding(4, 3, 4, 3)
        txtCif.Name = "txtCif"
        txtCif.Size = New Size(138, 23)
        txtCif.TabIndex = 1
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(503, 7)
        lbid.Margin = New Padding(4, 0, 4, 0)
        lbid.Name = "lbid"
        lbid.Size = New Size(45, 18)
        lbid.TabIndex = 35
        lbid.Visible = False
        ' 
        ' txtTelefono2
        ' 
        txtTelefono2.Location = New Point(115, 321)
        txtTelefono2.Margin = New Padding(4, 3, 4, 3)
        txtTelefono2.MaxLength = 20
        txtTelefono2.Name = "txtTelefono2"
        txtTelefono2.Size = New Size(98, 23)
        txtTelefono2.TabIndex = 13
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Location = New Point(112, 302)
        Label16.Margin = New Padding(4, 0, 4, 0)
        Label16.Name = "Label16"
        Label16.Size = New Size(65, 15)
        Label16.TabIndex = 34
        Label16.Text = "Telefono 2:"
        ' 
        ' txtFax
        ' 
        txtFax.Location = New Point(222, 321)
        txtFax.Margin = New Padding(4, 3, 4, 3)
        txtFax.MaxLength = 20
        txtFax.Name = "txtFax"
        txtFax.Size = New Size(98, 23)
        txtFax.TabIndex = 14
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(222, 302)
        Label15.Margin = New Padding(4, 0, 4, 0)
        Label15.Name = "Label15"
        Label15.Size = New Size(30, 15)
        Label15.TabIndex = 32
        Label15.Text = "FAX:"
        ' 
        ' txtEmail
        ' 
        txtEmail.Location = New Point(328, 321)
        txtEmail.Margin = New Padding(4, 3, 4, 3)
        txtEmail.Name = "txtEmail"
        txtEmail.Size = New Size(479, 23)
        txtEmail.TabIndex = 15
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Location = New Point(324, 302)
        Label14.Margin = New Padding(4, 0, 4, 0)
        Label14.Name = "Label14"
        Label14.Size = New Size(39, 15)
        Label14.TabIndex = 30
        Label14.Text = "Email:"
        ' 
        ' txtTelefono
        ' 
        txtTelefono.Location = New Point(9, 321)
        txtTelefono.Margin = New Padding(4, 3, 4, 3)
        txtTelefono.MaxLength = 20
        txtTelefono.Name = "txtTelefono"
        txtTelefono.Size = New Size(98, 23)
        txtTelefono.TabIndex = 12
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Location = New Point(7, 302)
        Label13.Margin = New Padding(4, 0, 4, 0)
        Label13.Name = "Label13"
        Label13.Size = New Size(65, 15)
        Label13.TabIndex = 28
        Label13.Text = "Telefono 1:"
        ' 
        ' txtPuerta
        ' 
        txtPuerta.Location = New Point(765, 180)
        txtPuerta.Margin = New Padding(4, 3, 4, 3)
        txtPuerta.Name = "txtPuerta"
        txtPuerta.Size = New Size(42, 23)
        txtPuerta.TabIndex = 6
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(284, 257)
        Label12.Margin = New Padding(4, 0, 4, 0)
        Label12.Name = "Label12"
        Label12.Size = New Size(31, 15)
        Label12.TabIndex = 24
        Label12.Text = "Pais:"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(4, 257)
        Label11.Margin = New Padding(4, 0, 4, 0)
        Label11.Name = "Label11"
        Label11.Size = New Size(59, 15)
        Label11.TabIndex = 22
        Label11.Text = "Provincia:"
        ' 
        ' txtProvincia
        ' 
        txtProvincia.Location = New Point(7, 276)
        txtProvincia.Margin = New Padding(4, 3, 4, 3)
        txtProvincia.Name = "txtProvincia"
        txtProvincia.Size = New Size(272, 23)
        txtProvincia.TabIndex = 10
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(113, 212)
        Label10.Margin = New Padding(4, 0, 4, 0)
        Label10.Name = "Label10"
        Label10.Size = New Size(64, 15)
        Label10.TabIndex = 20
        Label10.Text = "Municipio:"
        ' 
        ' txtMunicipio
        ' 
        txtMunicipio.Location = New Point(115, 231)
        txtMunicipio.Margin = New Padding(4, 3, 4, 3)
        txtMunicipio.Name = "txtMunicipio"
        txtMunicipio.Size = New Size(620, 23)
        txtMunicipio.TabIndex = 8
        ' 
        ' Label39
        ' 
        Label39.AutoSize = True
        Label39.Location = New Point(744, 212)
        Label39.Margin = New Padding(4, 0, 4, 0)
        Label39.Name = "Label39"
        Label39.Size = New Size(61, 15)
        Label39.TabIndex = 18
        Label39.Text = "C. Munic.:"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(7, 212)
        Label9.Margin = New Padding(4, 0, 4, 0)
        Label9.Name = "Label9"
        Label9.Size = New Size(56, 15)
        Label9.TabIndex = 18
        Label9.Text = "C. Postal:"
        ' 
        ' txtVia
        ' 
        txtVia.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtVia.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtVia.Location = New Point(7, 180)
        txtVia.Margin = New Padding(4, 3, 4, 3)
        txtVia.MaxLength = 5
        txtVia.Name = "txtVia"
        txtVia.Size = New Size(78, 23)
        txtVia.TabIndex = 1
        ' 
        ' txtCodMunicipio
        ' 
        txtCodMunicipio.Location = New Point(743, 231)
        txtCodMunicipio.Margin = New Padding(4, 3, 4, 3)
        txtCodMunicipio.MaxLength = 5
        txtCodMunicipio.Name = "txtCodMunicipio"
        txtCodMunicipio.Size = New Size(66, 23)
        txtCodMunicipio.TabIndex = 9
        ' 
        ' txtCp
        ' 
        txtCp.Location = New Point(7, 231)
        txtCp.Margin = New Padding(4, 3, 4, 3)
        txtCp.MaxLength = 15
        txtCp.Name = "txtCp"
        txtCp.Size = New Size(101, 23)
        txtCp.TabIndex = 7
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(763, 162)
        Label8.Margin = New Padding(4, 0, 4, 0)
        Label8.Name = "Label8"
        Label8.Size = New Size(44, 15)
        Label8.TabIndex = 16
        Label8.Text = "Puerta:"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(714, 162)
        Label7.Margin = New Padding(4, 0, 4, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(32, 15)
        Label7.TabIndex = 14
        Label7.Text = "Piso:"
        ' 
        ' txtPiso
        ' 
        txtPiso.Location = New Point(718, 180)
        txtPiso.Margin = New Padding(4, 3, 4, 3)
        txtPiso.Name = "txtPiso"
        txtPiso.Size = New Size(40, 23)
        txtPiso.TabIndex = 5
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(666, 162)
        Label6.Margin = New Padding(4, 0, 4, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(30, 15)
        Label6.TabIndex = 12
        Label6.Text = "Esc.:"
        ' 
        ' txtEsc
        ' 
        txtEsc.Location = New Point(670, 180)
        txtEsc.Margin = New Padding(4, 3, 4, 3)
        txtEsc.Name = "txtEsc"
        txtEsc.Size = New Size(40, 23)
        txtEsc.TabIndex = 4
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(622, 162)
        Label5.Margin = New Padding(4, 0, 4, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(40, 15)
        Label5.TabIndex = 10
        Label5.Text = "Num.:"
        ' 
        ' txtNumero
        ' 
        txtNumero.Location = New Point(625, 180)
        txtNumero.Margin = New Padding(4, 3, 4, 3)
        txtNumero.Name = "txtNumero"
        txtNumero.Size = New Size(40, 23)
        txtNumero.TabIndex = 3
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(85, 162)
        Label4.Margin = New Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(60, 15)
        Label4.TabIndex = 8
        Label4.Text = "Dirección:"
        ' 
        ' txtDireccion
        ' 
        txtDireccion.Location = New Point(89, 180)
        txtDireccion.Margin = New Padding(4, 3, 4, 3)
        txtDireccion.Name = "txtDireccion"
        txtDireccion.Size = New Size(529, 23)
        txtDireccion.TabIndex = 2
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(7, 162)
        Label3.Margin = New Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(26, 15)
        Label3.TabIndex = 6
        Label3.Text = "Via:"
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Location = New Point(35, 68)
        Label18.Margin = New Padding(4, 0, 4, 0)
        Label18.Name = "Label18"
        Label18.Size = New Size(90, 15)
        Label18.TabIndex = 22
        Label18.Text = "Forma de pago:"
        ' 
        ' txtFormaPago
        ' 
        txtFormaPago.DropDownStyle = ComboBoxStyle.DropDownList
        txtFormaPago.FormattingEnabled = True
        txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE", "GIRO BANCARIO", "TARJETA BCO", "CONFIRMING"})
        txtFormaPago.Location = New Point(136, 66)
        txtFormaPago.Margin = New Padding(4, 3, 4, 3)
        txtFormaPago.Name = "txtFormaPago"
        txtFormaPago.Size = New Size(208, 23)
        txtFormaPago.TabIndex = 23
        ' 
        ' pnPlazos
        ' 
        pnPlazos.Controls.Add(txtPlazos)
        pnPlazos.Controls.Add(Label20)
        pnPlazos.Controls.Add(Label19)
        pnPlazos.Controls.Add(txtPlazo4)
        pnPlazos.Controls.Add(txtPlazo3)
        pnPlazos.Controls.Add(txtPlazo2)
        pnPlazos.Controls.Add(txtPlazo1)
        pnPlazos.Location = New Point(27, 100)
        pnPlazos.Margin = New Padding(4, 3, 4, 3)
        pnPlazos.Name = "pnPlazos"
        pnPlazos.Size = New Size(318, 29)
        pnPlazos.TabIndex = 25
        pnPlazos.Visible = False
        ' 
        ' txtPlazos
        ' 
        txtPlazos.Location = New Point(62, 3)
        txtPlazos.Margin = New Padding(4, 3, 4, 3)
        txtPlazos.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        txtPlazos.Name = "txtPlazos"
        txtPlazos.Size = New Size(37, 23)
        txtPlazos.TabIndex = 38
        txtPlazos.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Location = New Point(284, 8)
        Label20.Margin = New Padding(4, 0, 4, 0)
        Label20.Name = "Label20"
        Label20.Size = New Size(28, 15)
        Label20.TabIndex = 36
        Label20.Text = "dias"
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Location = New Point(8, 5)
        Label19.Margin = New Padding(4, 0, 4, 0)
        Label19.Name = "Label19"
        Label19.Size = New Size(43, 15)
        Label19.TabIndex = 37
        Label19.Text = "Plazos:"
        ' 
        ' txtPlazo4
        ' 
        txtPlazo4.Location = New Point(239, 5)
        txtPlazo4.Margin = New Padding(4, 3, 4, 3)
        txtPlazo4.MaxLength = 4
        txtPlazo4.Name = "txtPlazo4"
        txtPlazo4.Size = New Size(37, 23)
        txtPlazo4.TabIndex = 27
        txtPlazo4.TextAlign = HorizontalAlignment.Center
        txtPlazo4.Visible = False
        ' 
        ' txtPlazo3
        ' 
        txtPlazo3.Location = New Point(195, 5)
        txtPlazo3.Margin = New Padding(4, 3, 4, 3)
        txtPlazo3.MaxLength = 4
        txtPlazo3.Name = "txtPlazo3"
        txtPlazo3.Size = New Size(37, 23)
        txtPlazo3.TabIndex = 28
        txtPlazo3.TextAlign = HorizontalAlignment.Center
        txtPlazo3.Visible = False
        ' 
        ' txtPlazo2
        ' 
        txtPlazo2.Location = New Point(150, 5)
        txtPlazo2.Margin = New Padding(4, 3, 4, 3)
        txtPlazo2.MaxLength = 4
        txtPlazo2.Name = "txtPlazo2"
        txtPlazo2.Size = New Size(37, 23)
        txtPlazo2.TabIndex = 29
        txtPlazo2.TextAlign = HorizontalAlignment.Center
        txtPlazo2.Visible = False
        ' 
        ' txtPlazo1
        ' 
        txtPlazo1.Location = New Point(106, 5)
        txtPlazo1.Margin = New Padding(4, 3, 4, 3)
        txtPlazo1.MaxLength = 4
        txtPlazo1.Name = "txtPlazo1"
        txtPlazo1.Size = New Size(37, 23)
        txtPlazo1.TabIndex = 30
        txtPlazo1.TextAlign = HorizontalAlignment.Center
        txtPlazo1.Visible = False
        ' 
        ' pnIbam
        ' 
        pnIbam.Controls.Add(txtNombreBanco)
        pnIbam.Controls.Add(Label17)
        pnIbam.Controls.Add(txtCcc6)
        pnIbam.Controls.Add(txtCcc1)
        pnIbam.Controls.Add(txtCcc5)
        pnIbam.Controls.Add(txtCcc2)
        pnIbam.Controls.Add(txtCcc4)
        pnIbam.Controls.Add(txtCcc3)
        pnIbam.Location = New Point(27, 137)
        pnIbam.Margin = New Padding(4, 3, 4, 3)
        pnIbam.Name = "pnIbam"
        pnIbam.Size = New Size(318, 57)
        pnIbam.TabIndex = 43
        pnIbam.Visible = False
        ' 
        ' txtNombreBanco
        ' 
        txtNombreBanco.Enabled = False
        txtNombreBanco.Location = New Point(12, 30)
        txtNombreBanco.Margin = New Padding(4, 3, 4, 3)
        txtNombreBanco.Name = "txtNombreBanco"
        txtNombreBanco.Size = New Size(290, 23)
        txtNombreBanco.TabIndex = 43
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Location = New Point(8, 3)
        Label17.Margin = New Padding(4, 0, 4, 0)
        Label17.Name = "Label17"
        Label17.Size = New Size(37, 15)
        Label17.TabIndex = 36
        Label17.Text = "IBAN:"
        ' 
        ' txtCcc6
        ' 
        txtCcc6.Location = New Point(265, 0)
        txtCcc6.Margin = New Padding(4, 3, 4, 3)
        txtCcc6.MaxLength = 4
        txtCcc6.Name = "txtCcc6"
        txtCcc6.Size = New Size(37, 23)
        txtCcc6.TabIndex = 42
        ' 
        ' txtCcc1
        ' 
        txtCcc1.Location = New Point(62, 0)
        txtCcc1.Margin = New Padding(4, 3, 4, 3)
        txtCcc1.MaxLength = 4
        txtCcc1.Name = "txtCcc1"
        txtCcc1.Size = New Size(37, 23)
        txtCcc1.TabIndex = 37
        txtCcc1.Text = "ES"
        ' 
        ' txtCcc5
        ' 
        txtCcc5.Location = New Point(224, 0)
        txtCcc5.Margin = New Padding(4, 3, 4, 3)
        txtCcc5.MaxLength = 4
        txtCcc5.Name = "txtCcc5"
        txtCcc5.Size = New Size(37, 23)
        txtCcc5.TabIndex = 41
        ' 
        ' txtCcc2
        ' 
        txtCcc2.Location = New Point(102, 0)
        txtCcc2.Margin = New Padding(4, 3, 4, 3)
        txtCcc2.MaxLength = 4
        txtCcc2.Name = "txtCcc2"
        txtCcc2.Size = New Size(37, 23)
        txtCcc2.TabIndex = 38
        ' 
        ' txtCcc4
        ' 
        txtCcc4.Location = New Point(183, 0)
        txtCcc4.Margin = New Padding(4, 3, 4, 3)
        txtCcc4.MaxLength = 4
        txtCcc4.Name = "txtCcc4"
        txtCcc4.Size = New Size(37, 23)
        txtCcc4.TabIndex = 40
        ' 
        ' txtCcc3
        ' 
        txtCcc3.Location = New Point(142, 0)
        txtCcc3.Margin = New Padding(4, 3, 4, 3)
        txtCcc3.MaxLength = 4
        txtCcc3.Name = "txtCcc3"
        txtCcc3.Size = New Size(37, 23)
        txtCcc3.TabIndex = 39
        ' 
        ' chImprIbam
        ' 
        chImprIbam.AutoSize = True
        chImprIbam.Location = New Point(38, 118)
        chImprIbam.Margin = New Padding(4, 3, 4, 3)
        chImprIbam.Name = "chImprIbam"
        chImprIbam.Size = New Size(242, 19)
        chImprIbam.TabIndex = 44
        chImprIbam.Text = "Imprimir Iban de la Empresa en la factura"
        chImprIbam.UseVisualStyleBackColor = True
        chImprIbam.Visible = False
        ' 
        ' chFacturaEmail
        ' 
        chFacturaEmail.AutoSize = True
        chFacturaEmail.Location = New Point(345, 39)
        chFacturaEmail.Margin = New Padding(4, 3, 4, 3)
        chFacturaEmail.Name = "chFacturaEmail"
        chFacturaEmail.Size = New Size(184, 19)
        chFacturaEmail.TabIndex = 2
        chFacturaEmail.Text = "Difusion de facturas por email"
        chFacturaEmail.UseVisualStyleBackColor = True
        ' 
        ' txtRuta
        ' 
        txtRuta.Location = New Point(51, 132)
        txtRuta.Margin = New Padding(4, 3, 4, 3)
        txtRuta.Name = "txtRuta"
        txtRuta.Size = New Size(268, 23)
        txtRuta.TabIndex = 13
        txtRuta.Visible = False
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Location = New Point(10, 135)
        Label21.Margin = New Padding(4, 0, 4, 0)
        Label21.Name = "Label21"
        Label21.Size = New Size(34, 15)
        Label21.TabIndex = 24
        Label21.Text = "Ruta:"
        Label21.Visible = False
        ' 
        ' tpLocales
        ' 
        tpLocales.BackColor = Color.White
        tpLocales.Controls.Add(btnEliminarReparto)
        tpLocales.Controls.Add(lvReparto)
        tpLocales.Controls.Add(btnAñadirReparto)
        tpLocales.Controls.Add(btnModificarReparto)
        tpLocales.Location = New Point(4, 24)
        tpLocales.Margin = New Padding(4, 3, 4, 3)
        tpLocales.Name = "tpLocales"
        tpLocales.Padding = New Padding(4, 3, 4, 3)
        tpLocales.Size = New Size(1211, 232)
        tpLocales.TabIndex = 0
        tpLocales.Text = "Locales"
        ' 
        ' btnEliminarReparto
        ' 
        btnEliminarReparto.BackColor = SystemColors.Control
        btnEliminarReparto.Image = My.Resources.Resources.dialog_close_21
        btnEliminarReparto.Location = New Point(1121, 6)
        btnEliminarReparto.Margin = New Padding(4, 3, 4, 3)
        btnEliminarReparto.Name = "btnEliminarReparto"
        btnEliminarReparto.Size = New Size(27, 27)
        btnEliminarReparto.TabIndex = 52
        btnEliminarReparto.UseVisualStyleBackColor = False
        ' 
        ' lvReparto
        ' 
        lvReparto.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader5, ColumnHeader4, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9, ColumnHeader10, ColumnHeader11, ColumnHeader12, ColumnHeader13, ColumnHeader14, ColumnHeader15, ColumnHeader16, ColumnHeader17, ColumnHeader18})
        lvReparto.FullRowSelect = True
        lvReparto.GridLines = True
        lvReparto.Location = New Point(5, 36)
        lvReparto.Margin = New Padding(4, 3, 4, 3)
        lvReparto.Name = "lvReparto"
        lvReparto.Size = New Size(1198, 186)
        lvReparto.TabIndex = 49
        lvReparto.UseCompatibleStateImageBehavior = False
        lvReparto.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "id"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Nombre Comercial"
        ColumnHeader2.Width = 350
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Dirección"
        ColumnHeader5.Width = 650
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "via"
        ColumnHeader4.Width = 0
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "direccion"
        ColumnHeader6.Width = 0
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "mumero"
        ColumnHeader7.Width = 0
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "escalera"
        ColumnHeader8.Width = 0
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "piso"
        ColumnHeader9.Width = 0
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "puerta"
        ColumnHeader10.Width = 0
        ' 
        ' ColumnHeader11
        ' 
        ColumnHeader11.Text = "cpostal"
        ColumnHeader11.Width = 0
        ' 
        ' ColumnHeader12
        ' 
        ColumnHeader12.Text = "municipio"
        ColumnHeader12.Width = 0
        ' 
        ' ColumnHeader13
        ' 
        ColumnHeader13.Text = "provincia"
        ColumnHeader13.Width = 0
        ' 
        ' ColumnHeader14
        ' 
        ColumnHeader14.Text = "pais"
        ColumnHeader14.Width = 0
        ' 
        ' ColumnHeader15
        ' 
        ColumnHeader15.Text = "telefono1"
        ColumnHeader15.Width = 0
        ' 
        ' ColumnHeader16
        ' 
        ColumnHeader16.Text = "telefono2"
        ColumnHeader16.Width = 0
        ' 
        ' ColumnHeader17
        ' 
        ColumnHeader17.Text = "fax"
        ColumnHeader17.Width = 0
        ' 
        ' ColumnHeader18
        ' 
        ColumnHeader18.Text = "email"
        ColumnHeader18.Width = 0
        ' 
        ' btnAñadirReparto
        ' 
        btnAñadirReparto.BackColor = SystemColors.Control
        btnAñadirReparto.Image = My.Resources.Resources.list_add_5
        btnAñadirReparto.Location = New Point(1176, 6)
        btnAñadirReparto.Margin = New Padding(4, 3, 4, 3)
        btnAñadirReparto.Name = "btnAñadirReparto"
        btnAñadirReparto.Size = New Size(27, 27)
        btnAñadirReparto.TabIndex = 50
        btnAñadirReparto.UseVisualStyleBackColor = False
        ' 
        ' btnModificarReparto
        ' 
        btnModificarReparto.BackColor = SystemColors.Control
        btnModificarReparto.Image = My.Resources.Resources.system_quick_restart
        btnModificarReparto.Location = New Point(1149, 6)
        btnModificarReparto.Margin = New Padding(4, 3, 4, 3)
        btnModificarReparto.Name = "btnModificarReparto"
        btnModificarReparto.Size = New Size(27, 27)
        btnModificarReparto.TabIndex = 51
        btnModificarReparto.UseVisualStyleBackColor = False
        ' 
        ' tcCliente
        ' 
        tcCliente.Controls.Add(tpLocales)
        tcCliente.Controls.Add(tpRepresentantes)
        tcCliente.Controls.Add(tnCuotas)
        tcCliente.Controls.Add(tpProductos)
        tcCliente.Controls.Add(tpNotificaciones)
        tcCliente.Controls.Add(tpOpciones)
        tcCliente.Controls.Add(tpFormaciones)
        tcCliente.Controls.Add(tpEstancia)
        tcCliente.Controls.Add(tpVehiculos)
        tcCliente.Location = New Point(2, 443)
        tcCliente.Margin = New Padding(4, 3, 4, 3)
        tcCliente.Name = "tcCliente"
        tcCliente.SelectedIndex = 0
        tcCliente.Size = New Size(1219, 260)
        tcCliente.TabIndex = 49
        ' 
        ' tpRepresentantes
        ' 
        tpRepresentantes.BackColor = Color.White
        tpRepresentantes.Controls.Add(btnEliminarRepresentante)
        tpRepresentantes.Controls.Add(lvRepresentantes)
        tpRepresentantes.Controls.Add(btnAñadirRepresentante)
        tpRepresentantes.Controls.Add(btnModificarRepresentante)
        tpRepresentantes.Location = New Point(4, 24)
        tpRepresentantes.Margin = New Padding(4, 3, 4, 3)
        tpRepresentantes.Name = "tpRepresentantes"
        tpRepresentantes.Padding = New Padding(4, 3, 4, 3)
        tpRepresentantes.Size = New Size(1211, 232)
        tpRepresentantes.TabIndex = 3
        tpRepresentantes.Text = "Representantes"
        ' 
        ' btnEliminarRepresentante
        ' 
        btnEliminarRepresentante.BackColor = SystemColors.Control
        btnEliminarRepresentante.Image = My.Resources.Resources.dialog_close_21
        btnEliminarRepresentante.Location = New Point(1115, 5)
        btnEliminarRepresentante.Margin = New Padding(4, 3, 4, 3)
        btnEliminarRepresentante.Name = "btnEliminarRepresentante"
        btnEliminarRepresentante.Size = New Size(27, 27)
        btnEliminarRepresentante.TabIndex = 15
        btnEliminarRepresentante.UseVisualStyleBackColor = False
        ' 
        ' lvRepresentantes
        ' 
        lvRepresentantes.Columns.AddRange(New ColumnHeader() {ColumnHeader30, ColumnHeader31, ColumnHeader32, ColumnHeader33, ColumnHeader34, ColumnHeader41, ColumnHeader42, ColumnHeader43, ColumnHeader44, ColumnHeader45, ColumnHeader46, ColumnHeader47, ColumnHeader48, ColumnHeader49, ColumnHeader50, ColumnHeader51, ColumnHeader52, ColumnHeader53, ColumnHeader54})
        lvRepresentantes.FullRowSelect = True
        lvRepresentantes.GridLines = True
        lvRepresentantes.Location = New Point(4, 36)
        lvRepresentantes.Margin = New Padding(4, 3, 4, 3)
        lvRepresentantes.Name = "lvRepresentantes"
        lvRepresentantes.Size = New Size(1199, 186)
        lvRepresentantes.TabIndex = 12
        lvRepresentantes.UseCompatibleStateImageBehavior = False
        lvRepresentantes.View = View.Details
        ' 
        ' ColumnHeader30
        ' 
        ColumnHeader30.Text = "id"
        ColumnHeader30.Width = 0
        ' 
        ' ColumnHeader31
        ' 
        ColumnHeader31.Text = "Nombre"
        ColumnHeader31.Width = 700
        ' 
        ' ColumnHeader32
        ' 
        ColumnHeader32.Text = "CIF/NIF"
        ColumnHeader32.Width = 100
        ' 
        ' ColumnHeader33
        ' 
        ColumnHeader33.Text = "Dirección"
        ColumnHeader33.Width = 0
        ' 
        ' ColumnHeader34
        ' 
        ColumnHeader34.Text = "via"
        ColumnHeader34.Width = 0
        ' 
        ' ColumnHeader41
        ' 
        ColumnHeader41.Text = "direccion"
        ColumnHeader41.Width = 0
        ' 
        ' ColumnHeader42
        ' 
        ColumnHeader42.Text = "mumero"
        ColumnHeader42.Width = 0
        ' 
        ' ColumnHeader43
        ' 
        ColumnHeader43.Text = "escalera"
        ColumnHeader43.Width = 0
        ' 
        ' ColumnHeader44
        ' 
        ColumnHeader44.Text = "piso"
        ColumnHeader44.Width = 0
        ' 
        ' ColumnHeader45
        ' 
        ColumnHeader45.Text = "puerta"
        ColumnHeader45.Width = 0
        ' 
        ' ColumnHeader46
        ' 
        ColumnHeader46.Text = "cpostal"
        ColumnHeader46.Width = 0
        ' 
        ' ColumnHeader47
        ' 
        ColumnHeader47.Text = "municipio"
        ColumnHeader47.Width = 0
        ' 
        ' ColumnHeader48
        ' 
        ColumnHeader48.Text = "provincia"
        ColumnHeader48.Width = 0
        ' 
        ' ColumnHeader49
        ' 
        ColumnHeader49.Text = "pais"
        ColumnHeader49.Width = 0
        ' 
        ' ColumnHeader50
        ' 
        ColumnHeader50.Text = "telefono1"
        ColumnHeader50.Width = 0
        ' 
        ' ColumnHeader51
        ' 
        ColumnHeader51.Text = "telefono2"
        ColumnHeader51.Width = 0
        ' 
        ' ColumnHeader52
        ' 
        ColumnHeader52.Text = "fax"
        ColumnHeader52.Width = 0
        ' 
        ' ColumnHeader53
        ' 
        ColumnHeader53.Text = "email"
        ColumnHeader53.Width = 0
        ' 
        ' ColumnHeader54
        ' 
        ColumnHeader54.Text = "Cargo"
        ColumnHeader54.Width = 200
        ' 
        ' btnAñadirRepresentante
        ' 
        btnAñadirRepresentante.BackColor = SystemColors.Control
        btnAñadirRepresentante.Image = My.Resources.Resources.list_add_5
        btnAñadirRepresentante.Location = New Point(1176, 5)
        btnAñadirRepresentante.Margin = New Padding(4, 3, 4, 3)
        btnAñadirRepresentante.Name = "btnAñadirRepresentante"
        btnAñadirRepresentante.Size = New Size(27, 27)
        btnAñadirRepresentante.TabIndex = 13
        btnAñadirRepresentante.UseVisualStyleBackColor = False
        ' 
        ' btnModificarRepresentante
        ' 
        btnModificarRepresentante.BackColor = SystemColors.Control
        btnModificarRepresentante.Image = My.Resources.Resources.system_quick_restart
        btnModificarRepresentante.Location = New Point(1146, 5)
        btnModificarRepresentante.Margin = New Padding(4, 3, 4, 3)
        btnModificarRepresentante.Name = "btnModificarRepresentante"
        btnModificarRepresentante.Size = New Size(27, 27)
        btnModificarRepresentante.TabIndex = 14
        btnModificarRepresentante.UseVisualStyleBackColor = False
        ' 
        ' tnCuotas
        ' 
        tnCuotas.BackColor = Color.White
        tnCuotas.Controls.Add(btnEliminarCuota)
        tnCuotas.Controls.Add(btnAñadirCuota)
        tnCuotas.Controls.Add(btnModificarCuota)
        tnCuotas.Controls.Add(lvCuotas)
        tnCuotas.Location = New Point(4, 24)
        tnCuotas.Margin = New Padding(4, 3, 4, 3)
        tnCuotas.Name = "tnCuotas"
        tnCuotas.Padding = New Padding(4, 3, 4, 3)
        tnCuotas.Size = New Size(1211, 232)
        tnCuotas.TabIndex = 1
        tnCuotas.Text = "Cuotas periódicas"
        ' 
        ' btnEliminarCuota
        ' 
        btnEliminarCuota.BackColor = SystemColors.Control
        btnEliminarCuota.Image = My.Resources.Resources.dialog_close_21
        btnEliminarCuota.Location = New Point(1115, 8)
        btnEliminarCuota.Margin = New Padding(4, 3, 4, 3)
        btnEliminarCuota.Name = "btnEliminarCuota"
        btnEliminarCuota.Size = New Size(27, 27)
        btnEliminarCuota.TabIndex = 15
        btnEliminarCuota.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirCuota
        ' 
        btnAñadirCuota.BackColor = SystemColors.Control
        btnAñadirCuota.Image = My.Resources.Resources.list_add_5
        btnAñadirCuota.Location = New Point(1176, 8)
        btnAñadirCuota.Margin = New Padding(4, 3, 4, 3)
        btnAñadirCuota.Name = "btnAñadirCuota"
        btnAñadirCuota.Size = New Size(27, 27)
        btnAñadirCuota.TabIndex = 13
        btnAñadirCuota.UseVisualStyleBackColor = False
        ' 
        ' btnModificarCuota
        ' 
        btnModificarCuota.BackColor = SystemColors.Control
        btnModificarCuota.Image = My.Resources.Resources.system_quick_restart
        btnModificarCuota.Location = New Point(1146, 8)
        btnModificarCuota.Margin = New Padding(4, 3, 4, 3)
        btnModificarCuota.Name = "btnModificarCuota"
        btnModificarCuota.Size = New Size(27, 27)
        btnModificarCuota.TabIndex = 14
        btnModificarCuota.UseVisualStyleBackColor = False
        ' 
        ' lvCuotas
        ' 
        lvCuotas.Columns.AddRange(New ColumnHeader() {ColumnHeader3, ColumnHeader19, ColumnHeader20, ColumnHeader21, ColumnHeader22, ColumnHeader23, ColumnHeader24, ColumnHeader25, ColumnHeader26, ColumnHeader27, ColumnHeader28, ColumnHeader29})
        lvCuotas.FullRowSelect = True
        lvCuotas.GridLines = True
        lvCuotas.Location = New Point(4, 42)
        lvCuotas.Margin = New Padding(4, 3, 4, 3)
        lvCuotas.Name = "lvCuotas"
        lvCuotas.Size = New Size(1199, 183)
        lvCuotas.TabIndex = 12
        lvCuotas.UseCompatibleStateImageBehavior = False
        lvCuotas.View = View.Details
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "id"
        ColumnHeader3.Width = 0
        ' 
        ' ColumnHeader19
        ' 
        ColumnHeader19.Text = "referencia"
        ColumnHeader19.Width = 0
        ' 
        ' ColumnHeader20
        ' 
        ColumnHeader20.Text = "Concepto"
        ColumnHeader20.Width = 560
        ' 
        ' ColumnHeader21
        ' 
        ColumnHeader21.Text = "Cant."
        ColumnHeader21.TextAlign = HorizontalAlignment.Right
        ColumnHeader21.Width = 50
        ' 
        ' ColumnHeader22
        ' 
        ColumnHeader22.Text = "Precio"
        ColumnHeader22.TextAlign = HorizontalAlignment.Right
        ColumnHeader22.Width = 80
        ' 
        ' ColumnHeader23
        ' 
        ColumnHeader23.Text = "Dto"
        ColumnHeader23.TextAlign = HorizontalAlignment.Right
        ColumnHeader23.Width = 50
        ' 
        ' ColumnHeader24
        ' 
        ColumnHeader24.Text = "Periodicidad"
        ColumnHeader24.Width = 110
        ' 
        ' ColumnHeader25
        ' 
        ColumnHeader25.Text = "F. emision"
        ColumnHeader25.Width = 75
        ' 
        ' ColumnHeader26
        ' 
        ColumnHeader26.Text = "F. fin emision"
        ColumnHeader26.Width = 75
        ' 
        ' ColumnHeader27
        ' 
        ColumnHeader27.Text = "iva"
        ColumnHeader27.Width = 0
        ' 
        ' ColumnHeader28
        ' 
        ColumnHeader28.Text = "ret"
        ColumnHeader28.Width = 0
        ' 
        ' ColumnHeader29
        ' 
        ColumnHeader29.Text = "idactividad"
        ColumnHeader29.Width = 0
        ' 
        ' tpProductos
        ' 
        tpProductos.BackColor = Color.White
        tpProductos.Controls.Add(pnEditarproducto)
        tpProductos.Controls.Add(btnAmpliarProductos)
        tpProductos.Controls.Add(btnEliminarProducto)
        tpProductos.Controls.Add(btnModificarProducto)
        tpProductos.Controls.Add(lvProductos)
        tpProductos.Controls.Add(btnAñadirProducto)
        tpProductos.Location = New Point(4, 24)
        tpProductos.Margin = New Padding(4, 3, 4, 3)
        tpProductos.Name = "tpProductos"
        tpProductos.Padding = New Padding(4, 3, 4, 3)
        tpProductos.Size = New Size(1211, 232)
        tpProductos.TabIndex = 2
        tpProductos.Text = "Productos"
        ' 
        ' pnEditarproducto
        ' 
        pnEditarproducto.Controls.Add(btnBuscarProducto)
        pnEditarproducto.Controls.Add(lbIdProducto)
        pnEditarproducto.Controls.Add(lbAccionProducto)
        pnEditarproducto.Controls.Add(txtDtoProducto)
        pnEditarproducto.Controls.Add(txtPrecioProducto)
        pnEditarproducto.Controls.Add(txtReferenciaProducto)
        pnEditarproducto.Controls.Add(txtConceptoProducto)
        pnEditarproducto.Controls.Add(btnCancelarProducto)
        pnEditarproducto.Controls.Add(btnAceptarProducto)
        pnEditarproducto.Location = New Point(-4, 67)
        pnEditarproducto.Margin = New Padding(4, 3, 4, 3)
        pnEditarproducto.Name = "pnEditarproducto"
        pnEditarproducto.Padding = New Padding(4, 3, 4, 3)
        pnEditarproducto.Size = New Size(1213, 43)
        pnEditarproducto.TabIndex = 52
        pnEditarproducto.TabStop = False
        pnEditarproducto.Visible = False
        ' 
        ' btnBuscarProducto
        ' 
        btnBuscarProducto.BackColor = SystemColors.Control
        btnBuscarProducto.Image = My.Resources.Resources.edit_find_51
        btnBuscarProducto.Location = New Point(962, 9)
        btnBuscarProducto.Margin = New Padding(4, 3, 4, 3)
        btnBuscarProducto.Name = "btnBuscarProducto"
        btnBuscarProducto.Size = New Size(23, 23)
        btnBuscarProducto.TabIndex = 109
        btnBuscarProducto.UseVisualStyleBackColor = False
        ' 
        ' lbIdProducto
        ' 
        lbIdProducto.BorderStyle = BorderStyle.FixedSingle
        lbIdProducto.Location = New Point(78, 1)
        lbIdProducto.Margin = New Padding(4, 0, 4, 0)
        lbIdProducto.Name = "lbIdProducto"
        lbIdProducto.Size = New Size(30, 18)
        lbIdProducto.TabIndex = 35
        lbIdProducto.Visible = False
        ' 
        ' lbAccionProducto
        ' 
        lbAccionProducto.BorderStyle = BorderStyle.FixedSingle
        lbAccionProducto.Location = New Point(386, 1)
        lbAccionProducto.Margin = New Padding(4, 0, 4, 0)
        lbAccionProducto.Name = "lbAccionProducto"
        lbAccionProducto.Size = New Size(124, 18)
        lbAccionProducto.TabIndex = 35
        lbAccionProducto.Visible = False
        ' 
        ' txtDtoProducto
        ' 
        txtDtoProducto.Location = New Point(1086, 10)
        txtDtoProducto.Margin = New Padding(4, 3, 4, 3)
        txtDtoProducto.Name = "txtDtoProducto"
        txtDtoProducto.Size = New Size(62, 23)
        txtDtoProducto.TabIndex = 105
        txtDtoProducto.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecioProducto
        ' 
        txtPrecioProducto.Location = New Point(989, 10)
        txtPrecioProducto.Margin = New Padding(4, 3, 4, 3)
        txtPrecioProducto.Name = "txtPrecioProducto"
        txtPrecioProducto.Size = New Size(93, 23)
        txtPrecioProducto.TabIndex = 104
        txtPrecioProducto.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtReferenciaProducto
        ' 
        txtReferenciaProducto.Location = New Point(5, 10)
        txtReferenciaProducto.Margin = New Padding(4, 3, 4, 3)
        txtReferenciaProducto.Name = "txtReferenciaProducto"
        txtReferenciaProducto.Size = New Size(81, 23)
        txtReferenciaProducto.TabIndex = 100
        ' 
        ' txtConceptoProducto
        ' 
        txtConceptoProducto.Location = New Point(91, 10)
        txtConceptoProducto.Margin = New Padding(4, 3, 4, 3)
        txtConceptoProducto.Name = "txtConceptoProducto"
        txtConceptoProducto.ReadOnly = True
        txtConceptoProducto.Size = New Size(874, 23)
        txtConceptoProducto.TabIndex = 101
        ' 
        ' btnCancelarProducto
        ' 
        btnCancelarProducto.BackColor = SystemColors.Control
        btnCancelarProducto.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarProducto.Location = New Point(1182, 12)
        btnCancelarProducto.Margin = New Padding(4, 3, 4, 3)
        btnCancelarProducto.Name = "btnCancelarProducto"
        btnCancelarProducto.Size = New Size(27, 27)
        btnCancelarProducto.TabIndex = 12
        btnCancelarProducto.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarProducto
        ' 
        btnAceptarProducto.BackColor = SystemColors.Control
        btnAceptarProducto.Image = My.Resources.Resources.dialog_accept1
        btnAceptarProducto.Location = New Point(1156, 12)
        btnAceptarProducto.Margin = New Padding(4, 3, 4, 3)
        btnAceptarProducto.Name = "btnAceptarProducto"
        btnAceptarProducto.Size = New Size(27, 27)
        btnAceptarProducto.TabIndex = 13
        btnAceptarProducto.UseVisualStyleBackColor = False
        ' 
        ' btnAmpliarProductos
        ' 
        btnAmpliarProductos.BackColor = SystemColors.Control
        btnAmpliarProductos.Image = My.Resources.Resources.edit_5
        btnAmpliarProductos.Location = New Point(1071, 3)
        btnAmpliarProductos.Margin = New Padding(4, 3, 4, 3)
        btnAmpliarProductos.Name = "btnAmpliarProductos"
        btnAmpliarProductos.Size = New Size(27, 27)
        btnAmpliarProductos.TabIndex = 50
        btnAmpliarProductos.UseVisualStyleBackColor = False
        ' 
        ' btnEliminarProducto
        ' 
        btnEliminarProducto.BackColor = SystemColors.Control
        btnEliminarProducto.Image = My.Resources.Resources.dialog_close_21
        btnEliminarProducto.Location = New Point(1115, 3)
        btnEliminarProducto.Margin = New Padding(4, 3, 4, 3)
        btnEliminarProducto.Name = "btnEliminarProducto"
        btnEliminarProducto.Size = New Size(27, 27)
        btnEliminarProducto.TabIndex = 51
        btnEliminarProducto.UseVisualStyleBackColor = False
        ' 
        ' btnModificarProducto
        ' 
        btnModificarProducto.BackColor = SystemColors.Control
        btnModificarProducto.Image = My.Resources.Resources.system_quick_restart
        btnModificarProducto.Location = New Point(1146, 3)
        btnModificarProducto.Margin = New Padding(4, 3, 4, 3)
        btnModificarProducto.Name = "btnModificarProducto"
        btnModificarProducto.Size = New Size(27, 27)
        btnModificarProducto.TabIndex = 49
        btnModificarProducto.UseVisualStyleBackColor = False
        ' 
        ' lvProductos
        ' 
        lvProductos.Columns.AddRange(New ColumnHeader() {ColumnHeader35, ColumnHeader36, ColumnHeader37, ColumnHeader38, ColumnHeader39, ColumnHeader40})
        lvProductos.FullRowSelect = True
        lvProductos.GridLines = True
        lvProductos.Location = New Point(2, 35)
        lvProductos.Margin = New Padding(4, 3, 4, 3)
        lvProductos.Name = "lvProductos"
        lvProductos.Size = New Size(1203, 187)
        lvProductos.TabIndex = 47
        lvProductos.UseCompatibleStateImageBehavior = False
        lvProductos.View = View.Details
        ' 
        ' ColumnHeader35
        ' 
        ColumnHeader35.Text = "id"
        ColumnHeader35.Width = 0
        ' 
        ' ColumnHeader36
        ' 
        ColumnHeader36.Text = "idProducto"
        ColumnHeader36.Width = 0
        ' 
        ' ColumnHeader37
        ' 
        ColumnHeader37.Text = "referencia"
        ColumnHeader37.Width = 70
        ' 
        ' ColumnHeader38
        ' 
        ColumnHeader38.Text = "concepto"
        ColumnHeader38.Width = 780
        ' 
        ' ColumnHeader39
        ' 
        ColumnHeader39.Text = "precio"
        ColumnHeader39.TextAlign = HorizontalAlignment.Right
        ColumnHeader39.Width = 80
        ' 
        ' ColumnHeader40
        ' 
        ColumnHeader40.Text = "Dto"
        ColumnHeader40.TextAlign = HorizontalAlignment.Right
        ' 
        ' btnAñadirProducto
        ' 
        btnAñadirProducto.BackColor = SystemColors.Control
        btnAñadirProducto.Image = My.Resources.Resources.list_add_5
        btnAñadirProducto.Location = New Point(1176, 3)
        btnAñadirProducto.Margin = New Padding(4, 3, 4, 3)
        btnAñadirProducto.Name = "btnAñadirProducto"
        btnAñadirProducto.Size = New Size(27, 27)
        btnAñadirProducto.TabIndex = 48
        btnAñadirProducto.UseVisualStyleBackColor = False
        ' 
        ' tpNotificaciones
        ' 
        tpNotificaciones.BackColor = Color.White
        tpNotificaciones.Controls.Add(btnEliminarNotificacion)
        tpNotificaciones.Controls.Add(btnAñadirNotificacion)
        tpNotificaciones.Controls.Add(btnModificarNotificacion)
        tpNotificaciones.Controls.Add(lvNotificaciones)
        tpNotificaciones.Location = New Point(4, 24)
        tpNotificaciones.Margin = New Padding(4, 3, 4, 3)
        tpNotificaciones.Name = "tpNotificaciones"
        tpNotificaciones.Padding = New Padding(4, 3, 4, 3)
        tpNotificaciones.Size = New Size(1211, 232)
        tpNotificaciones.TabIndex = 6
        tpNotificaciones.Text = "Notificaciones"
        ' 
        ' btnEliminarNotificacion
        ' 
        btnEliminarNotificacion.BackColor = SystemColors.Control
        btnEliminarNotificacion.Image = My.Resources.Resources.dialog_close_21
        btnEliminarNotificacion.Location = New Point(1115, 7)
        btnEliminarNotificacion.Margin = New Padding(4, 3, 4, 3)
        btnEliminarNotificacion.Name = "btnEliminarNotificacion"
        btnEliminarNotificacion.Size = New Size(27, 27)
        btnEliminarNotificacion.TabIndex = 19
        btnEliminarNotificacion.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirNotificacion
        ' 
        btnAñadirNotificacion.BackColor = SystemColors.Control
        btnAñadirNotificacion.Image = My.Resources.Resources.list_add_5
        btnAñadirNotificacion.Location = New Point(1176, 7)
        btnAñadirNotificacion.Margin = New Padding(4, 3, 4, 3)
        btnAñadirNotificacion.Name = "btnAñadirNotificacion"
        btnAñadirNotificacion.Size = New Size(27, 27)
        btnAñadirNotificacion.TabIndex = 17
        btnAñadirNotificacion.UseVisualStyleBackColor = False
        ' 
        ' btnModificarNotificacion
        ' 
        btnModificarNotificacion.BackColor = SystemColors.Control
        btnModificarNotificacion.Image = My.Resources.Resources.system_quick_restart
        btnModificarNotificacion.Location = New Point(1146, 7)
        btnModificarNotificacion.Margin = New Padding(4, 3, 4, 3)
        btnModificarNotificacion.Name = "btnModificarNotificacion"
        btnModificarNotificacion.Size = New Size(27, 27)
        btnModificarNotificacion.TabIndex = 18
        btnModificarNotificacion.UseVisualStyleBackColor = False
        ' 
        ' lvNotificaciones
        ' 
        lvNotificaciones.Columns.AddRange(New ColumnHeader() {ColumnHeader62, ColumnHeader64, ColumnHeader68, ColumnHeader69, ColumnHeader70, ColumnHeader63, ColumnHeader66, ColumnHeader65, ColumnHeader67})
        lvNotificaciones.FullRowSelect = True
        lvNotificaciones.GridLines = True
        lvNotificaciones.Location = New Point(4, 39)
        lvNotificaciones.Margin = New Padding(4, 3, 4, 3)
        lvNotificaciones.Name = "lvNotificaciones"
        lvNotificaciones.Size = New Size(1202, 183)
        lvNotificaciones.TabIndex = 16
        lvNotificaciones.UseCompatibleStateImageBehavior = False
        lvNotificaciones.View = View.Details
        ' 
        ' ColumnHeader62
        ' 
        ColumnHeader62.Text = "id"
        ColumnHeader62.Width = 0
        ' 
        ' ColumnHeader64
        ' 
        ColumnHeader64.Text = "Concepto"
        ColumnHeader64.Width = 620
        ' 
        ' ColumnHeader68
        ' 
        ColumnHeader68.Text = "Recurrencia"
        ColumnHeader68.Width = 110
        ' 
        ' ColumnHeader69
        ' 
        ColumnHeader69.Text = "Proximo"
        ColumnHeader69.Width = 75
        ' 
        ' ColumnHeader70
        ' 
        ColumnHeader70.Text = "F. notificación"
        ColumnHeader70.Width = 75
        ' 
        ' ColumnHeader63
        ' 
        ColumnHeader63.Text = "Whatsapp"
        ColumnHeader63.TextAlign = HorizontalAlignment.Center
        ColumnHeader63.Width = 65
        ' 
        ' ColumnHeader66
        ' 
        ColumnHeader66.Text = "antelacionWhatsapp"
        ColumnHeader66.Width = 0
        ' 
        ' ColumnHeader65
        ' 
        ColumnHeader65.Text = "Email"
        ColumnHeader65.TextAlign = HorizontalAlignment.Center
        ' 
        ' ColumnHeader67
        ' 
        ColumnHeader67.Text = "antelacionEmail"
        ColumnHeader67.Width = 0
        ' 
        ' tpOpciones
        ' 
        tpOpciones.BackColor = Color.White
        tpOpciones.Controls.Add(txtRuta)
        tpOpciones.Controls.Add(Label21)
        tpOpciones.Controls.Add(chFacturaEmail)
        tpOpciones.Controls.Add(GroupBox1)
        tpOpciones.Location = New Point(4, 24)
        tpOpciones.Margin = New Padding(4, 3, 4, 3)
        tpOpciones.Name = "tpOpciones"
        tpOpciones.Padding = New Padding(4, 3, 4, 3)
        tpOpciones.Size = New Size(1211, 232)
        tpOpciones.TabIndex = 4
        tpOpciones.Text = "Opciones"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(rbAgruparProductos)
        GroupBox1.Controls.Add(rbAgruparAlbaranes)
        GroupBox1.Location = New Point(7, 17)
        GroupBox1.Margin = New Padding(4, 3, 4, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(4, 3, 4, 3)
        GroupBox1.Size = New Size(274, 81)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Facturación de albaranes"
        ' 
        ' rbAgruparProductos
        ' 
        rbAgruparProductos.AutoSize = True
        rbAgruparProductos.Location = New Point(12, 50)
        rbAgruparProductos.Margin = New Padding(4, 3, 4, 3)
        rbAgruparProductos.Name = "rbAgruparProductos"
        rbAgruparProductos.Size = New Size(191, 19)
        rbAgruparProductos.TabIndex = 1
        rbAgruparProductos.Text = "Agrupar partidas por productos"
        rbAgruparProductos.UseVisualStyleBackColor = True
        ' 
        ' rbAgruparAlbaranes
        ' 
        rbAgruparAlbaranes.AutoSize = True
        rbAgruparAlbaranes.Checked = True
        rbAgruparAlbaranes.Location = New Point(12, 22)
        rbAgruparAlbaranes.Margin = New Padding(4, 3, 4, 3)
        rbAgruparAlbaranes.Name = "rbAgruparAlbaranes"
        rbAgruparAlbaranes.Size = New Size(187, 19)
        rbAgruparAlbaranes.TabIndex = 2
        rbAgruparAlbaranes.TabStop = True
        rbAgruparAlbaranes.Text = "Agrupar partidas por albaranes"
        rbAgruparAlbaranes.UseVisualStyleBackColor = True
        ' 
        ' tpFormaciones
        ' 
        tpFormaciones.BackColor = Color.White
        tpFormaciones.Controls.Add(lvFormaciones)
        tpFormaciones.Location = New Point(4, 24)
        tpFormaciones.Margin = New Padding(4, 3, 4, 3)
        tpFormaciones.Name = "tpFormaciones"
        tpFormaciones.Padding = New Padding(4, 3, 4, 3)
        tpFormaciones.Size = New Size(1211, 232)
        tpFormaciones.TabIndex = 5
        tpFormaciones.Text = "Formaciones"
        ' 
        ' lvFormaciones
        ' 
        lvFormaciones.Columns.AddRange(New ColumnHeader() {ColumnHeader55, ColumnHeader61, ColumnHeader56, ColumnHeader57, ColumnHeader58, ColumnHeader59, ColumnHeader60})
        lvFormaciones.ContextMenuStrip = cmsOpcionesFormacion
        lvFormaciones.FullRowSelect = True
        lvFormaciones.GridLines = True
        lvFormaciones.Location = New Point(7, 7)
        lvFormaciones.Margin = New Padding(4, 3, 4, 3)
        lvFormaciones.Name = "lvFormaciones"
        lvFormaciones.Size = New Size(1195, 215)
        lvFormaciones.TabIndex = 48
        lvFormaciones.UseCompatibleStateImageBehavior = False
        lvFormaciones.View = View.Details
        ' 
        ' ColumnHeader55
        ' 
        ColumnHeader55.Text = ""
        ColumnHeader55.Width = 20
        ' 
        ' ColumnHeader61
        ' 
        ColumnHeader61.Text = "idGrupo"
        ' 
        ' ColumnHeader56
        ' 
        ColumnHeader56.Text = "F. Inicio"
        ColumnHeader56.Width = 80
        ' 
        ' ColumnHeader57
        ' 
        ColumnHeader57.Text = "F. Fin"
        ColumnHeader57.Width = 80
        ' 
        ' ColumnHeader58
        ' 
        ColumnHeader58.Text = "Descripción"
        ColumnHeader58.Width = 560
        ' 
        ' ColumnHeader59
        ' 
        ColumnHeader59.Text = "Horas"
        ColumnHeader59.TextAlign = HorizontalAlignment.Right
        ColumnHeader59.Width = 50
        ' 
        ' ColumnHeader60
        ' 
        ColumnHeader60.Text = "Modalidad"
        ColumnHeader60.Width = 140
        ' 
        ' cmsOpcionesFormacion
        ' 
        cmsOpcionesFormacion.Items.AddRange(New ToolStripItem() {DiplomaToolStripMenuItem})
        cmsOpcionesFormacion.Name = "cmsOpcionesFormacion"
        cmsOpcionesFormacion.Size = New Size(120, 26)
        ' 
        ' DiplomaToolStripMenuItem
        ' 
        DiplomaToolStripMenuItem.Name = "DiplomaToolStripMenuItem"
        DiplomaToolStripMenuItem.Size = New Size(119, 22)
        DiplomaToolStripMenuItem.Text = "Diploma"
        ' 
        ' tpEstancia
        ' 
        tpEstancia.BackColor = Color.White
        tpEstancia.Controls.Add(lvReservas)
        tpEstancia.Location = New Point(4, 24)
        tpEstancia.Margin = New Padding(4, 3, 4, 3)
        tpEstancia.Name = "tpEstancia"
        tpEstancia.Padding = New Padding(4, 3, 4, 3)
        tpEstancia.Size = New Size(1211, 232)
        tpEstancia.TabIndex = 7
        tpEstancia.Text = "Estancias"
        ' 
        ' lvReservas
        ' 
        lvReservas.Columns.AddRange(New ColumnHeader() {ColumnHeader71, ColumnHeader72, ColumnHeader73, ColumnHeader74, ColumnHeader75, ColumnHeader76, ColumnHeader77})
        lvReservas.FullRowSelect = True
        lvReservas.GridLines = True
        lvReservas.Location = New Point(6, 5)
        lvReservas.Margin = New Padding(4, 3, 4, 3)
        lvReservas.Name = "lvReservas"
        lvReservas.Size = New Size(1198, 219)
        lvReservas.TabIndex = 56
        lvReservas.UseCompatibleStateImageBehavior = False
        lvReservas.View = View.Details
        ' 
        ' ColumnHeader71
        ' 
        ColumnHeader71.Text = "id"
        ColumnHeader71.Width = 0
        ' 
        ' ColumnHeader72
        ' 
        ColumnHeader72.Text = "Ref."
        ColumnHeader72.TextAlign = HorizontalAlignment.Right
        ColumnHeader72.Width = 40
        ' 
        ' ColumnHeader73
        ' 
        ColumnHeader73.Text = "Titular contrato"
        ColumnHeader73.Width = 350
        ' 
        ' ColumnHeader74
        ' 
        ColumnHeader74.Text = "Habitación"
        ColumnHeader74.Width = 200
        ' 
        ' ColumnHeader75
        ' 
        ColumnHeader75.Text = "Entrada"
        ColumnHeader75.Width = 90
        ' 
        ' ColumnHeader76
        ' 
        ColumnHeader76.Text = "Salida"
        ColumnHeader76.Width = 90
        ' 
        ' ColumnHeader77
        ' 
        ColumnHeader77.Text = "Fact."
        ColumnHeader77.TextAlign = HorizontalAlignment.Center
        ColumnHeader77.Width = 40
        ' 
        ' tpVehiculos
        ' 
        tpVehiculos.BackColor = Color.White
        tpVehiculos.Controls.Add(btnEliminarVehiculo)
        tpVehiculos.Controls.Add(btnAñadirVehiculo)
        tpVehiculos.Controls.Add(btnModificarVehiculo)
        tpVehiculos.Controls.Add(lvVehiculos)
        tpVehiculos.Location = New Point(4, 24)
        tpVehiculos.Margin = New Padding(4, 3, 4, 3)
        tpVehiculos.Name = "tpVehiculos"
        tpVehiculos.Padding = New Padding(4, 3, 4, 3)
        tpVehiculos.Size = New Size(1211, 232)
        tpVehiculos.TabIndex = 8
        tpVehiculos.Text = "Vehiculos"
        ' 
        ' btnEliminarVehiculo
        ' 
        btnEliminarVehiculo.BackColor = SystemColors.Control
        btnEliminarVehiculo.Image = My.Resources.Resources.dialog_close_21
        btnEliminarVehiculo.Location = New Point(1115, 7)
        btnEliminarVehiculo.Margin = New Padding(4, 3, 4, 3)
        btnEliminarVehiculo.Name = "btnEliminarVehiculo"
        btnEliminarVehiculo.Size = New Size(27, 27)
        btnEliminarVehiculo.TabIndex = 23
        btnEliminarVehiculo.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirVehiculo
        ' 
        btnAñadirVehiculo.BackColor = SystemColors.Control
        btnAñadirVehiculo.Image = My.Resources.Resources.list_add_5
        btnAñadirVehiculo.Location = New Point(1176, 7)
        btnAñadirVehiculo.Margin = New Padding(4, 3, 4, 3)
        btnAñadirVehiculo.Name = "btnAñadirVehiculo"
        btnAñadirVehiculo.Size = New Size(27, 27)
        btnAñadirVehiculo.TabIndex = 21
        btnAñadirVehiculo.UseVisualStyleBackColor = False
        ' 
        ' btnModificarVehiculo
        ' 
        btnModificarVehiculo.BackColor = SystemColors.Control
        btnModificarVehiculo.Image = My.Resources.Resources.system_quick_restart
        btnModificarVehiculo.Location = New Point(1146, 7)
        btnModificarVehiculo.Margin = New Padding(4, 3, 4, 3)
        btnModificarVehiculo.Name = "btnModificarVehiculo"
        btnModificarVehiculo.Size = New Size(27, 27)
        btnModificarVehiculo.TabIndex = 22
        btnModificarVehiculo.UseVisualStyleBackColor = False
        ' 
        ' lvVehiculos
        ' 
        lvVehiculos.Columns.AddRange(New ColumnHeader() {ColumnHeader78, ColumnHeader79, ColumnHeader80, ColumnHeader81, ColumnHeader82, ColumnHeader83, ColumnHeader85, ColumnHeader84, ColumnHeader86, ColumnHeader87, ColumnHeader88, ColumnHeader89, ColumnHeader90, ColumnHeader91, ColumnHeader92, ColumnHeader93, ColumnHeader94})
        lvVehiculos.FullRowSelect = True
        lvVehiculos.GridLines = True
        lvVehiculos.Location = New Point(4, 39)
        lvVehiculos.Margin = New Padding(4, 3, 4, 3)
        lvVehiculos.Name = "lvVehiculos"
        lvVehiculos.Size = New Size(1202, 183)
        lvVehiculos.TabIndex = 20
        lvVehiculos.UseCompatibleStateImageBehavior = False
        lvVehiculos.View = View.Details
        ' 
        ' ColumnHeader78
        ' 
        ColumnHeader78.Text = "id"
        ColumnHeader78.Width = 0
        ' 
        ' ColumnHeader79
        ' 
        ColumnHeader79.Text = "Matricula"
        ColumnHeader79.Width = 90
        ' 
        ' ColumnHeader80
        ' 
        ColumnHeader80.Text = "Marca/Modelo"
        ColumnHeader80.Width = 400
        ' 
        ' ColumnHeader81
        ' 
        ColumnHeader81.Text = "Color"
        ColumnHeader81.Width = 150
        ' 
        ' ColumnHeader82
        ' 
        ColumnHeader82.Text = "Cilindrada"
        ColumnHeader82.TextAlign = HorizontalAlignment.Right
        ColumnHeader82.Width = 70
        ' 
        ' ColumnHeader83
        ' 
        ColumnHeader83.Text = "Potencia"
        ColumnHeader83.TextAlign = HorizontalAlignment.Right
        ColumnHeader83.Width = 70
        ' 
        ' ColumnHeader85
        ' 
        ColumnHeader85.Text = "Combustible"
        ColumnHeader85.Width = 150
        ' 
        ' ColumnHeader84
        ' 
        ColumnHeader84.Text = "Bastidor"
        ColumnHeader84.Width = 0
        ' 
        ' ColumnHeader86
        ' 
        ColumnHeader86.Text = "Tipo"
        ColumnHeader86.Width = 0
        ' 
        ' ColumnHeader87
        ' 
        ColumnHeader87.Text = "Matriculacion"
        ColumnHeader87.Width = 0
        ' 
        ' ColumnHeader88
        ' 
        ColumnHeader88.Text = "Pais"
        ColumnHeader88.Width = 0
        ' 
        ' ColumnHeader89
        ' 
        ColumnHeader89.Text = "Marca"
        ColumnHeader89.Width = 0
        ' 
        ' ColumnHeader90
        ' 
        ColumnHeader90.Text = "Modelo"
        ColumnHeader90.Width = 0
        ' 
        ' ColumnHeader91
        ' 
        ColumnHeader91.Text = "Kilometros"
        ColumnHeader91.TextAlign = HorizontalAlignment.Right
        ColumnHeader91.Width = 90
        ' 
        ' ColumnHeader92
        ' 
        ColumnHeader92.Text = "Tipo motor"
        ColumnHeader92.Width = 0
        ' 
        ' ColumnHeader93
        ' 
        ColumnHeader93.Text = "Fecha fabricacion"
        ColumnHeader93.Width = 0
        ' 
        ' ColumnHeader94
        ' 
        ColumnHeader94.Text = "Fecha compra"
        ColumnHeader94.Width = 0
        ' 
        ' gbIdentificacion3
        ' 
        gbIdentificacion3.Controls.Add(txtEmailAdministrador)
        gbIdentificacion3.Controls.Add(Label22)
        gbIdentificacion3.Controls.Add(txtTelefonoAdministrador)
        gbIdentificacion3.Controls.Add(Label23)
        gbIdentificacion3.Controls.Add(txtNombreAdministrador)
        gbIdentificacion3.Controls.Add(Label26)
        gbIdentificacion3.Location = New Point(7, 370)
        gbIdentificacion3.Margin = New Padding(4, 3, 4, 3)
        gbIdentificacion3.Name = "gbIdentificacion3"
        gbIdentificacion3.Padding = New Padding(4, 3, 4, 3)
        gbIdentificacion3.Size = New Size(824, 72)
        gbIdentificacion3.TabIndex = 1
        gbIdentificacion3.TabStop = False
        gbIdentificacion3.Text = "Agencia administradora"
        ' 
        ' txtEmailAdministrador
        ' 
        txtEmailAdministrador.Location = New Point(365, 38)
        txtEmailAdministrador.Margin = New Padding(4, 3, 4, 3)
        txtEmailAdministrador.Name = "txtEmailAdministrador"
        txtEmailAdministrador.Size = New Size(450, 23)
        txtEmailAdministrador.TabIndex = 21
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Location = New Point(363, 20)
        Label22.Margin = New Padding(4, 0, 4, 0)
        Label22.Name = "Label22"
        Label22.Size = New Size(39, 15)
        Label22.TabIndex = 30
        Label22.Text = "Email:"
        ' 
        ' txtTelefonoAdministrador
        ' 
        txtTelefonoAdministrador.Location = New Point(240, 38)
        txtTelefonoAdministrador.Margin = New Padding(4, 3, 4, 3)
        txtTelefonoAdministrador.Name = "txtTelefonoAdministrador"
        txtTelefonoAdministrador.Size = New Size(117, 23)
        txtTelefonoAdministrador.TabIndex = 20
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Location = New Point(238, 20)
        Label23.Margin = New Padding(4, 0, 4, 0)
        Label23.Name = "Label23"
        Label23.Size = New Size(56, 15)
        Label23.TabIndex = 30
        Label23.Text = "Telefono:"
        ' 
        ' txtNombreAdministrador
        ' 
        txtNombreAdministrador.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtNombreAdministrador.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtNombreAdministrador.Location = New Point(7, 38)
        txtNombreAdministrador.Margin = New Padding(4, 3, 4, 3)
        txtNombreAdministrador.Name = "txtNombreAdministrador"
        txtNombreAdministrador.Size = New Size(226, 23)
        txtNombreAdministrador.TabIndex = 18
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Location = New Point(5, 20)
        Label26.Margin = New Padding(4, 0, 4, 0)
        Label26.Name = "Label26"
        Label26.Size = New Size(54, 15)
        Label26.TabIndex = 30
        Label26.Text = "Nombre:"
        ' 
        ' btnAceptar
        ' 
        btnAceptar.BackColor = SystemColors.Control
        btnAceptar.Image = My.Resources.Resources.dialog_accept
        btnAceptar.Location = New Point(1190, 678)
        btnAceptar.Margin = New Padding(4, 3, 4, 3)
        btnAceptar.Name = "btnAceptar"
        btnAceptar.Size = New Size(31, 31)
        btnAceptar.TabIndex = 42
        btnAceptar.UseVisualStyleBackColor = False
        ' 
        ' TabControl1
        ' 
        TabControl1.Controls.Add(tpIngresos)
        TabControl1.Controls.Add(tpFace)
        TabControl1.Location = New Point(833, 13)
        TabControl1.Margin = New Padding(4, 3, 4, 3)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(388, 255)
        TabControl1.TabIndex = 50
        ' 
        ' tpIngresos
        ' 
        tpIngresos.BackColor = Color.White
        tpIngresos.Controls.Add(chIgic)
        tpIngresos.Controls.Add(chRecargo)
        tpIngresos.Controls.Add(chImprIbam)
        tpIngresos.Controls.Add(Label18)
        tpIngresos.Controls.Add(Panel5)
        tpIngresos.Controls.Add(pnIbam)
        tpIngresos.Controls.Add(txtFormaPago)
        tpIngresos.Controls.Add(pnPlazos)
        tpIngresos.Location = New Point(4, 24)
        tpIngresos.Margin = New Padding(4, 3, 4, 3)
        tpIngresos.Name = "tpIngresos"
        tpIngresos.Padding = New Padding(4, 3, 4, 3)
        tpIngresos.Size = New Size(380, 227)
        tpIngresos.TabIndex = 0
        tpIngresos.Text = "Ingresos"
        ' 
        ' chIgic
        ' 
        chIgic.AutoSize = True
        chIgic.Location = New Point(290, 15)
        chIgic.Margin = New Padding(4, 3, 4, 3)
        chIgic.Name = "chIgic"
        chIgic.Size = New Size(48, 19)
        chIgic.TabIndex = 0
        chIgic.Text = "IGIC"
        chIgic.UseVisualStyleBackColor = True
        ' 
        ' Panel5
        ' 
        Panel5.BackColor = Color.Blue
        Panel5.ForeColor = Color.Blue
        Panel5.Location = New Point(35, 40)
        Panel5.Margin = New Padding(4, 3, 4, 3)
        Panel5.Name = "Panel5"
        Panel5.Size = New Size(310, 2)
        Panel5.TabIndex = 37
        ' 
        ' tpFace
        ' 
        tpFace.BackColor = Color.White
        tpFace.Controls.Add(GroupBox4)
        tpFace.Controls.Add(GroupBox3)
        tpFace.Controls.Add(GroupBox2)
        tpFace.Location = New Point(4, 24)
        tpFace.Margin = New Padding(4, 3, 4, 3)
        tpFace.Name = "tpFace"
        tpFace.Padding = New Padding(4, 3, 4, 3)
        tpFace.Size = New Size(380, 227)
        tpFace.TabIndex = 1
        tpFace.Text = "FACe"
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(txtNombreContable)
        GroupBox4.Controls.Add(txtCodigoContable)
        GroupBox4.Controls.Add(Label36)
        GroupBox4.Controls.Add(Label37)
        GroupBox4.Location = New Point(6, 151)
        GroupBox4.Margin = New Padding(4, 3, 4, 3)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Padding = New Padding(4, 3, 4, 3)
        GroupBox4.Size = New Size(366, 70)
        GroupBox4.TabIndex = 0
        GroupBox4.TabStop = False
        GroupBox4.Text = "Oficina Contable"
        ' 
        ' txtNombreContable
        ' 
        txtNombreContable.Location = New Point(97, 37)
        txtNombreContable.Margin = New Padding(4, 3, 4, 3)
        txtNombreContable.Name = "txtNombreContable"
        txtNombreContable.Size = New Size(262, 23)
        txtNombreContable.TabIndex = 21
        ' 
        ' txtCodigoContable
        ' 
        txtCodigoContable.Location = New Point(7, 39)
        txtCodigoContable.Margin = New Padding(4, 3, 4, 3)
        txtCodigoContable.Name = "txtCodigoContable"
        txtCodigoContable.Size = New Size(82, 23)
        txtCodigoContable.TabIndex = 21
        ' 
        ' Label36
        ' 
        Label36.AutoSize = True
        Label36.Location = New Point(93, 20)
        Label36.Margin = New Padding(4, 0, 4, 0)
        Label36.Name = "Label36"
        Label36.Size = New Size(54, 15)
        Label36.TabIndex = 7
        Label36.Text = "Nombre:"
        ' 
        ' Label37
        ' 
        Label37.AutoSize = True
        Label37.Location = New Point(10, 21)
        Label37.Margin = New Padding(4, 0, 4, 0)
        Label37.Name = "Label37"
        Label37.Size = New Size(49, 15)
        Label37.TabIndex = 7
        Label37.Text = "Codigo:"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(txtNombreTramitadora)
        GroupBox3.Controls.Add(txtCodigoTramitadora)
        GroupBox3.Controls.Add(Label34)
        GroupBox3.Controls.Add(Label35)
        GroupBox3.Location = New Point(6, 75)
        GroupBox3.Margin = New Padding(4, 3, 4, 3)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Padding = New Padding(4, 3, 4, 3)
        GroupBox3.Size = New Size(366, 75)
        GroupBox3.TabIndex = 0
        GroupBox3.TabStop = False
        GroupBox3.Text = "Unidad Tramitadora"
        ' 
        ' txtNombreTramitadora
        ' 
        txtNombreTramitadora.Location = New Point(97, 39)
        txtNombreTramitadora.Margin = New Padding(4, 3, 4, 3)
        txtNombreTramitadora.Name = "txtNombreTramitadora"
        txtNombreTramitadora.Size = New Size(262, 23)
        txtNombreTramitadora.TabIndex = 21
        ' 
        ' txtCodigoTramitadora
        ' 
        txtCodigoTramitadora.Location = New Point(7, 39)
        txtCodigoTramitadora.Margin = New Padding(4, 3, 4, 3)
        txtCodigoTramitadora.Name = "txtCodigoTramitadora"
        txtCodigoTramitadora.Size = New Size(82, 23)
        txtCodigoTramitadora.TabIndex = 21
        ' 
        ' Label34
        ' 
        Label34.AutoSize = True
        Label34.Location = New Point(93, 22)
        Label34.Margin = New Padding(4, 0, 4, 0)
        Label34.Name = "Label34"
        Label34.Size = New Size(54, 15)
        Label34.TabIndex = 7
        Label34.Text = "Nombre:"
        ' 
        ' Label35
        ' 
        Label35.AutoSize = True
        Label35.Location = New Point(10, 21)
        Label35.Margin = New Padding(4, 0, 4, 0)
        Label35.Name = "Label35"
        Label35.Size = New Size(49, 15)
        Label35.TabIndex = 7
        Label35.Text = "Codigo:"
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(txtNombreGestor)
        GroupBox2.Controls.Add(txtCodigoGestor)
        GroupBox2.Controls.Add(Label33)
        GroupBox2.Controls.Add(Label32)
        GroupBox2.Location = New Point(6, 7)
        GroupBox2.Margin = New Padding(4, 3, 4, 3)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Padding = New Padding(4, 3, 4, 3)
        GroupBox2.Size = New Size(366, 68)
        GroupBox2.TabIndex = 0
        GroupBox2.TabStop = False
        GroupBox2.Text = "Órgano Gestor"
        ' 
        ' txtNombreGestor
        ' 
        txtNombreGestor.Location = New Point(97, 39)
        txtNombreGestor.Margin = New Padding(4, 3, 4, 3)
        txtNombreGestor.Name = "txtNombreGestor"
        txtNombreGestor.Size = New Size(262, 23)
        txtNombreGestor.TabIndex = 21
        ' 
        ' txtCodigoGestor
        ' 
        txtCodigoGestor.Location = New Point(7, 39)
        txtCodigoGestor.Margin = New Padding(4, 3, 4, 3)
        txtCodigoGestor.Name = "txtCodigoGestor"
        txtCodigoGestor.Size = New Size(82, 23)
        txtCodigoGestor.TabIndex = 21
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Location = New Point(93, 22)
        Label33.Margin = New Padding(4, 0, 4, 0)
        Label33.Name = "Label33"
        Label33.Size = New Size(54, 15)
        Label33.TabIndex = 7
        Label33.Text = "Nombre:"
        ' 
        ' Label32
        ' 
        Label32.AutoSize = True
        Label32.Location = New Point(10, 21)
        Label32.Margin = New Padding(4, 0, 4, 0)
        Label32.Name = "Label32"
        Label32.Size = New Size(49, 15)
        Label32.TabIndex = 7
        Label32.Text = "Codigo:"
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(txtTarifa)
        GroupBox5.Controls.Add(Label38)
        GroupBox5.Location = New Point(838, 387)
        GroupBox5.Margin = New Padding(4, 3, 4, 3)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Padding = New Padding(4, 3, 4, 3)
        GroupBox5.Size = New Size(388, 55)
        GroupBox5.TabIndex = 51
        GroupBox5.TabStop = False
        GroupBox5.Visible = False
        ' 
        ' txtTarifa
        ' 
        txtTarifa.DropDownStyle = ComboBoxStyle.DropDownList
        txtTarifa.FormattingEnabled = True
        txtTarifa.Items.AddRange(New Object() {"", "Tarifa 1", "Tarifa 2", "Tarifa 3", "Tarifa 4", "Tarifa 5", "Tarifa 6"})
        txtTarifa.Location = New Point(287, 15)
        txtTarifa.Margin = New Padding(4, 3, 4, 3)
        txtTarifa.Name = "txtTarifa"
        txtTarifa.Size = New Size(89, 23)
        txtTarifa.TabIndex = 0
        ' 
        ' Label38
        ' 
        Label38.AutoSize = True
        Label38.Location = New Point(176, 18)
        Label38.Margin = New Padding(4, 0, 4, 0)
        Label38.Name = "Label38"
        Label38.Size = New Size(96, 15)
        Label38.TabIndex = 18
        Label38.Text = "Tarifa de precios:"
        ' 
        ' gbComerciales
        ' 
        gbComerciales.Controls.Add(btnBuscarComercial)
        gbComerciales.Controls.Add(lbNombreComercial)
        gbComerciales.Controls.Add(lbIdComercial)
        gbComerciales.Location = New Point(833, 268)
        gbComerciales.Margin = New Padding(4, 3, 4, 3)
        gbComerciales.Name = "gbComerciales"
        gbComerciales.Padding = New Padding(4, 3, 4, 3)
        gbComerciales.Size = New Size(388, 48)
        gbComerciales.TabIndex = 52
        gbComerciales.TabStop = False
        gbComerciales.Text = "Comercial asignado"
        gbComerciales.Visible = False
        ' 
        ' btnBuscarComercial
        ' 
        btnBuscarComercial.BackColor = SystemColors.Control
        btnBuscarComercial.Image = My.Resources.Resources.edit_find_51
        btnBuscarComercial.Location = New Point(352, 16)
        btnBuscarComercial.Margin = New Padding(4, 3, 4, 3)
        btnBuscarComercial.Name = "btnBuscarComercial"
        btnBuscarComercial.Size = New Size(26, 25)
        btnBuscarComercial.TabIndex = 122
        btnBuscarComercial.UseVisualStyleBackColor = False
        ' 
        ' lbNombreComercial
        ' 
        lbNombreComercial.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbNombreComercial.ForeColor = Color.Blue
        lbNombreComercial.Location = New Point(18, 21)
        lbNombreComercial.Margin = New Padding(4, 0, 4, 0)
        lbNombreComercial.Name = "lbNombreComercial"
        lbNombreComercial.Size = New Size(343, 20)
        lbNombreComercial.TabIndex = 0
        lbNombreComercial.TextAlign = ContentAlignment.TopCenter
        ' 
        ' lbIdComercial
        ' 
        lbIdComercial.BorderStyle = BorderStyle.FixedSingle
        lbIdComercial.Location = New Point(152, 0)
        lbIdComercial.Margin = New Padding(4, 0, 4, 0)
        lbIdComercial.Name = "lbIdComercial"
        lbIdComercial.Size = New Size(45, 18)
        lbIdComercial.TabIndex = 35
        lbIdComercial.Visible = False
        ' 
        ' tmCodigoPostal
        ' 
        tmCodigoPostal.Interval = 500
        ' 
        ' lbDestino
        ' 
        lbDestino.BorderStyle = BorderStyle.FixedSingle
        lbDestino.Location = New Point(1077, 6)
        lbDestino.Margin = New Padding(4, 0, 4, 0)
        lbDestino.Name = "lbDestino"
        lbDestino.Size = New Size(133, 18)
        lbDestino.TabIndex = 35
        lbDestino.Visible = False
        ' 
        ' frmEditarCliente
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(1228, 711)
        Controls.Add(gbComerciales)
        Controls.Add(lbDestino)
        Controls.Add(GroupBox5)
        Controls.Add(TabControl1)
        Controls.Add(gbIdentificacion3)
        Controls.Add(btnAceptar)
        Controls.Add(tcCliente)
        Controls.Add(gb1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Margin = New Padding(4, 3, 4, 3)
        Name = "frmEditarCliente"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = " "
        gb1.ResumeLayout(False)
        gb1.PerformLayout()
        Panel3.ResumeLayout(False)
        Panel3.PerformLayout()
        pnOtrosDni.ResumeLayout(False)
        pnOtrosDni.PerformLayout()
        pnPlazos.ResumeLayout(False)
        pnPlazos.PerformLayout()
        CType(txtPlazos, ComponentModel.ISupportInitialize).EndInit()
        pnIbam.ResumeLayout(False)
        pnIbam.PerformLayout()
        tpLocales.ResumeLayout(False)
        tcCliente.ResumeLayout(False)
        tpRepresentantes.ResumeLayout(False)
        tnCuotas.ResumeLayout(False)
        tpProductos.ResumeLayout(False)
        pnEditarproducto.ResumeLayout(False)
        pnEditarproducto.PerformLayout()
        tpNotificaciones.ResumeLayout(False)
        tpOpciones.ResumeLayout(False)
        tpOpciones.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        tpFormaciones.ResumeLayout(False)
        cmsOpcionesFormacion.ResumeLayout(False)
        tpEstancia.ResumeLayout(False)
        tpVehiculos.ResumeLayout(False)
        gbIdentificacion3.ResumeLayout(False)
        gbIdentificacion3.PerformLayout()
        TabControl1.ResumeLayout(False)
        tpIngresos.ResumeLayout(False)
        tpIngresos.PerformLayout()
        tpFace.ResumeLayout(False)
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        gbComerciales.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

End Class
