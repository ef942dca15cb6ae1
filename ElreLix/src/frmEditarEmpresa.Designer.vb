Partial Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        ofdBuscarLogo = New OpenFileDialog()
        tcConfiguracion = New TabControl()
        tpIdentificacion = New TabPage()
        GroupBox5 = New GroupBox()
        pnLicencia = New Panel()
        txtLicencia = New TextBox()
        Label52 = New Label()
        gbIdentificacion2 = New GroupBox()
        pbLogo = New PictureBox()
        btnBuscarLogo = New Button()
        TabControl2 = New TabControl()
        TabPage9 = New TabPage()
        pnBancos = New GroupBox()
        lvCuentas = New ListView()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader13 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader14 = New ColumnHeader()
        ColumnHeader15 = New ColumnHeader()
        ColumnHeader79 = New ColumnHeader()
        ColumnHeader80 = New ColumnHeader()
        lbAccionCuentas = New Label()
        btnEliminarCuenta = New Button()
        btnAñadirCuenta = New Button()
        btnModificarCuenta = New Button()
        TabPage10 = New TabPage()
        pnRegistro = New Panel()
        txtProvinciaRegistro = New TextBox()
        txtInscripcionRegistro = New TextBox()
        Label25 = New Label()
        txtFechaRegistro = New TextBox()
        Label26 = New Label()
        txtHojaRegistro = New TextBox()
        Label34 = New Label()
        txtFolioRegistro = New TextBox()
        Label27 = New Label()
        Label80 = New Label()
        Label33 = New Label()
        Label28 = New Label()
        txtSeccionRegistro = New TextBox()
        txtIrusRegistro = New TextBox()
        txtTomoRegistro = New TextBox()
        Label30 = New Label()
        Label29 = New Label()
        txtLibroRegistro = New TextBox()
        gbIdentificacion3 = New GroupBox()
        txtEmailContacto = New TextBox()
        Label20 = New Label()
        txtTelefonoContacto = New TextBox()
        Label19 = New Label()
        txtCargoContacto = New TextBox()
        Label18 = New Label()
        txtNombreContacto = New TextBox()
        Label17 = New Label()
        gbIdentificacion1 = New GroupBox()
        btnLocalizacion = New Button()
        txtVia = New TextBox()
        Panel1 = New Panel()
        Label35 = New Label()
        txtNombreComercial = New TextBox()
        lbTipo = New Label()
        Label1 = New Label()
        Label2 = New Label()
        Label31 = New Label()
        txtApellido2 = New TextBox()
        txtApellido1 = New TextBox()
        txtNombre = New TextBox()
        Label51 = New Label()
        Label32 = New Label()
        txtNss = New TextBox()
        txtCif = New TextBox()
        txtPais = New ComboBox()
        lbAccion = New Label()
        lbid = New Label()
        txtTelefono2 = New TextBox()
        Label16 = New Label()
        txtFax = New TextBox()
        Label15 = New Label()
        txtCoordenadas = New TextBox()
        Label69 = New Label()
        txtWeb = New TextBox()
        Label41 = New Label()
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
        Label9 = New Label()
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
        tpDatosFiscales = New TabPage()
        GroupBox3 = New GroupBox()
        Label23 = New Label()
        Label22 = New Label()
        Label21 = New Label()
        TextBox7 = New TextBox()
        TextBox6 = New TextBox()
        TextBox5 = New TextBox()
        tpActividades = New TabPage()
        lvActividades = New ListView()
        ColumnHeader16 = New ColumnHeader()
        ColumnHeader17 = New ColumnHeader()
        ColumnHeader52 = New ColumnHeader()
        ColumnHeader18 = New ColumnHeader()
        ColumnHeader19 = New ColumnHeader()
        ColumnHeader51 = New ColumnHeader()
        ColumnHeader20 = New ColumnHeader()
        ColumnHeader21 = New ColumnHeader()
        ColumnHeader22 = New ColumnHeader()
        ColumnHeader53 = New ColumnHeader()
        ColumnHeader11 = New ColumnHeader()
        ColumnHeader54 = New ColumnHeader()
        ColumnHeader55 = New ColumnHeader()
        ColumnHeader56 = New ColumnHeader()
        ColumnHeader57 = New ColumnHeader()
        ColumnHeader58 = New ColumnHeader()
        ColumnHeader59 = New ColumnHeader()
        ColumnHeader60 = New ColumnHeader()
        ColumnHeader61 = New ColumnHeader()
        ColumnHeader62 = New ColumnHeader()
        ColumnHeader63 = New ColumnHeader()
        ColumnHeader67 = New ColumnHeader()
        ColumnHeader68 = New ColumnHeader()
        ColumnHeader78 = New ColumnHeader()
        btnEliminarActividad = New Button()
        btnAñadirActividad = New Button()
        btnModificarActividad = New Button()
        tpOblicaciones = New TabPage()
        GroupBox7 = New GroupBox()
        GroupBox9 = New GroupBox()
        gbOblicacionesContacto = New GroupBox()
        txtViaContactoObligaciones = New TextBox()
        txtPaisContactoObligaciones = New ComboBox()
        txtPuertaContactoObligaciones = New TextBox()
        Label70 = New Label()
        Label71 = New Label()
        txtProvinciaContactoObligaciones = New TextBox()
        Label72 = New Label()
        txtPoblacionContactoObligaciones = New TextBox()
        Label73 = New Label()
        txtCpContactoObligaciones = New TextBox()
        Label74 = New Label()
        Label75 = New Label()
        txtPisoContactoObligaciones = New TextBox()
        Label76 = New Label()
        txtEscaleraContactoObligaciones = New TextBox()
        Label77 = New Label()
        txtNumeroContactoObligaciones = New TextBox()
        Label78 = New Label()
        txtDireccionContactoObligaciones = New TextBox()
        Label79 = New Label()
        Label48 = New Label()
        txtCifContactoObligaciones = New TextBox()
        Label55 = New Label()
        Label56 = New Label()
        Label57 = New Label()
        txtApellido2ContactoObligaciones = New TextBox()
        txtApellido1ContactoObligaciones = New TextBox()
        txtNombreContactoObligaciones = New TextBox()
        txtEmailContactoObligaciones = New TextBox()
        Label53 = New Label()
        txtTelefonoContactoObligaciones = New TextBox()
        Label54 = New Label()
        gbObligaciones3 = New GroupBox()
        txtFechaVerifactu = New TextBox()
        Label60 = New Label()
        cbSii = New CheckBox()
        cbLegalizacion = New CheckBox()
        txtPeriodo349 = New ComboBox()
        cbObligacion349 = New CheckBox()
        txtPeriodo347 = New ComboBox()
        cbOblicacion347 = New CheckBox()
        gbObligaciones2 = New GroupBox()
        txtPeriodo309 = New ComboBox()
        txtPeriodo303 = New ComboBox()
        cbOblicacion309 = New CheckBox()
        cbOblicacion303 = New CheckBox()
        txtPeriodo390 = New ComboBox()
        cbOblicacion390 = New CheckBox()
        gbObligaciones1 = New GroupBox()
        txtPeriodo131 = New ComboBox()
        txtPeriodo130 = New ComboBox()
        cbOblicacion131 = New CheckBox()
        txtPeriodo115 = New ComboBox()
        cbOblicacion130 = New CheckBox()
        txtPeriodo180 = New ComboBox()
        txtPeriodo190 = New ComboBox()
        cbOblicacion180 = New CheckBox()
        txtPeriodo111 = New ComboBox()
        cbOblicacion190 = New CheckBox()
        cbOblicacion115 = New CheckBox()
        cbOblicacion111 = New CheckBox()
        tpLocales = New TabPage()
        btnDuplicarReparto = New Button()
        btnEliminarReparto = New Button()
        lvLocal = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader39 = New ColumnHeader()
        ColumnHeader40 = New ColumnHeader()
        ColumnHeader41 = New ColumnHeader()
        ColumnHeader42 = New ColumnHeader()
        ColumnHeader43 = New ColumnHeader()
        ColumnHeader44 = New ColumnHeader()
        ColumnHeader45 = New ColumnHeader()
        ColumnHeader46 = New ColumnHeader()
        ColumnHeader47 = New ColumnHeader()
        ColumnHeader48 = New ColumnHeader()
        ColumnHeader64 = New ColumnHeader()
        ColumnHeader65 = New ColumnHeader()
        ColumnHeader66 = New ColumnHeader()
        ColumnHeader70 = New ColumnHeader()
        ColumnHeader71 = New ColumnHeader()
        ColumnHeader72 = New ColumnHeader()
        ColumnHeader73 = New ColumnHeader()
        ColumnHeader74 = New ColumnHeader()
        btnAñadirReparto = New Button()
        btnModificarReparto = New Button()
        tpRepresentantes = New TabPage()
        btnEliminarRepresentante = New Button()
        lvRepresentantes = New ListView()
        ColumnHeader10 = New ColumnHeader()
        ColumnHeader35 = New ColumnHeader()
        ColumnHeader49 = New ColumnHeader()
        ColumnHeader50 = New ColumnHeader()
        ColumnHeader36 = New ColumnHeader()
        ColumnHeader12 = New ColumnHeader()
        ColumnHeader23 = New ColumnHeader()
        ColumnHeader24 = New ColumnHeader()
        ColumnHeader25 = New ColumnHeader()
        ColumnHeader26 = New ColumnHeader()
        ColumnHeader27 = New ColumnHeader()
        ColumnHeader28 = New ColumnHeader()
        ColumnHeader29 = New ColumnHeader()
        ColumnHeader30 = New ColumnHeader()
        ColumnHeader31 = New ColumnHeader()
        ColumnHeader32 = New ColumnHeader()
        ColumnHeader33 = New ColumnHeader()
        ColumnHeader34 = New ColumnHeader()
        ColumnHeader37 = New ColumnHeader()
        ColumnHeader38 = New ColumnHeader()
        ColumnHeader69 = New ColumnHeader()
        ColumnHeader75 = New ColumnHeader()
        ColumnHeader76 = New ColumnHeader()
        ColumnHeader77 = New ColumnHeader()
        btnAñadirRepresentante = New Button()
        btnModificarRepresentante = New Button()
        tpConfiguracion = New TabPage()
        tcModulos = New TabControl()
        tbConfiguracionGeneral = New TabPage()
        GroupBox11 = New GroupBox()
        txtRutaCertificadoElectronico = New TextBox()
        btnBuscaCertificadoElectronico = New Button()
        Label24 = New Label()
        txtPassCertificado = New TextBox()
        Label81 = New Label()
        GroupBox8 = New GroupBox()
        txtTokenWhatsapp = New TextBox()
        Label67 = New Label()
        txtIdWhatsapp = New TextBox()
        Label66 = New Label()
        GroupBox4 = New GroupBox()
        chAlmMaquinaria = New CheckBox()
        chAlmMatariales = New CheckBox()
        chAlmServicios = New CheckBox()
        gbConfiguracion1 = New GroupBox()
        btnConfigurarGmail = New Button()
        btnVerContraseñaEmail = New Button()
        cbCertificadoSsl = New CheckBox()
        Label36 = New Label()
        Label59 = New Label()
        Label37 = New Label()
        txtEmailContraseña = New TextBox()
        txtEmailServidorImap = New TextBox()
        txtEmailServidorSmtp = New TextBox()
        Label40 = New Label()
        cbActualizarProductos = New CheckBox()
        txtRegInsdustrial = New TextBox()
        Label38 = New Label()
        Label39 = New Label()
        txtSerie = New TextBox()
        txtTipoIva = New ComboBox()
        tpModuloIngresos = New TabPage()
        GroupBox10 = New GroupBox()
        chAlbaranExt = New CheckBox()
        chIngPresupuestoExt = New CheckBox()
        chCalculoServiciosMateriales = New CheckBox()
        chFacturaExt = New CheckBox()
        tcOpcionesIngresos = New TabControl()
        TabPage1 = New TabPage()
        tcModelosImpresiones = New TabControl()
        tpModeloFactura = New TabPage()
        pbModeloFactura = New PictureBox()
        txtModeloFactura = New ComboBox()
        tpModeloAlbaran = New TabPage()
        pbModeloAlbaran = New PictureBox()
        txtModelAlbaran = New ComboBox()
        tpModeloPresupuesto = New TabPage()
        TabPage2 = New TabPage()
        GroupBox2 = New GroupBox()
        lbRutaPieEmail = New Label()
        lbRutaCabezeraEmail = New Label()
        Label46 = New Label()
        btnBuscarCabeceraEmail = New Button()
        Label45 = New Label()
        btnBuscarPieEmail = New Button()
        Label44 = New Label()
        Label43 = New Label()
        pbCabeceraEmail = New PictureBox()
        pbPieEmail = New PictureBox()
        tpIngresosTpv = New TabPage()
        btnBuscarDato = New Button()
        txtSecuenciaTpv = New TextBox()
        Label50 = New Label()
        Label49 = New Label()
        txtTpvImpresora = New ComboBox()
        chSincronizarRecibosContabilidad = New CheckBox()
        tpModuloHospedaje = New TabPage()
        Label68 = New Label()
        udDiasPrechekin = New NumericUpDown()
        btnImportarJalravio = New Button()
        GroupBox6 = New GroupBox()
        btnVerConstraseñaServicioHospedaje = New Button()
        txthpdContareñaServicioWeb = New TextBox()
        txthpdUsuarioServicioWeb = New TextBox()
        Label65 = New Label()
        Label64 = New Label()
        txtCodigoArrendador = New TextBox()
        Label58 = New Label()
        Label47 = New Label()
        txtCalculoPrecioHpd = New ComboBox()
        TabPage3 = New TabPage()
        chCompraActualizarTarifa = New CheckBox()
        tpModuloContabilidad = New TabPage()
        chContabilizaIa = New CheckBox()
        chBloquearCotejados = New CheckBox()
        cbContabilidadRevisionCuentas = New CheckBox()
        tpModuloProyectos = New TabPage()
        Label63 = New Label()
        Label62 = New Label()
        udJornadaLaboral = New NumericUpDown()
        Label61 = New Label()
        udDiasTrabajoMes = New NumericUpDown()
        TabPage4 = New TabPage()
        chSincronizarNominasContabilidad = New CheckBox()
        GroupBox1 = New GroupBox()
        chVehiculosLogistica = New CheckBox()
        cbIngresos = New CheckBox()
        cbProyectos = New CheckBox()
        cbComunicaciones = New CheckBox()
        cbAcademia = New CheckBox()
        cbExtintores = New CheckBox()
        cbObligaciones = New CheckBox()
        cbRrhh = New CheckBox()
        chContabilidad = New CheckBox()
        cbAlmacen = New CheckBox()
        chHospedaje = New CheckBox()
        cbGastos = New CheckBox()
        chInactiva = New CheckBox()
        Label42 = New Label()
        ToolStrip1 = New ToolStrip()
        btnContratoTraspaso = New ToolStripButton()
        btnMod036 = New ToolStripButton()
        btnConsultaAeat = New ToolStripButton()
        btnAceptar = New Button()
        ofdCertificadoElectronico = New OpenFileDialog()
        tcConfiguracion.SuspendLayout()
        tpIdentificacion.SuspendLayout()
        GroupBox5.SuspendLayout()
        pnLicencia.SuspendLayout()
        gbIdentificacion2.SuspendLayout()
        CType(pbLogo, ComponentModel.ISupportInitialize).BeginInit()
        TabControl2.SuspendLayout()
        TabPage9.SuspendLayout()
        pnBancos.SuspendLayout()
        TabPage10.SuspendLayout()
        pnRegistro.SuspendLayout()
        gbIdentificacion3.SuspendLayout()
        gbIdentificacion1.SuspendLayout()
        tpDatosFiscales.SuspendLayout()
        GroupBox3.SuspendLayout()
        tpActividades.SuspendLayout()
        tpOblicaciones.SuspendLayout()
        gbOblicacionesContacto.SuspendLayout()
        gbObligaciones3.SuspendLayout()
        gbObligaciones2.SuspendLayout()
        gbObligaciones1.SuspendLayout()
        tpLocales.SuspendLayout()
        tpRepresentantes.SuspendLayout()
        tpConfiguracion.SuspendLayout()
        tcModulos.SuspendLayout()
        tbConfiguracionGeneral.SuspendLayout()
        GroupBox11.SuspendLayout()
        GroupBox8.SuspendLayout()
        GroupBox4.SuspendLayout()
        gbConfiguracion1.SuspendLayout()
        tpModuloIngresos.SuspendLayout()
        GroupBox10.SuspendLayout()
        tcOpcionesIngresos.SuspendLayout()
        TabPage1.SuspendLayout()
        tcModelosImpresiones.SuspendLayout()
        tpModeloFactura.SuspendLayout()
        CType(pbModeloFactura, ComponentModel.ISupportInitialize).BeginInit()
        tpModeloAlbaran.SuspendLayout()
        CType(pbModeloAlbaran, ComponentModel.ISupportInitialize).BeginInit()
        TabPage2.SuspendLayout()
        GroupBox2.SuspendLayout()
        CType(pbCabeceraEmail, ComponentModel.ISupportInitialize).BeginInit()
        CType(pbPieEmail, ComponentModel.ISupportInitialize).BeginInit()
        tpIngresosTpv.SuspendLayout()
        tpModuloHospedaje.SuspendLayout()
        CType(udDiasPrechekin, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox6.SuspendLayout()
        TabPage3.SuspendLayout()
        tpModuloContabilidad.SuspendLayout()
        tpModuloProyectos.SuspendLayout()
        CType(udJornadaLaboral, ComponentModel.ISupportInitialize).BeginInit()
        CType(udDiasTrabajoMes, ComponentModel.ISupportInitialize).BeginInit()
        TabPage4.SuspendLayout()
        GroupBox1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' ofdBuscarLogo
        ' 
        ofdBuscarLogo.FileName = "OpenFileDialog1"
        ' 
        ' tcConfiguracion
        ' 
        tcConfiguracion.Controls.Add(tpIdentificacion)
        tcConfiguracion.Controls.Add(tpDatosFiscales)
        tcConfiguracion.Controls.Add(tpActividades)
        tcConfiguracion.Controls.Add(tpOblicaciones)
        tcConfiguracion.Controls.Add(tpLocales)
        tcConfiguracion.Controls.Add(tpRepresentantes)
        tcConfiguracion.Controls.Add(tpConfiguracion)
        tcConfiguracion.Location = New Point(7, 61)
        tcConfiguracion.Margin = New Padding(4, 3, 4, 3)
        tcConfiguracion.Name = "tcConfiguracion"
        tcConfiguracion.SelectedIndex = 0
        tcConfiguracion.Size = New Size(933, 663)
        tcConfiguracion.TabIndex = 0
        ' 
        ' tpIdentificacion
        ' 
        tpIdentificacion.BackColor = Color.White
        tpIdentificacion.Controls.Add(GroupBox5)
        tpIdentificacion.Controls.Add(gbIdentificacion2)
        tpIdentificacion.Controls.Add(TabControl2)
        tpIdentificacion.Controls.Add(gbIdentificacion3)
        tpIdentificacion.Controls.Add(gbIdentificacion1)
        tpIdentificacion.Location = New Point(4, 24)
        tpIdentificacion.Margin = New Padding(4, 3, 4, 3)
        tpIdentificacion.Name = "tpIdentificacion"
        tpIdentificacion.Padding = New Padding(4, 3, 4, 3)
        tpIdentificacion.Size = New Size(925, 635)
        tpIdentificacion.TabIndex = 0
        tpIdentificacion.Text = "Identificación"
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(pnLicencia)
        GroupBox5.Location = New Point(584, 195)
        GroupBox5.Margin = New Padding(4, 3, 4, 3)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Padding = New Padding(4, 3, 4, 3)
        GroupBox5.Size = New Size(323, 165)
        GroupBox5.TabIndex = 56
        GroupBox5.TabStop = False
        ' 
        ' pnLicencia
        ' 
        pnLicencia.Controls.Add(txtLicencia)
        pnLicencia.Controls.Add(Label52)
        pnLicencia.Location = New Point(194, 14)
        pnLicencia.Margin = New Padding(4, 3, 4, 3)
        pnLicencia.Name = "pnLicencia"
        pnLicencia.Size = New Size(125, 25)
        pnLicencia.TabIndex = 0
        pnLicencia.Visible = False
        ' 
        ' txtLicencia
        ' 
        txtLicencia.Location = New Point(69, 0)
        txtLicencia.Margin = New Padding(4, 3, 4, 3)
        txtLicencia.Name = "txtLicencia"
        txtLicencia.Size = New Size(54, 23)
        txtLicencia.TabIndex = 1
        txtLicencia.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label52
        ' 
        Label52.AutoSize = True
        Label52.Location = New Point(4, 5)
        Label52.Margin = New Padding(4, 0, 4, 0)
        Label52.Name = "Label52"
        Label52.Size = New Size(53, 15)
        Label52.TabIndex = 0
        Label52.Text = "Licencia:"
        ' 
        ' gbIdentificacion2
        ' 
        gbIdentificacion2.Controls.Add(pbLogo)
        gbIdentificacion2.Controls.Add(btnBuscarLogo)
        gbIdentificacion2.Location = New Point(584, 3)
        gbIdentificacion2.Margin = New Padding(4, 3, 4, 3)
        gbIdentificacion2.Name = "gbIdentificacion2"
        gbIdentificacion2.Padding = New Padding(4, 3, 4, 3)
        gbIdentificacion2.Size = New Size(326, 187)
        gbIdentificacion2.TabIndex = 55
        gbIdentificacion2.TabStop = False
        gbIdentificacion2.Text = "Logotipo"
        ' 
        ' pbLogo
        ' 
        pbLogo.Location = New Point(10, 18)
        pbLogo.Margin = New Padding(4, 3, 4, 3)
        pbLogo.Name = "pbLogo"
        pbLogo.Size = New Size(308, 135)
        pbLogo.SizeMode = PictureBoxSizeMode.StretchImage
        pbLogo.TabIndex = 29
        pbLogo.TabStop = False
        ' 
        ' btnBuscarLogo
        ' 
        btnBuscarLogo.BackColor = SystemColors.Control
        btnBuscarLogo.Image = My.Resources.Resources.edit_find_51
        btnBuscarLogo.Location = New Point(295, 160)
        btnBuscarLogo.Margin = New Padding(4, 3, 4, 3)
        btnBuscarLogo.Name = "btnBuscarLogo"
        btnBuscarLogo.Size = New Size(23, 23)
        btnBuscarLogo.TabIndex = 27
        btnBuscarLogo.UseVisualStyleBackColor = False
        ' 
        ' TabControl2
        ' 
        TabControl2.Controls.Add(TabPage9)
        TabControl2.Controls.Add(TabPage10)
        TabControl2.Location = New Point(8, 434)
        TabControl2.Margin = New Padding(4, 3, 4, 3)
        TabControl2.Name = "TabControl2"
        TabControl2.SelectedIndex = 0
        TabControl2.Size = New Size(916, 195)
        TabControl2.TabIndex = 54
        ' 
        ' TabPage9
        ' 
        TabPage9.BackColor = Color.White
        TabPage9.Controls.Add(pnBancos)
        TabPage9.Location = New Point(4, 24)
        TabPage9.Margin = New Padding(4, 3, 4, 3)
        TabPage9.Name = "TabPage9"
        TabPage9.Padding = New Padding(4, 3, 4, 3)
        TabPage9.Size = New Size(908, 167)
        TabPage9.TabIndex = 0
        TabPage9.Text = "Cuentas bancarias"
        ' 
        ' pnBancos
        ' 
        pnBancos.BackColor = Color.White
        pnBancos.Controls.Add(lvCuentas)
        pnBancos.Controls.Add(lbAccionCuentas)
        pnBancos.Controls.Add(btnEliminarCuenta)
        pnBancos.Controls.Add(btnAñadirCuenta)
        pnBancos.Controls.Add(btnModificarCuenta)
        pnBancos.Location = New Point(2, 2)
        pnBancos.Margin = New Padding(4, 3, 4, 3)
        pnBancos.Name = "pnBancos"
        pnBancos.Padding = New Padding(4, 3, 4, 3)
        pnBancos.Size = New Size(902, 162)
        pnBancos.TabIndex = 51
        pnBancos.TabStop = False
        ' 
        ' lvCuentas
        ' 
        lvCuentas.Columns.AddRange(New ColumnHeader() {ColumnHeader5, ColumnHeader13, ColumnHeader9, ColumnHeader14, ColumnHeader15, ColumnHeader79, ColumnHeader80})
        lvCuentas.FullRowSelect = True
        lvCuentas.GridLines = True
        lvCuentas.Location = New Point(0, 44)
        lvCuentas.Margin = New Padding(4, 3, 4, 3)
        lvCuentas.Name = "lvCuentas"
        lvCuentas.Size = New Size(903, 114)
        lvCuentas.TabIndex = 49
        lvCuentas.UseCompatibleStateImageBehavior = False
        lvCuentas.View = View.Details
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "id"
        ColumnHeader5.Width = 0
        ' 
        ' ColumnHeader13
        ' 
        ColumnHeader13.Text = "Codigo Iban"
        ColumnHeader13.Width = 210
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "Sufijo"
        ColumnHeader9.TextAlign = HorizontalAlignment.Center
        ' 
        ' ColumnHeader14
        ' 
        ColumnHeader14.Text = "Banco"
        ColumnHeader14.Width = 390
        ' 
        ' ColumnHeader15
        ' 
        ColumnHeader15.Text = "Preferente"
        ColumnHeader15.Width = 70
        ' 
        ' ColumnHeader79
        ' 
        ColumnHeader79.Text = "uid"
        ColumnHeader79.Width = 0
        ' 
        ' ColumnHeader80
        ' 
        ColumnHeader80.Text = "Sinc."
        ColumnHeader80.TextAlign = HorizontalAlignment.Center
        ColumnHeader80.Width = 40
        ' 
        ' lbAccionCuentas
        ' 
        lbAccionCuentas.AutoSize = True
        lbAccionCuentas.Location = New Point(656, 20)
        lbAccionCuentas.Margin = New Padding(4, 0, 4, 0)
        lbAccionCuentas.Name = "lbAccionCuentas"
        lbAccionCuentas.Size = New Size(0, 15)
        lbAccionCuentas.TabIndex = 47
        lbAccionCuentas.Visible = False
        ' 
        ' btnEliminarCuenta
        ' 
        btnEliminarCuenta.BackColor = SystemColors.Control
        btnEliminarCuenta.Image = My.Resources.Resources.dialog_close_21
        btnEliminarCuenta.Location = New Point(805, 15)
        btnEliminarCuenta.Margin = New Padding(4, 3, 4, 3)
        btnEliminarCuenta.Name = "btnEliminarCuenta"
        btnEliminarCuenta.Size = New Size(27, 27)
        btnEliminarCuenta.TabIndex = 14
        btnEliminarCuenta.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirCuenta
        ' 
        btnAñadirCuenta.BackColor = SystemColors.Control
        btnAñadirCuenta.Image = My.Resources.Resources.list_add_5
        btnAñadirCuenta.Location = New Point(856, 15)
        btnAñadirCuenta.Margin = New Padding(4, 3, 4, 3)
        btnAñadirCuenta.Name = "btnAñadirCuenta"
        btnAñadirCuenta.Size = New Size(27, 27)
        btnAñadirCuenta.TabIndex = 12
        btnAñadirCuenta.UseVisualStyleBackColor = False
        ' 
        ' btnModificarCuenta
        ' 
        btnModificarCuenta.BackColor = SystemColors.Control
        btnModificarCuenta.Image = My.Resources.Resources.system_quick_restart
        btnModificarCuenta.Location = New Point(831, 15)
        btnModificarCuenta.Margin = New Padding(4, 3, 4, 3)
        btnModificarCuenta.Name = "btnModificarCuenta"
        btnModificarCuenta.Size = New Size(27, 27)
        btnModificarCuenta.TabIndex = 13
        btnModificarCuenta.UseVisualStyleBackColor = False
        ' 
        ' TabPage10
        ' 
        TabPage10.BackColor = Color.White
        TabPage10.Controls.Add(pnRegistro)
        TabPage10.Location = New Point(4, 24)
        TabPage10.Margin = New Padding(4, 3, 4, 3)
        TabPage10.Name = "TabPage10"
        TabPage10.Padding = New Padding(4, 3, 4, 3)
        TabPage10.Size = New Size(908, 167)
        TabPage10.TabIndex = 1
        TabPage10.Text = "Datos Registrales"
        ' 
        ' pnRegistro
        ' 
        pnRegistro.Controls.Add(txtProvinciaRegistro)
        pnRegistro.Controls.Add(txtInscripcionRegistro)
        pnRegistro.Controls.Add(Label25)
        pnRegistro.Controls.Add(txtFechaRegistro)
        pnRegistro.Controls.Add(Label26)
        pnRegistro.Controls.Add(txtHojaRegistro)
        pnRegistro.Controls.Add(Label34)
        pnRegistro.Controls.Add(txtFolioRegistro)
        pnRegistro.Controls.Add(Label27)
        pnRegistro.Controls.Add(Label80)
        pnRegistro.Controls.Add(Label33)
        pnRegistro.Controls.Add(Label28)
        pnRegistro.Controls.Add(txtSeccionRegistro)
        pnRegistro.Controls.Add(txtIrusRegistro)
        pnRegistro.Controls.Add(txtTomoRegistro)
        pnRegistro.Controls.Add(Label30)
        pnRegistro.Controls.Add(Label29)
        pnRegistro.Controls.Add(txtLibroRegistro)
        pnRegistro.Location = New Point(1, 5)
        pnRegistro.Margin = New Padding(4, 3, 4, 3)
        pnRegistro.Name = "pnRegistro"
        pnRegistro.Size = New Size(902, 59)
        pnRegistro.TabIndex = 8
        ' 
        ' txtProvinciaRegistro
        ' 
        txtProvinciaRegistro.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtProvinciaRegistro.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtProvinciaRegistro.Location = New Point(9, 27)
        txtProvinciaRegistro.Margin = New Padding(4, 3, 4, 3)
        txtProvinciaRegistro.Name = "txtProvinciaRegistro"
        txtProvinciaRegistro.Size = New Size(231, 23)
        txtProvinciaRegistro.TabIndex = 0
        ' 
        ' txtInscripcionRegistro
        ' 
        txtInscripcionRegistro.Location = New Point(723, 27)
        txtInscripcionRegistro.Margin = New Padding(4, 3, 4, 3)
        txtInscripcionRegistro.Name = "txtInscripcionRegistro"
        txtInscripcionRegistro.Size = New Size(75, 23)
        txtInscripcionRegistro.TabIndex = 6
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Location = New Point(803, 7)
        Label25.Margin = New Padding(4, 0, 4, 0)
        Label25.Name = "Label25"
        Label25.Size = New Size(41, 15)
        Label25.TabIndex = 2
        Label25.Text = "Fecha:"
        ' 
        ' txtFechaRegistro
        ' 
        txtFechaRegistro.Location = New Point(806, 27)
        txtFechaRegistro.Margin = New Padding(4, 3, 4, 3)
        txtFechaRegistro.Name = "txtFechaRegistro"
        txtFechaRegistro.Size = New Size(86, 23)
        txtFechaRegistro.TabIndex = 7
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Location = New Point(720, 8)
        Label26.Margin = New Padding(4, 0, 4, 0)
        Label26.Name = "Label26"
        Label26.Size = New Size(68, 15)
        Label26.TabIndex = 2
        Label26.Text = "Inscripción:"
        ' 
        ' txtHojaRegistro
        ' 
        txtHojaRegistro.Location = New Point(637, 27)
        txtHojaRegistro.Margin = New Padding(4, 3, 4, 3)
        txtHojaRegistro.Name = "txtHojaRegistro"
        txtHojaRegistro.Size = New Size(79, 23)
        txtHojaRegistro.TabIndex = 5
        ' 
        ' Label34
        ' 
        Label34.AutoSize = True
        Label34.Location = New Point(7, 8)
        Label34.Margin = New Padding(4, 0, 4, 0)
        Label34.Name = "Label34"
        Label34.Size = New Size(56, 15)
        Label34.TabIndex = 2
        Label34.Text = "Provincia"
        ' 
        ' txtFolioRegistro
        ' 
        txtFolioRegistro.Location = New Point(569, 27)
        txtFolioRegistro.Margin = New Padding(4, 3, 4, 3)
        txtFolioRegistro.Name = "txtFolioRegistro"
        txtFolioRegistro.Size = New Size(60, 23)
        txtFolioRegistro.TabIndex = 4
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Location = New Point(634, 8)
        Label27.Margin = New Padding(4, 0, 4, 0)
        Label27.Name = "Label27"
        Label27.Size = New Size(35, 15)
        Label27.TabIndex = 2
        Label27.Text = "Hoja:"
        ' 
        ' Label80
        ' 
        Label80.AutoSize = True
        Label80.Location = New Point(245, 8)
        Label80.Margin = New Padding(4, 0, 4, 0)
        Label80.Name = "Label80"
        Label80.Size = New Size(34, 15)
        Label80.TabIndex = 2
        Label80.Text = "IRUS:"
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Location = New Point(365, 8)
        Label33.Margin = New Padding(4, 0, 4, 0)
        Label33.Name = "Label33"
        Label33.Size = New Size(41, 15)
        Label33.TabIndex = 2
        Label33.Text = "Tomo:"
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Location = New Point(566, 8)
        Label28.Margin = New Padding(4, 0, 4, 0)
        Label28.Name = "Label28"
        Label28.Size = New Size(36, 15)
        Label28.TabIndex = 2
        Label28.Text = "Folio:"
        ' 
        ' txtSeccionRegistro
        ' 
        txtSeccionRegistro.Location = New Point(504, 27)
        txtSeccionRegistro.Margin = New Padding(4, 3, 4, 3)
        txtSeccionRegistro.Name = "txtSeccionRegistro"
        txtSeccionRegistro.Size = New Size(60, 23)
        txtSeccionRegistro.TabIndex = 3
        ' 
        ' txtIrusRegistro
        ' 
        txtIrusRegistro.Location = New Point(248, 27)
        txtIrusRegistro.Margin = New Padding(4, 3, 4, 3)
        txtIrusRegistro.Name = "txtIrusRegistro"
        txtIrusRegistro.Size = New Size(112, 23)
        txtIrusRegistro.TabIndex = 1
        ' 
        ' txtTomoRegistro
        ' 
        txtTomoRegistro.Location = New Point(369, 27)
        txtTomoRegistro.Margin = New Padding(4, 3, 4, 3)
        txtTomoRegistro.Name = "txtTomoRegistro"
        txtTomoRegistro.Size = New Size(60, 23)
        txtTomoRegistro.TabIndex = 1
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.Location = New Point(433, 7)
        Label30.Margin = New Padding(4, 0, 4, 0)
        Label30.Name = "Label30"
        Label30.Size = New Size(37, 15)
        Label30.TabIndex = 2
        Label30.Text = "Libro:"
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Location = New Point(500, 8)
        Label29.Margin = New Padding(4, 0, 4, 0)
        Label29.Name = "Label29"
        Label29.Size = New Size(51, 15)
        Label29.TabIndex = 2
        Label29.Text = "Sección:"
        ' 
        ' txtLibroRegistro
        ' 
        txtLibroRegistro.Location = New Point(436, 27)
        txtLibroRegistro.Margin = New Padding(4, 3, 4, 3)
        txtLibroRegistro.Name = "txtLibroRegistro"
        txtLibroRegistro.Size = New Size(60, 23)
        txtLibroRegistro.TabIndex = 2
        ' 
        ' gbIdentificacion3
        ' 
        gbIdentificacion3.Controls.Add(txtEmailContacto)
        gbIdentificacion3.Controls.Add(Label20)
        gbIdentificacion3.Controls.Add(txtTelefonoContacto)
        gbIdentificacion3.Controls.Add(Label19)
        gbIdentificacion3.Controls.Add(txtCargoContacto)
        gbIdentificacion3.Controls.Add(Label18)
        gbIdentificacion3.Controls.Add(txtNombreContacto)
        gbIdentificacion3.Controls.Add(Label17)
        gbIdentificacion3.Location = New Point(8, 360)
        gbIdentificacion3.Margin = New Padding(4, 3, 4, 3)
        gbIdentificacion3.Name = "gbIdentificacion3"
        gbIdentificacion3.Padding = New Padding(4, 3, 4, 3)
        gbIdentificacion3.Size = New Size(915, 72)
        gbIdentificacion3.TabIndex = 2
        gbIdentificacion3.TabStop = False
        gbIdentificacion3.Text = "Contacto"
        ' 
        ' txtEmailContacto
        ' 
        txtEmailContacto.Location = New Point(581, 38)
        txtEmailContacto.Margin = New Padding(4, 3, 4, 3)
        txtEmailContacto.Name = "txtEmailContacto"
        txtEmailContacto.Size = New Size(326, 23)
        txtEmailContacto.TabIndex = 21
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Location = New Point(579, 20)
        Label20.Margin = New Padding(4, 0, 4, 0)
        Label20.Name = "Label20"
        Label20.Size = New Size(39, 15)
        Label20.TabIndex = 30
        Label20.Text = "Email:"
        ' 
        ' txtTelefonoContacto
        ' 
        txtTelefonoContacto.Location = New Point(457, 38)
        txtTelefonoContacto.Margin = New Padding(4, 3, 4, 3)
        txtTelefonoContacto.Name = "txtTelefonoContacto"
        txtTelefonoContacto.Size = New Size(117, 23)
        txtTelefonoContacto.TabIndex = 20
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Location = New Point(455, 20)
        Label19.Margin = New Padding(4, 0, 4, 0)
        Label19.Name = "Label19"
        Label19.Size = New Size(56, 15)
        Label19.TabIndex = 30
        Label19.Text = "Telefono:"
        ' 
        ' txtCargoContacto
        ' 
        txtCargoContacto.Location = New Point(244, 38)
        txtCargoContacto.Margin = New Padding(4, 3, 4, 3)
        txtCargoContacto.Name = "txtCargoContacto"
        txtCargoContacto.Size = New Size(206, 23)
        txtCargoContacto.TabIndex = 19
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Location = New Point(241, 20)
        Label18.Margin = New Padding(4, 0, 4, 0)
        Label18.Name = "Label18"
        Label18.Size = New Size(42, 15)
        Label18.TabIndex = 30
        Label18.Text = "Cargo:"
        ' 
        ' txtNombreContacto
        ' 
        txtNombreContacto.Location = New Point(7, 38)
        txtNombreContacto.Margin = New Padding(4, 3, 4, 3)
        txtNombreContacto.Name = "txtNombreContacto"
        txtNombreContacto.Size = New Size(229, 23)
        txtNombreContacto.TabIndex = 18
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Location = New Point(5, 20)
        Label17.Margin = New Padding(4, 0, 4, 0)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
