Partial Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        GB4 = New GroupBox()
        btnWhatsapp = New Button()
        lbComunicaciones = New Label()
        btnPdfNotificaciones = New Button()
        btnImprimirNotificaciones = New Button()
        btnEliminarCita = New Button()
        btnAñadirCita = New Button()
        btnModificarCita = New Button()
        udAntelacionNotificaciones = New NumericUpDown()
        Label5 = New Label()
        lbVersion = New Label()
        Label4 = New Label()
        lvNotificaciones = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        Label6 = New Label()
        pnActualizacion = New Panel()
        pnEjecutaActualizacion = New Panel()
        pbDescarga = New PictureBox()
        lbNotificaDescargaActualizacion = New Label()
        btnEjecutarActualizacion = New Button()
        pnDescargaActualizacion = New Panel()
        lbNotificaActualizacion = New Label()
        lbFicheroActualizacion = New Label()
        btnDescargarActualizacion = New Button()
        GB1 = New GroupBox()
        lbId = New Label()
        lbTipoIva = New Label()
        btnCambiarEmpresa = New Button()
        lbNombre = New Label()
        lbCif = New Label()
        Label3 = New Label()
        Label2 = New Label()
        Label1 = New Label()
        ToolStrip1 = New ToolStrip()
        btnEmpresas = New ToolStripButton()
        btnProductos = New ToolStripButton()
        btnDatos = New ToolStripButton()
        ToolStripSeparator3 = New ToolStripSeparator()
        btnPlanGeneralContable = New ToolStripButton()
        ToolStripSeparator5 = New ToolStripSeparator()
        btnArchivo = New ToolStripSplitButton()
        btnArchivoBuzon = New ToolStripMenuItem()
        btnArchivoArchivo = New ToolStripMenuItem()
        btnAyuda = New ToolStripButton()
        btnAccesosDirectos = New ToolStripDropDownButton()
        SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem = New ToolStripMenuItem()
        CertificadosTributariosIAEToolStripMenuItem = New ToolStripMenuItem()
        CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem = New ToolStripMenuItem()
        RegistroDeApoderamientosToolStripMenuItem = New ToolStripMenuItem()
        SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem = New ToolStripMenuItem()
        MenuStrip1 = New MenuStrip()
        ArchivoToolStripMenuItem = New ToolStripMenuItem()
        SalirDeLaAplicaciónToolStripMenuItem = New ToolStripMenuItem()
        DatosToolStripMenuItem = New ToolStripMenuItem()
        DatosComunesToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator1 = New ToolStripSeparator()
        ClientesToolStripMenuItem = New ToolStripMenuItem()
        ProveedoresAcreedoresToolStripMenuItem = New ToolStripMenuItem()
        TrabajadoresPersonalToolStripMenuItem = New ToolStripMenuItem()
        ProductosPiezasToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator4 = New ToolStripSeparator()
        EmpresasToolStripMenuItem = New ToolStripMenuItem()
        HerramientasToolStripMenuItem = New ToolStripMenuItem()
        ImformesToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator2 = New ToolStripSeparator()
        tsmiUsuarios = New ToolStripMenuItem()
        VideosInteresantesToolStripMenuItem = New ToolStripMenuItem()
        PublicacionesToolStripMenuItem = New ToolStripMenuItem()
        CopiaDeSeguridadToolStripMenuItem = New ToolStripMenuItem()
        CertificadosElectronicosToolStripMenuItem = New ToolStripMenuItem()
        btnComprobarImpuestos = New ToolStripMenuItem()
        ConfiguraciónToolStripMenuItem = New ToolStripMenuItem()
        ImpuestosToolStripMenuItem = New ToolStripMenuItem()
        IVAToolStripMenuItem = New ToolStripMenuItem()
        RetencionesToolStripMenuItem = New ToolStripMenuItem()
        mnConexiones = New ToolStripMenuItem()
        mnOpciones = New ToolStripMenuItem()
        AyudaToolStripMenuItem = New ToolStripMenuItem()
        TutorialesToolStripMenuItem = New ToolStripMenuItem()
        LicenciaToolStripMenuItem = New ToolStripMenuItem()
        DeclaraciónResposableVerifactuToolStripMenuItem = New ToolStripMenuItem()
        pn1 = New Panel()
        Label8 = New Label()
        tcControles = New TabControl()
        tpHospedaje = New TabPage()
        tpProyectos = New TabPage()
        tpIngresos = New TabPage()
        tpGastos = New TabPage()
        tpAlmacen = New TabPage()
        tpVehiculosLogistica = New TabPage()
        tpRrhh = New TabPage()
        tpComerciales = New TabPage()
        tpContabilidad = New TabPage()
        tpObligaciones = New TabPage()
        tpComuncaciones = New TabPage()
        tpExtintores = New TabPage()
        tpAcademia = New TabPage()
        tpSoporteCont = New TabPage()
        tpPersonalizado = New TabPage()
        tpMecanica = New TabPage()
        lbUsuario = New Label()
        Label7 = New Label()
        udEjercicio = New NumericUpDown()
        bgwActualizarBase = New ComponentModel.BackgroundWorker()
        bgwNotificaciones = New ComponentModel.BackgroundWorker()
        bgwInventario = New ComponentModel.BackgroundWorker()
        FileSystemWatcher1 = New IO.FileSystemWatcher()
        btnProgramaciones = New Button()
        tm500 = New Timer(components)
        pbNorvanex = New PictureBox()
        sfdPdf = New SaveFileDialog()
        GB4.SuspendLayout()
        CType(udAntelacionNotificaciones, ComponentModel.ISupportInitialize).BeginInit()
        pnActualizacion.SuspendLayout()
        pnEjecutaActualizacion.SuspendLayout()
        CType(pbDescarga, ComponentModel.ISupportInitialize).BeginInit()
        pnDescargaActualizacion.SuspendLayout()
        GB1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        MenuStrip1.SuspendLayout()
        pn1.SuspendLayout()
        tcControles.SuspendLayout()
        CType(udEjercicio, ComponentModel.ISupportInitialize).BeginInit()
        CType(FileSystemWatcher1, ComponentModel.ISupportInitialize).BeginInit()
        CType(pbNorvanex, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' GB4
        GB4.Controls.Add(btnWhatsapp)
        GB4.Controls.Add(lbComunicaciones)
        GB4.Controls.Add(btnPdfNotificaciones)
        GB4.Controls.Add(btnImprimirNotificaciones)
        GB4.Controls.Add(btnEliminarCita)
        GB4.Controls.Add(btnAñadirCita)
        GB4.Controls.Add(btnModificarCita)
        GB4.Controls.Add(udAntelacionNotificaciones)
        GB4.Controls.Add(Label5)
        GB4.Controls.Add(lbVersion)
        GB4.Controls.Add(Label4)
        GB4.Controls.Add(lvNotificaciones)
        GB4.Controls.Add(Label6)
        GB4.Location = New Point(173, 307)
        GB4.Margin = New Padding(4, 3, 4, 3)
        GB4.Name = "GB4"
        GB4.Padding = New Padding(4, 3, 4, 3)
        GB4.Size = New Size(960, 460)
        GB4.TabIndex = 49
        GB4.TabStop = False
        GB4.Visible = False
        ' btnWhatsapp
        btnWhatsapp.BackColor = SystemColors.Control
        btnWhatsapp.Image = My.Resources.Resources.whatsapp_16
        btnWhatsapp.ImageAlign = ContentAlignment.BottomLeft
        btnWhatsapp.Location = New Point(10, 28)
        btnWhatsapp.Margin = New Padding(4, 3, 4, 3)
        btnWhatsapp.Name = "btnWhatsapp"
        btnWhatsapp.Size = New Size(104, 27)
        btnWhatsapp.TabIndex = 17
        btnWhatsapp.Text = "0 chats"
        btnWhatsapp.UseVisualStyleBackColor = False
        btnWhatsapp.Visible = False
        ' lbComunicaciones
        lbComunicaciones.Font = New Font("Microsoft Sans Serif", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbComunicaciones.ForeColor = Color.Red
        lbComunicaciones.Location = New Point(7, 43)
        lbComunicaciones.Margin = New Padding(4, 0, 4, 0)
        lbComunicaciones.Name = "lbComunicaciones"
        lbComunicaciones.Size = New Size(391, 15)
        lbComunicaciones.TabIndex = 63
        ' btnPdfNotificaciones
        btnPdfNotificaciones.BackColor = SystemColors.Control
        btnPdfNotificaciones.Image = My.Resources.Resources.application_pdf_2
        btnPdfNotificaciones.Location = New Point(797, 28)
        btnPdfNotificaciones.Margin = New Padding(4, 3, 4, 3)
        btnPdfNotificaciones.Name = "btnPdfNotificaciones"
        btnPdfNotificaciones.Size = New Size(27, 27)
        btnPdfNotificaciones.TabIndex = 17
        btnPdfNotificaciones.UseVisualStyleBackColor = False
        ' btnImprimirNotificaciones
        btnImprimirNotificaciones.BackColor = SystemColors.Control
        btnImprimirNotificaciones.Image = My.Resources.Resources.document_print_16
        btnImprimirNotificaciones.Location = New Point(825, 28)
        btnImprimirNotificaciones.Margin = New Padding(4, 3, 4, 3)
        btnImprimirNotificaciones.Name = "btnImprimirNotificaciones"
        btnImprimirNotificaciones.Size = New Size(27, 27)
        btnImprimirNotificaciones.TabIndex = 17
        btnImprimirNotificaciones.UseVisualStyleBackColor = False
        ' btnEliminarCita
        btnEliminarCita.BackColor = SystemColors.Control
        btnEliminarCita.Image = My.Resources.Resources.dialog_close_21
        btnEliminarCita.Location = New Point(870, 28)
        btnEliminarCita.Margin = New Padding(4, 3, 4, 3)
        btnEliminarCita.Name = "btnEliminarCita"
        btnEliminarCita.Size = New Size(27, 27)
        btnEliminarCita.TabIndex = 17
        btnEliminarCita.UseVisualStyleBackColor = False
        ' btnAñadirCita
        btnAñadirCita.BackColor = SystemColors.Control
        btnAñadirCita.Image = My.Resources.Resources.list_add_5
        btnAñadirCita.Location = New Point(922, 28)
        btnAñadirCita.Margin = New Padding(4, 3, 4, 3)
        btnAñadirCita.Name = "btnAñadirCita"
        btnAñadirCita.Size = New Size(27, 27)
        btnAñadirCita.TabIndex = 15
        btnAñadirCita.UseVisualStyleBackColor = False
        ' btnModificarCita
        btnModificarCita.BackColor = SystemColors.Control
        btnModificarCita.Image = My.Resources.Resources.system_quick_restart
        btnModificarCita.Location = New Point(896, 28)
        btnModificarCita.Margin = New Padding(4, 3, 4, 3)
        btnModificarCita.Name = "btnModificarCita"
        btnModificarCita.Size = New Size(27, 27)
        btnModificarCita.TabIndex = 16
        btnModificarCita.UseVisualStyleBackColor = False
        ' udAntelacionNotificaciones
        udAntelacionNotificaciones.Location = New Point(872, 426)
        udAntelacionNotificaciones.Margin = New Padding(4, 3, 4, 3)
        udAntelacionNotificaciones.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        udAntelacionNotificaciones.Name = "udAntelacionNotificaciones"
        udAntelacionNotificaciones.Size = New Size(46, 23)
        udAntelacionNotificaciones.TabIndex = 8
        udAntelacionNotificaciones.TextAlign = HorizontalAlignment.Center
        ' Label5
        Label5.Location = New Point(916, 430)
        Label5.Margin = New Padding(4, 0, 4, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(31, 15)
        Label5.TabIndex = 9
        Label5.Text = "dias."
        Label5.TextAlign = ContentAlignment.TopRight
        ' lbVersion
        lbVersion.Font = New Font("Microsoft Sans Serif", 6F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbVersion.Location = New Point(2, 445)
        lbVersion.Margin = New Padding(4, 0, 4, 0)
        lbVersion.Name = "lbVersion"
        lbVersion.Size = New Size(88, 12)
        lbVersion.TabIndex = 46
        lbVersion.Text = "Version: 9.33"
        ' Label4
        Label4.Location = New Point(684, 430)
        Label4.Margin = New Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(189, 15)
        Label4.TabIndex = 9
        Label4.Text = "Antelacion de notificaciones de "
        Label4.TextAlign = ContentAlignment.TopRight
        ' lvNotificaciones
        lvNotificaciones.BorderStyle = BorderStyle.None
        lvNotificaciones.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader10, ColumnHeader2, ColumnHeader3, ColumnHeader4})
        lvNotificaciones.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lvNotificaciones.FullRowSelect = True
        lvNotificaciones.GridLines = True
        lvNotificaciones.Location = New Point(7, 61)
        lvNotificaciones.Margin = New Padding(4, 3, 4, 3)
        lvNotificaciones.Name = "lvNotificaciones"
        lvNotificaciones.Size = New Size(945, 360)
        lvNotificaciones.TabIndex = 7
        lvNotificaciones.UseCompatibleStateImageBehavior = False
        lvNotificaciones.View = View.Details
        ' ColumnHeader1
        ColumnHeader1.Text = "origen"
        ColumnHeader1.Width = 0
        ' ColumnHeader10
        ColumnHeader10.Text = "Dia"
        ColumnHeader10.Width = 120
        ' ColumnHeader2
        ColumnHeader2.Text = "Notificacion"
        ColumnHeader2.Width = 660
        ' ColumnHeader3
        ColumnHeader3.Text = "id"
        ColumnHeader3.TextAlign = HorizontalAlignment.Right
        ColumnHeader3.Width = 0
        ' ColumnHeader4
        ColumnHeader4.Text = "fecha"
        ColumnHeader4.Width = 0
        ' Label6
        Label6.BackColor = Color.Blue
        Label6.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label6.ForeColor = Color.White
        Label6.Location = New Point(7, 15)
        Label6.Margin = New Padding(4, 0, 4, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(947, 27)
        Label6.TabIndex = 18
        Label6.Text = "Notificaciones"
        Label6.TextAlign = ContentAlignment.MiddleCenter
        ' pnActualizacion
        pnActualizacion.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(192))
        pnActualizacion.Controls.Add(pnEjecutaActualizacion)
        pnActualizacion.Controls.Add(pnDescargaActualizacion)
        pnActualizacion.Location = New Point(173, 61)
        pnActualizacion.Margin = New Padding(4, 3, 4, 3)
        pnActualizacion.Name = "pnActualizacion"
        pnActualizacion.Size = New Size(960, 35)
        pnActualizacion.TabIndex = 47
        ' pnEjecutaActualizacion
        pnEjecutaActualizacion.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        pnEjecutaActualizacion.Controls.Add(pbDescarga)
        pnEjecutaActualizacion.Controls.Add(lbNotificaDescargaActualizacion)
        pnEjecutaActualizacion.Controls.Add(btnEjecutarActualizacion)
        pnEjecutaActualizacion.Location = New Point(0, 45)
        pnEjecutaActualizacion.Margin = New Padding(4, 3, 4, 3)
        pnEjecutaActualizacion.Name = "pnEjecutaActualizacion"
        pnEjecutaActualizacion.Size = New Size(960, 35)
        pnEjecutaActualizacion.TabIndex = 3
        pnEjecutaActualizacion.Visible = False
        ' pbDescarga
        pbDescarga.Location = New Point(5, 3)
        pbDescarga.Margin = New Padding(4, 3, 4, 3)
        pbDescarga.Name = "pbDescarga"
        pbDescarga.Size = New Size(293, 28)
        pbDescarga.SizeMode = PictureBoxSizeMode.StretchImage
        pbDescarga.TabIndex = 2
        pbDescarga.TabStop = False
        ' lbNotificaDescargaActualizacion
        lbNotificaDescargaActualizacion.BackColor = Color.SpringGreen
        lbNotificaDescargaActualizacion.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbNotificaDescargaActualizacion.ForeColor = Color.Green
        lbNotificaDescargaActualizacion.Location = New Point(304, 10)
        lbNotificaDescargaActualizacion.Margin = New Padding(4, 0, 4, 0)
        lbNotificaDescargaActualizacion.Name = "lbNotificaDescargaActualizacion"
        lbNotificaDescargaActualizacion.Size = New Size(523, 15)
        lbNotificaDescargaActualizacion.TabIndex = 0
        lbNotificaDescargaActualizacion.Text = "Descargando la actualización"
        ' btnEjecutarActualizacion
        btnEjecutarActualizacion.BackColor = SystemColors.Control
        btnEjecutarActualizacion.ImageAlign = ContentAlignment.MiddleLeft
        btnEjecutarActualizacion.Location = New Point(834, 3)
        btnEjecutarActualizacion.Margin = New Padding(4, 3, 4, 3)
        btnEjecutarActualizacion.Name = "btnEjecutarActualizacion"
        btnEjecutarActualizacion.Size = New Size(121, 29)
        btnEjecutarActualizacion.TabIndex = 1
        btnEjecutarActualizacion.Text = "Ejecutar"
        btnEjecutarActualizacion.UseVisualStyleBackColor = False
        ' pnDescargaActualizacion
        pnDescargaActualizacion.BackColor = Color.SpringGreen
        pnDescargaActualizacion.Controls.Add(lbNotificaActualizacion)
        pnDescargaActualizacion.Controls.Add(lbFicheroActualizacion)
        pnDescargaActualizacion.Controls.Add(btnDescargarActualizacion)
        pnDescargaActualizacion.Location = New Point(0, 0)
        pnDescargaActualizacion.Margin = New Padding(4, 3, 4, 3)
        pnDescargaActualizacion.Name = "pnDescargaActualizacion"
        pnDescargaActualizacion.Size = New Size(960, 35)
        pnDescargaActualizacion.TabIndex = 3
        ' lbNotificaActualizacion
        lbNotificaActualizacion.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbNotificaActualizacion.ForeColor = Color.Green
        lbNotificaActualizacion.Location = New Point(6, 10)
        lbNotificaActualizacion.Margin = New Padding(4, 0, 4, 0)
        lbNotificaActualizacion.Name = "lbNotificaActualizacion"
        lbNotificaActualizacion.Size = New Size(414, 15)
        lbNotificaActualizacion.TabIndex = 0
        ' lbFicheroActualizacion
        lbFicheroActualizacion.BorderStyle = BorderStyle.FixedSingle
        lbFicheroActualizacion.Location = New Point(430, 8)
        lbFicheroActualizacion.Margin = New Padding(4, 0, 4, 0)
        lbFicheroActualizacion.Name = "lbFicheroActualizacion"
        lbFicheroActualizacion.Size = New Size(396, 17)
        lbFicheroActualizacion.TabIndex = 2
        lbFicheroActualizacion.Visible = False
        ' btnDescargarActualizacion
        btnDescargarActualizacion.BackColor = SystemColors.Control
        btnDescargarActualizacion.ImageAlign = ContentAlignment.MiddleLeft
        btnDescargarActualizacion.Location = New Point(833, 3)
        btnDescargarActualizacion.Margin = New Padding(4, 3, 4, 3)
        btnDescargarActualizacion.Name = "btnDescargarActualizacion"
        btnDescargarActualizacion.Size = New Size(121, 29)
        btnDescargarActualizacion.TabIndex = 1
        btnDescargarActualizacion.Text = "Descagar"
        btnDescargarActualizacion.UseVisualStyleBackColor = False
        ' GB1
        GB1.Controls.Add(lbId)
        GB1.Controls.Add(lbTipoIva)
        GB1.Controls.Add(btnCambiarEmpresa)
        GB1.Controls.Add(lbNombre)
        GB1.Controls.Add(lbCif)
        GB1.Controls.Add(Label3)
        GB1.Controls.Add(Label2)
        GB1.Controls.Add(Label1)
        GB1.Location = New Point(1, 18)
        GB1.Margin = New Padding(4, 3, 4, 3)
        GB1.Name = "GB1"
        GB1.Padding = New Padding(4, 3, 4, 3)
        GB1.Size = New Size(955, 50)
        GB1.TabIndex = 42
        GB1.TabStop = False
        ' lbId
        lbId.BorderStyle = BorderStyle.FixedSingle
        lbId.Location = New Point(580, 0)
        lbId.Margin = New Padding(4, 0, 4, 0)
        lbId.Name = "lbId"
        lbId.Size = New Size(37, 17)
        lbId.TabIndex = 2
        lbId.Visible = False
        ' lbTipoIva
        lbTipoIva.BorderStyle = BorderStyle.FixedSingle
        lbTipoIva.Location = New Point(719, 0)
        lbTipoIva.Margin = New Padding(4, 0, 4, 0)
        lbTipoIva.Name = "lbTipoIva"
        lbTipoIva.Size = New Size(72, 17)
        lbTipoIva.TabIndex = 2
        lbTipoIva.Visible = False
        ' btnCambiarEmpresa
        btnCambiarEmpresa.BackColor = SystemColors.Control
        btnCambiarEmpresa.Image = CType(resources.GetObject("btnCambiarEmpresa.Image"), Image)
        btnCambiarEmpresa.Location = New Point(919, 14)
        btnCambiarEmpresa.Margin = New Padding(4, 3, 4, 3)
        btnCambiarEmpresa.Name = "btnCambiarEmpresa"
        btnCambiarEmpresa.Size = New Size(29, 29)
        btnCambiarEmpresa.TabIndex = 1
        btnCambiarEmpresa.UseVisualStyleBackColor = False
        ' lbNombre
        lbNombre.AutoSize = True
        lbNombre.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbNombre.ForeColor = Color.Blue
        lbNombre.Location = New Point(278, 20)
        lbNombre.Margin = New Padding(4, 0, 4, 0)
        lbNombre.Name = "lbNombre"
        lbNombre.Size = New Size(0, 16)
        lbNombre.TabIndex = 0
        ' lbCif
        lbCif.AutoSize = True
        lbCif.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbCif.ForeColor = Color.Blue
        lbCif.Location = New Point(79, 18)
        lbCif.Margin = New Padding(4, 0, 4, 0)
        lbCif.Name = "lbCif"
        lbCif.Size = New Size(0, 16)
        lbCif.TabIndex = 0
        ' Label3
        Label3.AutoSize = True
        Label3.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(192, 20)
        Label3.Margin = New Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(66, 16)
        Label3.TabIndex = 0
        Label3.Text = "Nombre:"
        ' Label2
        Label2.AutoSize = True
        Label2.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.Location = New Point(18, 18)
        Label2.Margin = New Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(46, 16)
        Label2.TabIndex = 0
        Label2.Text = "C.I.F.:"
        ' Label1
        Label1.AutoSize = True
        Label1.Location = New Point(18, 20)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(36, 15)
        Label1.TabIndex = 0
        Label1.Text = "C.I.F.:"
        ' ToolStrip1
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnEmpresas, btnProductos, btnDatos, ToolStripSeparator3, btnPlanGeneralContable, ToolStripSeparator5, btnArchivo, btnAyuda, btnAccesosDirectos})
        ToolStrip1.Location = New Point(0, 24)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(1396, 25)
        ToolStrip1.TabIndex = 41
        ToolStrip1.Text = "ToolStrip1"
        ' btnEmpresas
        btnEmpresas.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnEmpresas.Image = My.Resources.Resources.go_home_8
        btnEmpresas.ImageTransparentColor = Color.Magenta
        btnEmpresas.Name = "btnEmpresas"
        btnEmpresas.Size = New Size(23, 22)
        btnEmpresas.Text = "Editar empresa"
        ' btnProductos
        btnProductos.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnProductos.Image = My.Resources.Resources.frutas16
        btnProductos.ImageTransparentColor = Color.Magenta
        btnProductos.Name = "btnProductos"
        btnProductos.Size = New Size(23, 22)
        btnProductos.Text = "Productos y servicios"
        btnProductos.Visible = False
        ' btnDatos
        btnDatos.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnDatos.Image = My.Resources.Resources.vcard
        btnDatos.ImageTransparentColor = Color.Magenta
        btnDatos.Name = "btnDatos"
        btnDatos.Size = New Size(23, 22)
        btnDatos.Text = "Listado de datos"
        btnDatos.Visible = False
        ' ToolStripSeparator3
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(6, 25)
        ' btnPlanGeneralContable
        btnPlanGeneralContable.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnPlanGeneralContable.Image = My.Resources.Resources.PGC_16
        btnPlanGeneralContable.ImageTransparentColor = Color.Magenta
        btnPlanGeneralContable.Name = "btnPlanGeneralContable"
        btnPlanGeneralContable.Size = New Size(23, 22)
        btnPlanGeneralContable.Text = "Plan General Contable"
        btnPlanGeneralContable.Visible = False
        ' ToolStripSeparator5
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New Size(6, 25)
        ToolStripSeparator5.Visible = False
        ' btnArchivo
        btnArchivo.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnArchivo.DropDownItems.AddRange(New ToolStripItem() {btnArchivoBuzon, btnArchivoArchivo})
        btnArchivo.Image = My.Resources.Resources.kfm
        btnArchivo.ImageTransparentColor = Color.Magenta
        btnArchivo.Name = "btnArchivo"
        btnArchivo.Size = New Size(32, 22)
        btnArchivo.Text = "Archivo"
        btnArchivo.Visible = False
        ' btnArchivoBuzon
        btnArchivoBuzon.Name = "btnArchivoBuzon"
        btnArchivoBuzon.Size = New Size(115, 22)
        btnArchivoBuzon.Text = "Buzón"
        ' btnArchivoArchivo
        btnArchivoArchivo.Name = "btnArchivoArchivo"
        btnArchivoArchivo.Size = New Size(115, 22)
        btnArchivoArchivo.Text = "Archivo"
        ' btnAyuda
        btnAyuda.Alignment = ToolStripItemAlignment.Right
        btnAyuda.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnAyuda.Image = My.Resources.Resources.help_2
        btnAyuda.ImageTransparentColor = Color.Magenta
        btnAyuda.Name = "btnAyuda"
        btnAyuda.Size = New Size(23, 22)
        btnAyuda.Text = "Ayuda"
        ' btnAccesosDirectos
        btnAccesosDirectos.Alignment = ToolStripItemAlignment.Right
        btnAccesosDirectos.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnAccesosDirectos.DropDownDirection = ToolStripDropDownDirection.BelowLeft
        btnAccesosDirectos.DropDownItems.AddRange(New ToolStripItem() {SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem, CertificadosTributariosIAEToolStripMenuItem, CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem, RegistroDeApoderamientosToolStripMenuItem, SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem})
        btnAccesosDirectos.Image = My.Resources.Resources.fork
        btnAccesosDirectos.ImageTransparentColor = Color.Magenta
        btnAccesosDirectos.Name = "btnAccesosDirectos"
        btnAccesosDirectos.Size = New Size(29, 22)
        btnAccesosDirectos.Text = "Accesos directos"
        ' SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem
        SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem.Alignment = ToolStripItemAlignment.Right
        SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem.Image = My.Resources.Resources.aeat_16
        SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem.Name = "SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem"
        SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem.Size = New Size(586, 22)
        SolicitudDeCertificadoDeEstarElCorrienteConAEATToolStripMenuItem.Text = "Certificados tributarios. Estar al corriente de obligaciones tributarias"
        ' CertificadosTributariosIAEToolStripMenuItem
        CertificadosTributariosIAEToolStripMenuItem.Image = My.Resources.Resources.aeat_16
        CertificadosTributariosIAEToolStripMenuItem.Name = "CertificadosTributariosIAEToolStripMenuItem"
        CertificadosTributariosIAEToolStripMenuItem.Size = New Size(586, 22)
        CertificadosTributariosIAEToolStripMenuItem.Text = "Certificados tributarios. IAE"
        ' CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem
        CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem.Image = My.Resources.Resources.aeat_16
        CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem.Name = "CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem"
        CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem.Size = New Size(586, 22)
        CertificadosTributariosContratistasYSubcontratistasToolStripMenuItem.Text = "Certificados tributarios. Contratistas y subcontratistas."
        ' RegistroDeApoderamientosToolStripMenuItem
        RegistroDeApoderamientosToolStripMenuItem.Image = My.Resources.Resources.aeat_16
        RegistroDeApoderamientosToolStripMenuItem.Name = "RegistroDeApoderamientosToolStripMenuItem"
        RegistroDeApoderamientosToolStripMenuItem.Size = New Size(586, 22)
        RegistroDeApoderamientosToolStripMenuItem.Text = "Registro de apoderamientos. Alta de poder mediante identificación electrónica "
        ' SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem
        SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem.Image = My.Resources.Resources.TGSS_16
        SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem.Name = "SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem"
        SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem.Size = New Size(586, 22)
        SolicitudDeCertificadosEInformesDeEstarAlCorrienteEnLasObligacionesDeLaSeguridadSocialToolStripMenuItem.Text = "Solicitud de certificados e informes de estar al corriente en las obligaciones de la Seguridad Social"
        ' MenuStrip1
        MenuStrip1.Items.AddRange(New ToolStripItem() {ArchivoToolStripMenuItem, DatosToolStripMenuItem, HerramientasToolStripMenuItem, ConfiguraciónToolStripMenuItem, AyudaToolStripMenuItem})
        MenuStrip1.Location = New Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Padding = New Padding(7, 2, 0, 2)
        MenuStrip1.Size = New Size(1396, 24)
        MenuStrip1.TabIndex = 40
        MenuStrip1.Text = "MenuStrip1"
        ' ArchivoToolStripMenuItem
        ArchivoToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {SalirDeLaAplicaciónToolStripMenuItem})
        ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        ArchivoToolStripMenuItem.Size = New Size(60, 20)
        ArchivoToolStripMenuItem.Text = "Archivo"
        ' SalirDeLaAplicaciónToolStripMenuItem
        SalirDeLaAplicaciónToolStripMenuItem.Name = "SalirDeLaAplicaciónToolStripMenuItem"
        SalirDeLaAplicaciónToolStripMenuItem.Size = New Size(181, 22)
        SalirDeLaAplicaciónToolStripMenuItem.Text = "Salir de la aplicación"
        ' DatosToolStripMenuItem
        DatosToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {DatosComunesToolStripMenuItem, ToolStripSeparator1, ClientesToolStripMenuItem, ProveedoresAcreedoresToolStripMenuItem, TrabajadoresPersonalToolStripMenuItem, ProductosPiezasToolStripMenuItem, ToolStripSeparator4, EmpresasToolStripMenuItem})
        DatosToolStripMenuItem.Name = "DatosToolStripMenuItem"
        DatosToolStripMenuItem.Size = New Size(49, 20)
        DatosToolStripMenuItem.Text = "Datos"
        ' DatosComunesToolStripMenuItem
        DatosComunesToolStripMenuItem.Name = "DatosComunesToolStripMenuItem"
        DatosComunesToolStripMenuItem.Size = New Size(203, 22)
        DatosComunesToolStripMenuItem.Text = "Datos comunes"
        DatosComunesToolStripMenuItem.Visible = False
        ' ToolStripSeparator1
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(200, 6)
        ToolStripSeparator1.Visible = False
        ' ClientesToolStripMenuItem
        ClientesToolStripMenuItem.Name = "ClientesToolStripMenuItem"
        ClientesToolStripMenuItem.Size = New Size(203, 22)
        ClientesToolStripMenuItem.Text = "Clientes/Deudores"
        ' ProveedoresAcreedoresToolStripMenuItem
        ProveedoresAcreedoresToolStripMenuItem.Name = "ProveedoresAcreedoresToolStripMenuItem"
        ProveedoresAcreedoresToolStripMenuItem.Size = New Size(203, 22)
        ProveedoresAcreedoresToolStripMenuItem.Text = "Proveedores/Acreedores"
        ' TrabajadoresPersonalToolStripMenuItem
        TrabajadoresPersonalToolStripMenuItem.Name = "TrabajadoresPersonalToolStripMenuItem"
        TrabajadoresPersonalToolStripMenuItem.Size = New Size(203, 22)
        TrabajadoresPersonalToolStripMenuItem.Text = "Trabajadores/Obreros"
        ' ProductosPiezasToolStripMenuItem
        ProductosPiezasToolStripMenuItem.Name = "ProductosPiezasToolStripMenuItem"
        ProductosPiezasToolStripMenuItem.Size = New Size(203, 22)
        ProductosPiezasToolStripMenuItem.Text = "Productos/Piezas"
        ' ToolStripSeparator4
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New Size(200, 6)
        ' EmpresasToolStripMenuItem
        EmpresasToolStripMenuItem.Name = "EmpresasToolStripMenuItem"
        EmpresasToolStripMenuItem.Size = New Size(203, 22)
        EmpresasToolStripMenuItem.Text = "Empresas"
        ' HerramientasToolStripMenuItem
        HerramientasToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ImformesToolStripMenuItem, ToolStripSeparator2, tsmiUsuarios, VideosInteresantesToolStripMenuItem, PublicacionesToolStripMenuItem, CopiaDeSeguridadToolStripMenuItem, CertificadosElectronicosToolStripMenuItem, btnComprobarImpuestos})
        HerramientasToolStripMenuItem.Name = "HerramientasToolStripMenuItem"
        HerramientasToolStripMenuItem.Size = New Size(90, 20)
        HerramientasToolStripMenuItem.Text = "Herramientas"
        ' ImformesToolStripMenuItem
        ImformesToolStripMenuItem.Name = "ImformesToolStripMenuItem"
        ImformesToolStripMenuItem.Size = New Size(260, 22)
        ImformesToolStripMenuItem.Text = "Imformes"
        ' ToolStripSeparator2
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(257, 6)
        ' tsmiUsuarios
        tsmiUsuarios.Name = "tsmiUsuarios"
        tsmiUsuarios.Size = New Size(260, 22)
        tsmiUsuarios.Text = "Usuarios"
        tsmiUsuarios.Visible = False
        ' VideosInteresantesToolStripMenuItem
        VideosInteresantesToolStripMenuItem.Name = "VideosInteresantesToolStripMenuItem"
        VideosInteresantesToolStripMenuItem.Size = New Size(260, 22)
        VideosInteresantesToolStripMenuItem.Text = "Videos interesantes"
        VideosInteresantesToolStripMenuItem.Visible = False
        ' PublicacionesToolStripMenuItem
        PublicacionesToolStripMenuItem.Name = "PublicacionesToolStripMenuItem"
        PublicacionesToolStripMenuItem.Size = New Size(260, 22)
        PublicacionesToolStripMenuItem.Text = "Publicaciones"
        PublicacionesToolStripMenuItem.Visible = False
        ' CopiaDeSeguridadToolStripMenuItem
        CopiaDeSeguridadToolStripMenuItem.Name = "CopiaDeSeguridadToolStripMenuItem"
        CopiaDeSeguridadToolStripMenuItem.Size = New Size(260, 22)
        CopiaDeSeguridadToolStripMenuItem.Text = "Copia de seguridad"
        ' CertificadosElectronicosToolStripMenuItem
        CertificadosElectronicosToolStripMenuItem.Name = "CertificadosElectronicosToolStripMenuItem"
        CertificadosElectronicosToolStripMenuItem.Size = New Size(260, 22)
        CertificadosElectronicosToolStripMenuItem.Text = "Certificados electrónicos"
        ' btnComprobarImpuestos
        btnComprobarImpuestos.Name = "btnComprobarImpuestos"
        btnComprobarImpuestos.Size = New Size(260, 22)
        btnComprobarImpuestos.Text = "Comprobar impuestos presentados"
        btnComprobarImpuestos.Visible = False
        ' ConfiguraciónToolStripMenuItem
        ConfiguraciónToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ImpuestosToolStripMenuItem, mnConexiones, mnOpciones})
        ConfiguraciónToolStripMenuItem.Name = "ConfiguraciónToolStripMenuItem"
        ConfiguraciónToolStripMenuItem.Size = New Size(95, 20)
        ConfiguraciónToolStripMenuItem.Text = "Configuración"
        ' ImpuestosToolStripMenuItem
        ImpuestosToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {IVAToolStripMenuItem, RetencionesToolStripMenuItem})
        ImpuestosToolStripMenuItem.Name = "ImpuestosToolStripMenuItem"
        ImpuestosToolStripMenuItem.Size = New Size(135, 22)
        ImpuestosToolStripMenuItem.Text = "Impuestos"
        ' IVAToolStripMenuItem
        IVAToolStripMenuItem.Name = "IVAToolStripMenuItem"
        IVAToolStripMenuItem.Size = New Size(138, 22)
        IVAToolStripMenuItem.Text = "I.V.A."
        ' RetencionesToolStripMenuItem
        RetencionesToolStripMenuItem.Name = "RetencionesToolStripMenuItem"
        RetencionesToolStripMenuItem.Size = New Size(138, 22)
        RetencionesToolStripMenuItem.Text = "Retenciones"
        ' mnConexiones
        mnConexiones.Name = "mnConexiones"
        mnConexiones.Size = New Size(135, 22)
        mnConexiones.Text = "Conexiones"
        ' mnOpciones
        mnOpciones.Name = "mnOpciones"
        mnOpciones.Size = New Size(135, 22)
        mnOpciones.Text = "Opciones"
        ' AyudaToolStripMenuItem
        AyudaToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {TutorialesToolStripMenuItem, LicenciaToolStripMenuItem, DeclaraciónResposableVerifactuToolStripMenuItem})
        AyudaToolStripMenuItem.Name = "AyudaToolStripMenuItem"
        AyudaToolStripMenuItem.Size = New Size(53, 20)
        AyudaToolStripMenuItem.Text = "Ayuda"
        ' TutorialesToolStripMenuItem
        TutorialesToolStripMenuItem.Name = "TutorialesToolStripMenuItem"
        TutorialesToolStripMenuItem.Size = New Size(244, 22)
        TutorialesToolStripMenuItem.Text = "Tutoriales"
        ' LicenciaToolStripMenuItem
        LicenciaToolStripMenuItem.Name = "LicenciaToolStripMenuItem"
        LicenciaToolStripMenuItem.Size = New Size(244, 22)
        LicenciaToolStripMenuItem.Text = "Licencia"
        ' DeclaraciónResposableVerifactuToolStripMenuItem
        DeclaraciónResposableVerifactuToolStripMenuItem.Name = "DeclaraciónResposableVerifactuToolStripMenuItem"
        DeclaraciónResposableVerifactuToolStripMenuItem.Size = New Size(244, 22)
        DeclaraciónResposableVerifactuToolStripMenuItem.Text = "Declaración resposable Verifactu"
        ' pn1
        pn1.Controls.Add(Label8)
        pn1.Controls.Add(tcControles)
        pn1.Controls.Add(lbUsuario)
        pn1.Controls.Add(Label7)
        pn1.Controls.Add(udEjercicio)
        pn1.Controls.Add(GB1)
        pn1.Location = New Point(173, 117)
        pn1.Margin = New Padding(4, 3, 4, 3)
        pn1.Name = "pn1"
        pn1.Size = New Size(960, 189)
        pn1.TabIndex = 50
        ' Label8
        Label8.AutoSize = True
        Label8.Font = New Font("Microsoft Sans Serif", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label8.Location = New Point(834, 6)
        Label8.Margin = New Padding(4, 0, 4, 0)
        Label8.Name = "Label8"
        Label8.Size = New Size(43, 12)
        Label8.TabIndex = 6
        Label8.Text = "Ejercicio:"
        ' tcControles
        tcControles.Controls.Add(tpHospedaje)
        tcControles.Controls.Add(tpProyectos)
        tcControles.Controls.Add(tpIngresos)
        tcControles.Controls.Add(tpGastos)
        tcControles.Controls.Add(tpAlmacen)
        tcControles.Controls.Add(tpVehiculosLogistica)
        tcControles.Controls.Add(tpRrhh)
        tcControles.Controls.Add(tpComerciales)
        tcControles.Controls.Add(tpContabilidad)
        tcControles.Controls.Add(tpObligaciones)
        tcControles.Controls.Add(tpComuncaciones)
        tcControles.Controls.Add(tpExtintores)
        tcControles.Controls.Add(tpAcademia)
        tcControles.Controls.Add(tpSoporteCont)
        tcControles.Controls.Add(tpPersonalizado)
        tcControles.Controls.Add(tpMecanica)
        tcControles.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        tcControles.Location = New Point(1, 69)
        tcControles.Margin = New Padding(4, 3, 4, 3)
        tcControles.Name = "tcControles"
        tcControles.SelectedIndex = 0
        tcControles.Size = New Size(955, 118)
        tcControles.TabIndex = 51
        tcControles.Visible = False
        ' tpHospedaje
        tpHospedaje.BackColor = Color.Green
        tpHospedaje.Location = New Point(4, 22)
        tpHospedaje.Margin = New Padding(4, 3, 4, 3)
        tpHospedaje.Name = "tpHospedaje"
        tpHospedaje.Padding = New Padding(4, 3, 4, 3)
        tpHospedaje.Size = New Size(947, 92)
        tpHospedaje.TabIndex = 10
        tpHospedaje.Text = "Hospedaje"
        ' tpProyectos
        tpProyectos.BackColor = Color.Fuchsia
        tpProyectos.Location = New Point(4, 22)
        tpProyectos.Margin = New Padding(4, 3, 4, 3)
        tpProyectos.Name = "tpProyectos"
        tpProyectos.Padding = New Padding(4, 3, 4, 3)
        tpProyectos.Size = New Size(947, 92)
        tpProyectos.TabIndex = 12
        tpProyectos.Text = "Proyectos"
        ' tpIngresos
        tpIngresos.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        tpIngresos.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        tpIngresos.ForeColor = Color.Green
        tpIngresos.Location = New Point(4, 22)
        tpIngresos.Margin = New Padding(4, 3, 4, 3)
        tpIngresos.Name = "tpIngresos"
        tpIngresos.Padding = New Padding(4, 3, 4, 3)
        tpIngresos.Size = New Size(947, 92)
        tpIngresos.TabIndex = 0
        tpIngresos.Text = "Ingresos"
        ' tpGastos
        tpGastos.BackColor = Color.FromArgb(CByte(255), CByte(128), CByte(128))
        tpGastos.Location = New Point(4, 22)
        tpGastos.Margin = New Padding(4, 3, 4, 3)
        tpGastos.Name = "tpGastos"
        tpGastos.Padding = New Padding(4, 3, 4, 3)
        tpGastos.Size = New Size(947, 92)
        tpGastos.TabIndex = 1
        tpGastos.Text = "Gastos"
        ' tpAlmacen
        tpAlmacen.BackColor = Color.Yellow
        tpAlmacen.Location = New Point(4, 22)
        tpAlmacen.Margin = New Padding(4, 3, 4, 3)
        tpAlmacen.Name = "tpAlmacen"
        tpAlmacen.Padding = New Padding(4, 3, 4, 3)
        tpAlmacen.Size = New Size(947, 92)
        tpAlmacen.TabIndex = 3
        tpAlmacen.Text = "Almacen"
        ' tpVehiculosLogistica
        tpVehiculosLogistica.BackColor = Color.Blue
        tpVehiculosLogistica.Location = New Point(4, 22)
        tpVehiculosLogistica.Margin = New Padding(4, 3, 4, 3)
        tpVehiculosLogistica.Name = "tpVehiculosLogistica"
        tpVehiculosLogistica.Padding = New Padding(4, 3, 4, 3)
        tpVehiculosLogistica.Size = New Size(947, 92)
        tpVehiculosLogistica.TabIndex = 6
        tpVehiculosLogistica.Text = "Vehiculos/logistica"
        ' tpRrhh
        tpRrhh.BackColor = Color.FromArgb(CByte(255), CByte(128), CByte(255))
        tpRrhh.Location = New Point(4, 22)
        tpRrhh.Margin = New Padding(4, 3, 4, 3)
        tpRrhh.Name = "tpRrhh"
        tpRrhh.Padding = New Padding(4, 3, 4, 3)
        tpRrhh.Size = New Size(947, 92)
        tpRrhh.TabIndex = 2
        tpRrhh.Text = "RRHH"
        ' tpComerciales
        tpComerciales.BackColor = Color.FromArgb(CByte(255), CByte(192), CByte(255))
        tpComerciales.Location = New Point(4, 22)
        tpComerciales.Margin = New Padding(4, 3, 4, 3)
        tpComerciales.Name = "tpComerciales"
        tpComerciales.Padding = New Padding(4, 3, 4, 3)
        tpComerciales.Size = New Size(947, 92)
        tpComerciales.TabIndex = 13
        tpComerciales.Text = "Comerciales"
        ' tpContabilidad
        tpContabilidad.BackColor = Color.Purple
        tpContabilidad.Location = New Point(4, 22)
        tpContabilidad.Margin = New Padding(4, 3, 4, 3)
        tpContabilidad.Name = "tpContabilidad"
        tpContabilidad.Padding = New Padding(4, 3, 4, 3)
        tpContabilidad.Size = New Size(947, 92)
        tpContabilidad.TabIndex = 3
        tpContabilidad.Text = "Contabilidad"
        ' tpObligaciones
        tpObligaciones.BackColor = Color.Maroon
        tpObligaciones.Location = New Point(4, 22)
        tpObligaciones.Margin = New Padding(4, 3, 4, 3)
        tpObligaciones.Name = "tpObligaciones"
        tpObligaciones.Padding = New Padding(4, 3, 4, 3)
        tpObligaciones.Size = New Size(947, 92)
        tpObligaciones.TabIndex = 4
        tpObligaciones.Text = "Obligaciones fiscales"
        ' tpComuncaciones
        tpComuncaciones.BackColor = Color.FromArgb(CByte(192), CByte(192), CByte(255))
        tpComuncaciones.Location = New Point(4, 22)
        tpComuncaciones.Margin = New Padding(4, 3, 4, 3)
        tpComuncaciones.Name = "tpComuncaciones"
        tpComuncaciones.Padding = New Padding(4, 3, 4, 3)
        tpComuncaciones.Size = New Size(947, 92)
        tpComuncaciones.TabIndex = 5
        tpComuncaciones.Text = "Comunicaciones"
        ' tpExtintores
        tpExtintores.BackColor = Color.FromArgb(CByte(128), CByte(128), CByte(255))
        tpExtintores.Location = New Point(4, 22)
        tpExtintores.Margin = New Padding(4, 3, 4, 3)
        tpExtintores.Name = "tpExtintores"
        tpExtintores.Padding = New Padding(4, 3, 4, 3)
        tpExtintores.Size = New Size(947, 92)
        tpExtintores.TabIndex = 7
        tpExtintores.Text = "Seguridad y extintores"
        ' tpAcademia
        tpAcademia.BackColor = Color.FromArgb(CByte(192), CByte(255), CByte(255))
        tpAcademia.Location = New Point(4, 22)
        tpAcademia.Margin = New Padding(4, 3, 4, 3)
        tpAcademia.Name = "tpAcademia"
        tpAcademia.Padding = New Padding(4, 3, 4, 3)
        tpAcademia.Size = New Size(947, 92)
        tpAcademia.TabIndex = 8
        tpAcademia.Text = "Academia"
        ' tpSoporteCont
        tpSoporteCont.BackColor = Color.FromArgb(CByte(192), CByte(192), CByte(255))
        tpSoporteCont.Location = New Point(4, 22)
        tpSoporteCont.Margin = New Padding(4, 3, 4, 3)
        tpSoporteCont.Name = "tpSoporteCont"
        tpSoporteCont.Padding = New Padding(4, 3, 4, 3)
        tpSoporteCont.Size = New Size(947, 92)
        tpSoporteCont.TabIndex = 9
        tpSoporteCont.Text = "Soporte contabilidad"
        ' tpPersonalizado
        tpPersonalizado.BackColor = Color.White
        tpPersonalizado.Location = New Point(4, 22)
        tpPersonalizado.Margin = New Padding(4, 3, 4, 3)
        tpPersonalizado.Name = "tpPersonalizado"
        tpPersonalizado.Padding = New Padding(4, 3, 4, 3)
        tpPersonalizado.Size = New Size(947, 92)
        tpPersonalizado.TabIndex = 11
        tpPersonalizado.Text = "Personalizado"
        ' tpMecanica
        tpMecanica.BackColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        tpMecanica.Location = New Point(4, 22)
        tpMecanica.Margin = New Padding(4, 3, 4, 3)
        tpMecanica.Name = "tpMecanica"
        tpMecanica.Padding = New Padding(4, 3, 4, 3)
        tpMecanica.Size = New Size(947, 92)
        tpMecanica.TabIndex = 14
        tpMecanica.Text = "Mecanica"
        ' lbUsuario
        lbUsuario.AutoSize = True
        lbUsuario.Font = New Font("Microsoft Sans Serif", 6.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbUsuario.ForeColor = Color.Red
        lbUsuario.Location = New Point(56, 6)
        lbUsuario.Margin = New Padding(4, 0, 4, 0)
        lbUsuario.Name = "lbUsuario"
        lbUsuario.Size = New Size(0, 12)
        lbUsuario.TabIndex = 47
        ' Label7
        Label7.AutoSize = True
        Label7.Font = New Font("Microsoft Sans Serif", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label7.Location = New Point(5, 6)
        Label7.Margin = New Padding(4, 0, 4, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(40, 12)
        Label7.TabIndex = 48
        Label7.Text = "Usuario:"
        ' udEjercicio
        udEjercicio.BorderStyle = BorderStyle.None
        udEjercicio.Font = New Font("Microsoft Sans Serif", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        udEjercicio.Location = New Point(891, 7)
        udEjercicio.Margin = New Padding(4, 3, 4, 3)
        udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        udEjercicio.Name = "udEjercicio"
        udEjercicio.Size = New Size(63, 14)
        udEjercicio.TabIndex = 5
        udEjercicio.TextAlign = HorizontalAlignment.Center
        udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        ' bgwNotificaciones
        bgwNotificaciones.WorkerSupportsCancellation = True
        ' bgwInventario
        bgwInventario.WorkerReportsProgress = True
        ' FileSystemWatcher1
        FileSystemWatcher1.EnableRaisingEvents = True
        FileSystemWatcher1.SynchronizingObject = Me
        ' btnProgramaciones
        btnProgramaciones.Location = New Point(12, 69)
        btnProgramaciones.Margin = New Padding(4, 3, 4, 3)
        btnProgramaciones.Name = "btnProgramaciones"
        btnProgramaciones.Size = New Size(120, 25)
        btnProgramaciones.TabIndex = 51
        btnProgramaciones.Text = "programaciones"
        btnProgramaciones.UseVisualStyleBackColor = True
        btnProgramaciones.Visible = False
        ' tm500
        tm500.Interval = 500
        ' pbNorvanex
        pbNorvanex.Image = My.Resources.Resources.valdenor_asesoria_logo
        pbNorvanex.Location = New Point(1160, 692)
        pbNorvanex.Margin = New Padding(4, 3, 4, 3)
        pbNorvanex.Name = "pbNorvanex"
        pbNorvanex.Size = New Size(223, 107)
        pbNorvanex.SizeMode = PictureBoxSizeMode.StretchImage
        pbNorvanex.TabIndex = 48
        pbNorvanex.TabStop = False
        ' sfdPdf
        sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        sfdPdf.Title = "Guardar Pdf"
        ' frmPrincipal
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(1396, 813)
        Controls.Add(btnProgramaciones)
        Controls.Add(pnActualizacion)
        Controls.Add(pn1)
        Controls.Add(GB4)
        Controls.Add(pbNorvanex)
        Controls.Add(ToolStrip1)
        Controls.Add(MenuStrip1)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Margin = New Padding(4, 3, 4, 3)
        Name = "frmPrincipal"
        StartPosition = FormStartPosition.CenterScreen
        WindowState = FormWindowState.Maximized
        GB4.ResumeLayout(False)
        CType(udAntelacionNotificaciones, ComponentModel.ISupportInitialize).EndInit()
        pnActualizacion.ResumeLayout(False)
        pnEjecutaActualizacion.ResumeLayout(False)
        CType(pbDescarga, ComponentModel.ISupportInitialize).EndInit()
        pnDescargaActualizacion.ResumeLayout(False)
        GB1.ResumeLayout(False)
        GB1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        pn1.ResumeLayout(False)
        pn1.PerformLayout()
        tcControles.ResumeLayout(False)
        CType(udEjercicio, ComponentModel.ISupportInitialize).EndInit()
        CType(FileSystemWatcher1, ComponentModel.ISupportInitialize).EndInit()
        CType(pbNorvanex, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
