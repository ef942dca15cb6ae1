Partial Class frmEditarReserva
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.gbCapacidad = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.udHuespedes = New System.Windows.Forms.NumericUpDown()
        Me.gbTipo = New System.Windows.Forms.GroupBox()
        Me.txtTipo = New System.Windows.Forms.ComboBox()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.gbHuespedes = New System.Windows.Forms.GroupBox()
        Me.btnEliminarHuesped = New System.Windows.Forms.Button()
        Me.btnAñadirHuesped = New System.Windows.Forms.Button()
        Me.btnModificarHuesped = New System.Windows.Forms.Button()
        Me.lvHuespedes = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtDepositoCargo = New System.Windows.Forms.TextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnFacturar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnParteViajeros = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnEnviarPrechekin = New System.Windows.Forms.ToolStripButton()
        Me.btnBloquear = New System.Windows.Forms.ToolStripButton()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.gbSituacion = New System.Windows.Forms.GroupBox()
        Me.lbCheckOut = New System.Windows.Forms.Label()
        Me.lbCheckin = New System.Windows.Forms.Label()
        Me.chCheckOut = New System.Windows.Forms.CheckBox()
        Me.chCheckIn = New System.Windows.Forms.CheckBox()
        Me.lbIdFactura = New System.Windows.Forms.Label()
        Me.cbFacturado = New System.Windows.Forms.CheckBox()
        Me.lbid = New System.Windows.Forms.Label()
        Me.pnCargos = New System.Windows.Forms.GroupBox()
        Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
        Me.btnBuscarPartida = New System.Windows.Forms.Button()
        Me.lbtipoIvaPartida = New System.Windows.Forms.Label()
        Me.btnCancelarPartida = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbAccionCargos = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtIvaPartida = New System.Windows.Forms.ComboBox()
        Me.txtTotalPartida = New System.Windows.Forms.TextBox()
        Me.txtDtoPartida = New System.Windows.Forms.TextBox()
        Me.txtPrecioPartida = New System.Windows.Forms.TextBox()
        Me.txtReferenciaPartida = New System.Windows.Forms.TextBox()
        Me.txtCantidadPartida = New System.Windows.Forms.TextBox()
        Me.txtConceptoPartida = New System.Windows.Forms.TextBox()
        Me.lvTotalesCargos = New System.Windows.Forms.ListView()
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnEliminarPartida = New System.Windows.Forms.Button()
        Me.btnModificarPartida = New System.Windows.Forms.Button()
        Me.lvListadoCargos = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAñadirPartida = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbTotalCobrar = New System.Windows.Forms.Label()
        Me.lbtotalCargos = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.gbOtras = New System.Windows.Forms.GroupBox()
        Me.txtOtras = New System.Windows.Forms.TextBox()
        Me.gbRegimen = New System.Windows.Forms.GroupBox()
        Me.rbRegimenPc = New System.Windows.Forms.RadioButton()
        Me.rbRegimenMp = New System.Windows.Forms.RadioButton()
        Me.rbRegimenSA = New System.Windows.Forms.RadioButton()
        Me.rbRegimenAd = New System.Windows.Forms.RadioButton()
        Me.gbCliente = New System.Windows.Forms.GroupBox()
        Me.txtCliente = New System.Windows.Forms.Label()
        Me.txtFormaPago = New System.Windows.Forms.ComboBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbApellido2Cliente = New System.Windows.Forms.Label()
        Me.lbNombreCliente = New System.Windows.Forms.Label()
        Me.lbApellido1Cliente = New System.Windows.Forms.Label()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtCifCliente = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudNumeroNoches = New System.Windows.Forms.NumericUpDown()
        Me.dtpFechaSalida = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpFechaEntrada = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbHabitacion = New System.Windows.Forms.GroupBox()
        Me.lbIdHabitacion = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnBuscarHabitacion = New System.Windows.Forms.Button()
        Me.txtHabitacion = New System.Windows.Forms.TextBox()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbNumeroContrato = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.bgwClientes = New System.ComponentModel.BackgroundWorker()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lbTitular = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtMediador = New System.Windows.Forms.ComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tmNunNoches = New System.Windows.Forms.Timer(Me.components)
        Me.tmHuespedes = New System.Windows.Forms.Timer(Me.components)
        Me.tmReferenciaCargo = New System.Windows.Forms.Timer(Me.components)
        Me.gbCapacidad.SuspendLayout()
        CType(Me.udHuespedes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTipo.SuspendLayout()
        Me.gbHuespedes.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gbSituacion.SuspendLayout()
        Me.pnCargos.SuspendLayout()
        Me.pnEditarPartida.SuspendLayout()
        Me.gbOtras.SuspendLayout()
        Me.gbRegimen.SuspendLayout()
        Me.gbCliente.SuspendLayout()
        CType(Me.nudNumeroNoches, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbHabitacion.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbCapacidad
        '
        Me.gbCapacidad.Controls.Add(Me.Label6)
        Me.gbCapacidad.Controls.Add(Me.udHuespedes)
        Me.gbCapacidad.Location = New System.Drawing.Point(185, 96)
        Me.gbCapacidad.Name = "gbCapacidad"
        Me.gbCapacidad.Size = New System.Drawing.Size(146, 45)
        Me.gbCapacidad.TabIndex = 82
        Me.gbCapacidad.TabStop = False
        Me.gbCapacidad.Text = "Huespedes"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(66, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Huespedes"
        '
        'udHuespedes
        '
        Me.udHuespedes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udHuespedes.Location = New System.Drawing.Point(6, 16)
        Me.udHuespedes.Name = "udHuespedes"
        Me.udHuespedes.Size = New System.Drawing.Size(54, 21)
        Me.udHuespedes.TabIndex = 3
        Me.udHuespedes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gbTipo
        '
        Me.gbTipo.Controls.Add(Me.txtTipo)
        Me.gbTipo.Location = New System.Drawing.Point(10, 96)
        Me.gbTipo.Name = "gbTipo"
        Me.gbTipo.Size = New System.Drawing.Size(169, 46)
        Me.gbTipo.TabIndex = 81
        Me.gbTipo.TabStop = False
        Me.gbTipo.Text = "Tipo/situacion"
        '
        'txtTipo
        '
        Me.txtTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo.FormattingEnabled = True
        Me.txtTipo.Location = New System.Drawing.Point(6, 19)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(155, 21)
        Me.txtTipo.TabIndex = 0
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(6, 586)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(68, 17)
        Me.chBloqueo.TabIndex = 72
        Me.chBloqueo.Text = "Bloqueo "
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'gbHuespedes
        '
        Me.gbHuespedes.Controls.Add(Me.btnEliminarHuesped)
        Me.gbHuespedes.Controls.Add(Me.btnAñadirHuesped)
        Me.gbHuespedes.Controls.Add(Me.btnModificarHuesped)
        Me.gbHuespedes.Controls.Add(Me.lvHuespedes)
        Me.gbHuespedes.Location = New System.Drawing.Point(7, 263)
        Me.gbHuespedes.Name = "gbHuespedes"
        Me.gbHuespedes.Size = New System.Drawing.Size(510, 252)
        Me.gbHuespedes.TabIndex = 80
        Me.gbHuespedes.TabStop = False
        Me.gbHuespedes.Text = "Huespedes"
        '
        'btnEliminarHuesped
        '
        Me.btnEliminarHuesped.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarHuesped.Image = Global.ElreLix.My.Resources.Resources.dialog_close_21
        Me.btnEliminarHuesped.Location = New System.Drawing.Point(438, 8)
        Me.btnEliminarHuesped.Name = "btnEliminarHuesped"
        Me.btnEliminarHuesped.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarHuesped.TabIndex = 51
        Me.btnEliminarHuesped.UseVisualStyleBackColor = False
        '
        'btnAñadirHuesped
        '
        Me.btnAñadirHuesped.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirHuesped.Image = Global.ElreLix.My.Resources.Resources.list_add_5
        Me.btnAñadirHuesped.Location = New System.Drawing.Point(482, 8)
        Me.btnAñadirHuesped.Name = "btnAñadirHuesped"
        Me.btnAñadirHuesped.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirHuesped.TabIndex = 49
        Me.btnAñadirHuesped.UseVisualStyleBackColor = False
        '
        'btnModificarHuesped
        '
        Me.btnModificarHuesped.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarHuesped.Image = Global.ElreLix.My.Resources.Resources.system_quick_restart
        Me.btnModificarHuesped.Location = New System.Drawing.Point(460, 8)
        Me.btnModificarHuesped.Name = "btnModificarHuesped"
        Me.btnModificarHuesped.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarHuesped.TabIndex = 50
        Me.btnModificarHuesped.UseVisualStyleBackColor = False
        '
        'lvHuespedes
        '
        Me.lvHuespedes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader9, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader20, Me.ColumnHeader19, Me.ColumnHeader14, Me.ColumnHeader13, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18})
        Me.lvHuespedes.FullRowSelect = True
        Me.lvHuespedes.GridLines = True
        Me.lvHuespedes.HideSelection = False
        Me.lvHuespedes.Location = New System.Drawing.Point(8, 33)
        Me.lvHuespedes.Name = "lvHuespedes"
        Me.lvHuespedes.Size = New System.Drawing.Size(496, 213)
        Me.lvHuespedes.TabIndex = 48
        Me.lvHuespedes.UseCompatibleStateImageBehavior = False
        Me.lvHuespedes.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "id"
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "idHuesped"
        Me.ColumnHeader9.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "N.I.F./C.I.F.:"
        Me.ColumnHeader7.Width = 90
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Nombre huesped"
        Me.ColumnHeader8.Width = 260
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Parentesco"
        Me.ColumnHeader20.Width = 80
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "T.C."
        Me.ColumnHeader19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader19.Width = 35
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Nombre"
        Me.ColumnHeader14.Width = 0
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Apellido 1"
        Me.ColumnHeader13.Width = 0
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Apellido 2"
        Me.ColumnHeader15.Width = 0
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "telefono"
        Me.ColumnHeader16.Width = 0
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "telefono2"
        Me.ColumnHeader17.Width = 0
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "email"
        Me.ColumnHeader18.Width = 0
        '
        'txtDepositoCargo
        '
        Me.txtDepositoCargo.Location = New System.Drawing.Point(457, 280)
        Me.txtDepositoCargo.Name = "txtDepositoCargo"
        Me.txtDepositoCargo.Size = New System.Drawing.Size(72, 20)
        Me.txtDepositoCargo.TabIndex = 76
        Me.txtDepositoCargo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnEliminar, Me.ToolStripSeparator1, Me.btnImprimir, Me.btnPdf, Me.ToolStripSeparator2, Me.btnFacturar, Me.ToolStripSeparator3, Me.btnParteViajeros, Me.ToolStripSeparator4, Me.btnEnviarPrechekin, Me.btnBloquear})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1087, 25)
        Me.ToolStrip1.TabIndex = 75
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = Global.ElreLix.My.Resources.Resources.edit_delete_2
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = Global.ElreLix.My.Resources.Resources.document_print_4
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.Visible = False
        '
        'btnPdf
        '
        Me.btnPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPdf.Image = Global.ElreLix.My.Resources.Resources.application_pdf_2
        Me.btnPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPdf.Name = "btnPdf"
        Me.btnPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnPdf.Text = "Exportar a Pdf"
        Me.btnPdf.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator2.Visible = False
        '
        'btnFacturar
        '
        Me.btnFacturar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFacturar.Image = Global.ElreLix.My.Resources.Resources.pasar_factura24
        Me.btnFacturar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFacturar.Name = "btnFacturar"
        Me.btnFacturar.Size = New System.Drawing.Size(23, 22)
        Me.btnFacturar.Text = "Facturar"
        Me.btnFacturar.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnParteViajeros
        '
        Me.btnParteViajeros.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnParteViajeros.Image = Global.ElreLix.My.Resources.Resources.edit_group_22
        Me.btnParteViajeros.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnParteViajeros.Name = "btnParteViajeros"
        Me.btnParteViajeros.Size = New System.Drawing.Size(23, 22)
        Me.btnParteViajeros.Text = "Imprimir parte de viajeros"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btnEnviarPrechekin
        '
        Me.btnEnviarPrechekin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarPrechekin.Image = Global.ElreLix.My.Resources.Resources.document_send
        Me.btnEnviarPrechekin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnviarPrechekin.Name = "btnEnviarPrechekin"
        Me.btnEnviarPrechekin.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarPrechekin.Text = "Enviar solicitud Prechekin"
        '
        'btnBloquear
        '
        Me.btnBloquear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnBloquear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnBloquear.Image = Global.ElreLix.My.Resources.Resources.document_encrypt
        Me.btnBloquear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBloquear.Name = "btnBloquear"
        Me.btnBloquear.Size = New System.Drawing.Size(23, 22)
        Me.btnBloquear.Text = "Bloquear"
        Me.btnBloquear.Visible = False
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(420, 582)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(95, 17)
        Me.lbDestino.TabIndex = 71
        Me.lbDestino.Visible = False
        '
        'gbSituacion
        '
        Me.gbSituacion.Controls.Add(Me.lbCheckOut)
        Me.gbSituacion.Controls.Add(Me.lbCheckin)
        Me.gbSituacion.Controls.Add(Me.chCheckOut)
        Me.gbSituacion.Controls.Add(Me.chCheckIn)
        Me.gbSituacion.Location = New System.Drawing.Point(6, 520)
        Me.gbSituacion.Name = "gbSituacion"
        Me.gbSituacion.Size = New System.Drawing.Size(512, 58)
        Me.gbSituacion.TabIndex = 74
        Me.gbSituacion.TabStop = False
        Me.gbSituacion.Text = "Situacion"
        '
        'lbCheckOut
        '
        Me.lbCheckOut.ForeColor = System.Drawing.Color.Blue
        Me.lbCheckOut.Location = New System.Drawing.Point(105, 37)
        Me.lbCheckOut.Name = "lbCheckOut"
        Me.lbCheckOut.Size = New System.Drawing.Size(389, 14)
        Me.lbCheckOut.TabIndex = 1
        '
        'lbCheckin
        '
        Me.lbCheckin.ForeColor = System.Drawing.Color.Blue
        Me.lbCheckin.Location = New System.Drawing.Point(105, 18)
        Me.lbCheckin.Name = "lbCheckin"
        Me.lbCheckin.Size = New System.Drawing.Size(389, 14)
        Me.lbCheckin.TabIndex = 1
        '
        'chCheckOut
        '
        Me.chCheckOut.AutoSize = True
        Me.chCheckOut.Enabled = False
        Me.chCheckOut.Location = New System.Drawing.Point(6, 36)
        Me.chCheckOut.Name = "chCheckOut"
        Me.chCheckOut.Size = New System.Drawing.Size(75, 17)
        Me.chCheckOut.TabIndex = 0
        Me.chCheckOut.Text = "Check-out"
        Me.chCheckOut.UseVisualStyleBackColor = True
        '
        'chCheckIn
        '
        Me.chCheckIn.AutoSize = True
        Me.chCheckIn.Location = New System.Drawing.Point(6, 17)
        Me.chCheckIn.Name = "chCheckIn"
        Me.chCheckIn.Size = New System.Drawing.Size(68, 17)
        Me.chCheckIn.TabIndex = 0
        Me.chCheckIn.Text = "Check-in"
        Me.chCheckIn.UseVisualStyleBackColor = True
        '
        'lbIdFactura
        '
        Me.lbIdFactura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdFactura.Location = New System.Drawing.Point(950, 580)
        Me.lbIdFactura.Name = "lbIdFactura"
        Me.lbIdFactura.Size = New System.Drawing.Size(32, 17)
        Me.lbIdFactura.TabIndex = 69
        Me.lbIdFactura.Visible = False
        '
        'cbFacturado
        '
        Me.cbFacturado.AutoSize = True
        Me.cbFacturado.BackColor = System.Drawing.Color.Honeydew
        Me.cbFacturado.ForeColor = System.Drawing.Color.Red
        Me.cbFacturado.Location = New System.Drawing.Point(529, 551)
        Me.cbFacturado.Name = "cbFacturado"
        Me.cbFacturado.Size = New System.Drawing.Size(74, 17)
        Me.cbFacturado.TabIndex = 77
        Me.cbFacturado.Text = "Facturado"
        Me.cbFacturado.UseVisualStyleBackColor = False
        Me.cbFacturado.Visible = False
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(770, 588)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(32, 17)
        Me.lbid.TabIndex = 70
        Me.lbid.Visible = False
        '
        'pnCargos
        '
        Me.pnCargos.Controls.Add(Me.pnEditarPartida)
        Me.pnCargos.Controls.Add(Me.lvTotalesCargos)
        Me.pnCargos.Controls.Add(Me.btnEliminarPartida)
        Me.pnCargos.Controls.Add(Me.btnModificarPartida)
        Me.pnCargos.Controls.Add(Me.lvListadoCargos)
        Me.pnCargos.Controls.Add(Me.btnAñadirPartida)
        Me.pnCargos.Controls.Add(Me.txtDepositoCargo)
        Me.pnCargos.Controls.Add(Me.Label12)
        Me.pnCargos.Controls.Add(Me.Label14)
        Me.pnCargos.Controls.Add(Me.Label11)
        Me.pnCargos.Controls.Add(Me.lbTotalCobrar)
        Me.pnCargos.Controls.Add(Me.lbtotalCargos)
        Me.pnCargos.Location = New System.Drawing.Point(4, 191)
        Me.pnCargos.Name = "pnCargos"
        Me.pnCargos.Size = New System.Drawing.Size(552, 339)
        Me.pnCargos.TabIndex = 67
        Me.pnCargos.TabStop = False
        Me.pnCargos.Text = "Cargos"
        '
        'pnEditarPartida
        '
        Me.pnEditarPartida.Controls.Add(Me.btnBuscarPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbtipoIvaPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnCancelarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarPartida.Controls.Add(Me.Label7)
        Me.pnEditarPartida.Controls.Add(Me.lbAccionCargos)
        Me.pnEditarPartida.Controls.Add(Me.Label8)
        Me.pnEditarPartida.Controls.Add(Me.Label17)
        Me.pnEditarPartida.Controls.Add(Me.Label19)
        Me.pnEditarPartida.Controls.Add(Me.Label20)
        Me.pnEditarPartida.Controls.Add(Me.Label21)
        Me.pnEditarPartida.Controls.Add(Me.Label22)
        Me.pnEditarPartida.Controls.Add(Me.txtIvaPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtTotalPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtDtoPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtPrecioPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtReferenciaPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtCantidadPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtConceptoPartida)
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 78)
        Me.pnEditarPartida.Name = "pnEditarPartida"
        Me.pnEditarPartida.Size = New System.Drawing.Size(552, 55)
        Me.pnEditarPartida.TabIndex = 54
        Me.pnEditarPartida.TabStop = False
        Me.pnEditarPartida.Visible = False
        '
        'btnBuscarPartida
        '
        Me.btnBuscarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPartida.Image = Global.ElreLix.My.Resources.Resources.edit_find_51
        Me.btnBuscarPartida.Location = New System.Drawing.Point(230, 29)
        Me.btnBuscarPartida.Name = "btnBuscarPartida"
        Me.btnBuscarPartida.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarPartida.TabIndex = 19
        Me.btnBuscarPartida.UseVisualStyleBackColor = False
        '
        'lbtipoIvaPartida
        '
        Me.lbtipoIvaPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIvaPartida.Location = New System.Drawing.Point(427, 1)
        Me.lbtipoIvaPartida.Name = "lbtipoIvaPartida"
        Me.lbtipoIvaPartida.Size = New System.Drawing.Size(69, 13)
        Me.lbtipoIvaPartida.TabIndex = 17
        Me.lbtipoIvaPartida.Visible = False
        '
        'btnCancelarPartida
        '
        Me.btnCancelarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPartida.Image = Global.ElreLix.My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPartida.Location = New System.Drawing.Point(526, 28)
        Me.btnCancelarPartida.Name = "btnCancelarPartida"
        Me.btnCancelarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarPartida.TabIndex = 16
        Me.btnCancelarPartida.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = Global.ElreLix.My.Resources.Resources.dialog_accept1
        Me.btnAceptarPartida.Location = New System.Drawing.Point(503, 28)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarPartida.TabIndex = 15
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(451, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "IVA:"
        '
        'lbAccionCargos
        '
        Me.lbAccionCargos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAccionCargos.Location = New System.Drawing.Point(95, 4)
        Me.lbAccionCargos.Name = "lbAccionCargos"
        Me.lbAccionCargos.Size = New System.Drawing.Size(95, 17)
        Me.lbAccionCargos.TabIndex = 33
        Me.lbAccionCargos.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(387, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Total:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(350, 14)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(27, 13)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Dto:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(288, 14)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 13)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Precio:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 11)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(27, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Ref."
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(248, 14)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(32, 13)
        Me.Label21.TabIndex = 10
        Me.Label21.Text = "Cant."
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(50, 13)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(56, 13)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "Concepto:"
        '
        'txtIvaPartida
        '
        Me.txtIvaPartida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIvaPartida.FormattingEnabled = True
        Me.txtIvaPartida.Location = New System.Drawing.Point(456, 29)
        Me.txtIvaPartida.Name = "txtIvaPartida"
        Me.txtIvaPartida.Size = New System.Drawing.Size(45, 21)
        Me.txtIvaPartida.TabIndex = 13
        '
        'txtTotalPartida
        '
        Me.txtTotalPartida.Location = New System.Drawing.Point(390, 30)
        Me.txtTotalPartida.Name = "txtTotalPartida"
        Me.txtTotalPartida.ReadOnly = True
        Me.txtTotalPartida.Size = New System.Drawing.Size(63, 20)
        Me.txtTotalPartida.TabIndex = 12
        Me.txtTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDtoPartida
        '
        Me.txtDtoPartida.Location = New System.Drawing.Point(353, 30)
        Me.txtDtoPartida.Name = "txtDtoPartida"
        Me.txtDtoPartida.Size = New System.Drawing.Size(34, 20)
        Me.txtDtoPartida.TabIndex = 11
        Me.txtDtoPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioPartida
        '
        Me.txtPrecioPartida.Location = New System.Drawing.Point(291, 30)
        Me.txtPrecioPartida.Name = "txtPrecioPartida"
        Me.txtPrecioPartida.Size = New System.Drawing.Size(59, 20)
        Me.txtPrecioPartida.TabIndex = 9
        Me.txtPrecioPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReferenciaPartida
        '
        Me.txtReferenciaPartida.Location = New System.Drawing.Point(6, 29)
        Me.txtReferenciaPartida.Name = "txtReferenciaPartida"
        Me.txtReferenciaPartida.Size = New System.Drawing.Size(45, 20)
        Me.txtReferenciaPartida.TabIndex = 6
        '
        'txtCantidadPartida
        '
        Me.txtCantidadPartida.Location = New System.Drawing.Point(251, 30)
        Me.txtCantidadPartida.Name = "txtCantidadPartida"
        Me.txtCantidadPartida.Size = New System.Drawing.Size(37, 20)
        Me.txtCantidadPartida.TabIndex = 8
        Me.txtCantidadPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConceptoPartida
        '
        Me.txtConceptoPartida.Location = New System.Drawing.Point(53, 29)
        Me.txtConceptoPartida.Name = "txtConceptoPartida"
        Me.txtConceptoPartida.Size = New System.Drawing.Size(182, 20)
        Me.txtConceptoPartida.TabIndex = 7
        '
        'lvTotalesCargos
        '
        Me.lvTotalesCargos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvTotalesCargos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader29})
        Me.lvTotalesCargos.FullRowSelect = True
        Me.lvTotalesCargos.GridLines = True
        Me.lvTotalesCargos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTotalesCargos.HideSelection = False
        Me.lvTotalesCargos.Location = New System.Drawing.Point(254, 176)
        Me.lvTotalesCargos.Name = "lvTotalesCargos"
        Me.lvTotalesCargos.Size = New System.Drawing.Size(290, 76)
        Me.lvTotalesCargos.TabIndex = 56
        Me.lvTotalesCargos.UseCompatibleStateImageBehavior = False
        Me.lvTotalesCargos.View = System.Windows.Forms.View.Details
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
        Me.ColumnHeader22.Width = 85
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "%"
        Me.ColumnHeader23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader23.Width = 45
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "IVA"
        Me.ColumnHeader24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader24.Width = 70
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Total"
        Me.ColumnHeader29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader29.Width = 80
        '
        'btnEliminarPartida
        '
        Me.btnEliminarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPartida.Image = Global.ElreLix.My.Resources.Resources.dialog_close_21
        Me.btnEliminarPartida.Location = New System.Drawing.Point(474, 11)
        Me.btnEliminarPartida.Name = "btnEliminarPartida"
        Me.btnEliminarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarPartida.TabIndex = 53
        Me.btnEliminarPartida.UseVisualStyleBackColor = False
        '
        'btnModificarPartida
        '
        Me.btnModificarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPartida.Image = Global.ElreLix.My.Resources.Resources.system_quick_restart
        Me.btnModificarPartida.Location = New System.Drawing.Point(497, 11)
        Me.btnModificarPartida.Name = "btnModificarPartida"
        Me.btnModificarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarPartida.TabIndex = 52
        Me.btnModificarPartida.UseVisualStyleBackColor = False
        '
        'lvListadoCargos
        '
        Me.lvListadoCargos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader10, Me.ColumnHeader5, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lvListadoCargos.FullRowSelect = True
        Me.lvListadoCargos.GridLines = True
        Me.lvListadoCargos.HideSelection = False
        Me.lvListadoCargos.Location = New System.Drawing.Point(6, 40)
        Me.lvListadoCargos.Name = "lvListadoCargos"
        Me.lvListadoCargos.Size = New System.Drawing.Size(538, 135)
        Me.lvListadoCargos.TabIndex = 48
        Me.lvListadoCargos.UseCompatibleStateImageBehavior = False
        Me.lvListadoCargos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Concepto"
        Me.ColumnHeader2.Width = 250
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Cantidad"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 45
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Precio"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Dto"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 40
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Total"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 70
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "IVA"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader11.Width = 50
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "fuente"
        Me.ColumnHeader12.Width = 0
        '
        'btnAñadirPartida
        '
        Me.btnAñadirPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirPartida.Image = Global.ElreLix.My.Resources.Resources.list_add_5
        Me.btnAñadirPartida.Location = New System.Drawing.Point(520, 11)
        Me.btnAñadirPartida.Name = "btnAñadirPartida"
        Me.btnAñadirPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirPartida.TabIndex = 79
        Me.btnAñadirPartida.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(380, 283)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Deposito:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(288, 306)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(158, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Total  a cobrar:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(382, 261)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Total:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbTotalCobrar
        '
        Me.lbTotalCobrar.Location = New System.Drawing.Point(463, 306)
        Me.lbTotalCobrar.Name = "lbTotalCobrar"
        Me.lbTotalCobrar.Size = New System.Drawing.Size(66, 13)
        Me.lbTotalCobrar.TabIndex = 0
        Me.lbTotalCobrar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbtotalCargos
        '
        Me.lbtotalCargos.Location = New System.Drawing.Point(465, 261)
        Me.lbtotalCargos.Name = "lbtotalCargos"
        Me.lbtotalCargos.Size = New System.Drawing.Size(66, 13)
        Me.lbtotalCargos.TabIndex = 0
        Me.lbtotalCargos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Blue
        Me.Panel2.Location = New System.Drawing.Point(11, 93)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(505, 2)
        Me.Panel2.TabIndex = 64
        '
        'gbOtras
        '
        Me.gbOtras.Controls.Add(Me.txtOtras)
        Me.gbOtras.Location = New System.Drawing.Point(7, 145)
        Me.gbOtras.Name = "gbOtras"
        Me.gbOtras.Size = New System.Drawing.Size(324, 79)
        Me.gbOtras.TabIndex = 66
        Me.gbOtras.TabStop = False
        Me.gbOtras.Text = "Otras"
        '
        'txtOtras
        '
        Me.txtOtras.Location = New System.Drawing.Point(6, 16)
        Me.txtOtras.Multiline = True
        Me.txtOtras.Name = "txtOtras"
        Me.txtOtras.Size = New System.Drawing.Size(312, 57)
        Me.txtOtras.TabIndex = 0
        '
        'gbRegimen
        '
        Me.gbRegimen.Controls.Add(Me.rbRegimenPc)
        Me.gbRegimen.Controls.Add(Me.rbRegimenMp)
        Me.gbRegimen.Controls.Add(Me.rbRegimenSA)
        Me.gbRegimen.Controls.Add(Me.rbRegimenAd)
        Me.gbRegimen.Location = New System.Drawing.Point(335, 96)
        Me.gbRegimen.Name = "gbRegimen"
        Me.gbRegimen.Size = New System.Drawing.Size(182, 128)
        Me.gbRegimen.TabIndex = 65
        Me.gbRegimen.TabStop = False
        Me.gbRegimen.Text = "Regimen"
        '
        'rbRegimenPc
        '
        Me.rbRegimenPc.AutoSize = True
        Me.rbRegimenPc.Location = New System.Drawing.Point(6, 88)
        Me.rbRegimenPc.Name = "rbRegimenPc"
        Me.rbRegimenPc.Size = New System.Drawing.Size(133, 17)
        Me.rbRegimenPc.TabIndex = 2
        Me.rbRegimenPc.Text = "(PC) Pension Completa"
        Me.rbRegimenPc.UseVisualStyleBackColor = True
        '
        'rbRegimenMp
        '
        Me.rbRegimenMp.AutoSize = True
        Me.rbRegimenMp.Location = New System.Drawing.Point(6, 65)
        Me.rbRegimenMp.Name = "rbRegimenMp"
        Me.rbRegimenMp.Size = New System.Drawing.Size(120, 17)
        Me.rbRegimenMp.TabIndex = 1
        Me.rbRegimenMp.Text = "(MP) Media Pensión"
        Me.rbRegimenMp.UseVisualStyleBackColor = True
        '
        'rbRegimenSA
        '
        Me.rbRegimenSA.AutoSize = True
        Me.rbRegimenSA.Checked = True
        Me.rbRegimenSA.Location = New System.Drawing.Point(6, 19)
        Me.rbRegimenSA.Name = "rbRegimenSA"
        Me.rbRegimenSA.Size = New System.Drawing.Size(128, 17)
        Me.rbRegimenSA.TabIndex = 0
        Me.rbRegimenSA.TabStop = True
        Me.rbRegimenSA.Text = "(SA) Solo alojamiento "
        Me.rbRegimenSA.UseVisualStyleBackColor = True
        '
        'rbRegimenAd
        '
        Me.rbRegimenAd.AutoSize = True
        Me.rbRegimenAd.Location = New System.Drawing.Point(6, 42)
        Me.rbRegimenAd.Name = "rbRegimenAd"
        Me.rbRegimenAd.Size = New System.Drawing.Size(160, 17)
        Me.rbRegimenAd.TabIndex = 0
        Me.rbRegimenAd.Text = "(AD) Alojamiento y desayuno"
        Me.rbRegimenAd.UseVisualStyleBackColor = True
        '
        'gbCliente
        '
        Me.gbCliente.Controls.Add(Me.txtCliente)
        Me.gbCliente.Controls.Add(Me.txtFormaPago)
        Me.gbCliente.Controls.Add(Me.txtEmail)
        Me.gbCliente.Controls.Add(Me.Label13)
        Me.gbCliente.Controls.Add(Me.Label24)
        Me.gbCliente.Controls.Add(Me.txtTelefono)
        Me.gbCliente.Controls.Add(Me.Label23)
        Me.gbCliente.Controls.Add(Me.lbApellido2Cliente)
        Me.gbCliente.Controls.Add(Me.lbNombreCliente)
        Me.gbCliente.Controls.Add(Me.lbApellido1Cliente)
        Me.gbCliente.Controls.Add(Me.lbidcliente)
        Me.gbCliente.Controls.Add(Me.Panel1)
        Me.gbCliente.Controls.Add(Me.btnBuscarCliente)
        Me.gbCliente.Controls.Add(Me.txtCifCliente)
        Me.gbCliente.Controls.Add(Me.Label5)
        Me.gbCliente.Controls.Add(Me.Label4)
        Me.gbCliente.Location = New System.Drawing.Point(4, 47)
        Me.gbCliente.Name = "gbCliente"
        Me.gbCliente.Size = New System.Drawing.Size(552, 105)
        Me.gbCliente.TabIndex = 0
        Me.gbCliente.TabStop = False
        Me.gbCliente.Text = "Titular del contrato"
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Control
        Me.txtCliente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCliente.Location = New System.Drawing.Point(121, 32)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(425, 20)
        Me.txtCliente.TabIndex = 40
        Me.txtCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFormaPago
        '
        Me.txtFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtFormaPago.FormattingEnabled = True
        Me.txtFormaPago.Items.AddRange(New Object() {"Efectivo", "Tarjeta de crédito", "Plataforma de pago", "Transferencia", "Pago por movil", "Tarjeta regalo", "Pago en destino", "Otros medios de pago"})
        Me.txtFormaPago.Location = New System.Drawing.Point(376, 77)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(170, 21)
        Me.txtFormaPago.TabIndex = 39
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(112, 77)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(258, 20)
        Me.txtEmail.TabIndex = 36
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(373, 61)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Forma de pago"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(112, 61)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, 13)
        Me.Label24.TabIndex = 37
        Me.Label24.Text = "Email:"
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(9, 77)
        Me.txtTelefono.MaxLength = 15
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(97, 20)
        Me.txtTelefono.TabIndex = 34
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 61)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(52, 13)
        Me.Label23.TabIndex = 35
        Me.Label23.Text = "Telefono:"
        '
        'lbApellido2Cliente
        '
        Me.lbApellido2Cliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbApellido2Cliente.Location = New System.Drawing.Point(426, 14)
        Me.lbApellido2Cliente.Name = "lbApellido2Cliente"
        Me.lbApellido2Cliente.Size = New System.Drawing.Size(120, 15)
        Me.lbApellido2Cliente.TabIndex = 2
        Me.lbApellido2Cliente.Visible = False
        '
        'lbNombreCliente
        '
        Me.lbNombreCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNombreCliente.Location = New System.Drawing.Point(164, 14)
        Me.lbNombreCliente.Name = "lbNombreCliente"
        Me.lbNombreCliente.Size = New System.Drawing.Size(130, 15)
        Me.lbNombreCliente.TabIndex = 2
        Me.lbNombreCliente.Visible = False
        '
        'lbApellido1Cliente
        '
        Me.lbApellido1Cliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbApellido1Cliente.Location = New System.Drawing.Point(295, 14)
        Me.lbApellido1Cliente.Name = "lbApellido1Cliente"
        Me.lbApellido1Cliente.Size = New System.Drawing.Size(130, 15)
        Me.lbApellido1Cliente.TabIndex = 2
        Me.lbApellido1Cliente.Visible = False
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(85, 2)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(57, 15)
        Me.lbidcliente.TabIndex = 2
        Me.lbidcliente.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(9, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(537, 2)
        Me.Panel1.TabIndex = 32
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = Global.ElreLix.My.Resources.Resources.draw_freehand
        Me.btnBuscarCliente.Location = New System.Drawing.Point(95, 31)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 1
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'txtCifCliente
        '
        Me.txtCifCliente.Location = New System.Drawing.Point(9, 32)
        Me.txtCifCliente.Name = "txtCifCliente"
        Me.txtCifCliente.Size = New System.Drawing.Size(95, 20)
        Me.txtCifCliente.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(118, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Nombre:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "N.I.F./C.I.F.:"
        '
        'nudNumeroNoches
        '
        Me.nudNumeroNoches.Location = New System.Drawing.Point(417, 71)
        Me.nudNumeroNoches.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumeroNoches.Name = "nudNumeroNoches"
        Me.nudNumeroNoches.Size = New System.Drawing.Size(100, 20)
        Me.nudNumeroNoches.TabIndex = 63
        Me.nudNumeroNoches.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudNumeroNoches.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'dtpFechaSalida
        '
        Me.dtpFechaSalida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFechaSalida.Location = New System.Drawing.Point(214, 71)
        Me.dtpFechaSalida.Name = "dtpFechaSalida"
        Me.dtpFechaSalida.Size = New System.Drawing.Size(197, 20)
        Me.dtpFechaSalida.TabIndex = 62
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(417, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Nº de noches"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(214, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Fecha de salida:"
        '
        'dtpFechaEntrada
        '
        Me.dtpFechaEntrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFechaEntrada.Location = New System.Drawing.Point(11, 71)
        Me.dtpFechaEntrada.Name = "dtpFechaEntrada"
        Me.dtpFechaEntrada.Size = New System.Drawing.Size(197, 20)
        Me.dtpFechaEntrada.TabIndex = 57
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 61
        Me.Label1.Text = "Fecha de entrada:"
        '
        'gbHabitacion
        '
        Me.gbHabitacion.Controls.Add(Me.lbIdHabitacion)
        Me.gbHabitacion.Controls.Add(Me.Label9)
        Me.gbHabitacion.Controls.Add(Me.btnBuscarHabitacion)
        Me.gbHabitacion.Controls.Add(Me.txtHabitacion)
        Me.gbHabitacion.Location = New System.Drawing.Point(7, 224)
        Me.gbHabitacion.Name = "gbHabitacion"
        Me.gbHabitacion.Size = New System.Drawing.Size(510, 39)
        Me.gbHabitacion.TabIndex = 73
        Me.gbHabitacion.TabStop = False
        '
        'lbIdHabitacion
        '
        Me.lbIdHabitacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdHabitacion.Location = New System.Drawing.Point(403, 1)
        Me.lbIdHabitacion.Name = "lbIdHabitacion"
        Me.lbIdHabitacion.Size = New System.Drawing.Size(38, 13)
        Me.lbIdHabitacion.TabIndex = 32
        Me.lbIdHabitacion.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Habitación:"
        '
        'btnBuscarHabitacion
        '
        Me.btnBuscarHabitacion.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarHabitacion.Image = Global.ElreLix.My.Resources.Resources.edit_find_51
        Me.btnBuscarHabitacion.Location = New System.Drawing.Point(483, 11)
        Me.btnBuscarHabitacion.Name = "btnBuscarHabitacion"
        Me.btnBuscarHabitacion.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarHabitacion.TabIndex = 31
        Me.btnBuscarHabitacion.UseVisualStyleBackColor = False
        '
        'txtHabitacion
        '
        Me.txtHabitacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHabitacion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHabitacion.Location = New System.Drawing.Point(72, 13)
        Me.txtHabitacion.Name = "txtHabitacion"
        Me.txtHabitacion.Size = New System.Drawing.Size(432, 20)
        Me.txtHabitacion.TabIndex = 3
        '
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbNumeroContrato)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.txtFecha)
        Me.GroupBox1.Controls.Add(Me.lbejercicio)
        Me.GroupBox1.Controls.Add(Me.txtActividad)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(552, 43)
        Me.GroupBox1.TabIndex = 96
        Me.GroupBox1.TabStop = False
        '
        'lbNumeroContrato
        '
        Me.lbNumeroContrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumeroContrato.ForeColor = System.Drawing.Color.Blue
        Me.lbNumeroContrato.Location = New System.Drawing.Point(491, 16)
        Me.lbNumeroContrato.Name = "lbNumeroContrato"
        Me.lbNumeroContrato.Size = New System.Drawing.Size(55, 17)
        Me.lbNumeroContrato.TabIndex = 99
        Me.lbNumeroContrato.Text = "0"
        Me.lbNumeroContrato.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(350, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(40, 13)
        Me.Label26.TabIndex = 98
        Me.Label26.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(390, 13)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 97
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(424, 16)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 96
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(63, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(281, 21)
        Me.txtActividad.TabIndex = 95
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(54, 13)
        Me.Label16.TabIndex = 94
        Me.Label16.Text = "Actividad:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(464, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(27, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Ref:"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = Global.ElreLix.My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(1052, 580)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 68
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbTitular
        '
        Me.lbTitular.BackColor = System.Drawing.Color.Green
        Me.lbTitular.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitular.ForeColor = System.Drawing.Color.White
        Me.lbTitular.Location = New System.Drawing.Point(4, 30)
        Me.lbTitular.Name = "lbTitular"
        Me.lbTitular.Size = New System.Drawing.Size(1078, 18)
        Me.lbTitular.TabIndex = 97
        Me.lbTitular.Text = "Huesped"
        Me.lbTitular.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 165)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 56
        Me.Label10.Text = "Mediador:"
        '
        'txtMediador
        '
        Me.txtMediador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtMediador.FormattingEnabled = True
        Me.txtMediador.Location = New System.Drawing.Point(67, 161)
        Me.txtMediador.Name = "txtMediador"
        Me.txtMediador.Size = New System.Drawing.Size(489, 21)
        Me.txtMediador.TabIndex = 78
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Honeydew
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.pnCargos)
        Me.Panel3.Controls.Add(Me.gbCliente)
        Me.Panel3.Controls.Add(Me.txtMediador)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Location = New System.Drawing.Point(519, 49)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(563, 537)
        Me.Panel3.TabIndex = 98
        '
        'tmNunNoches
        '
        Me.tmNunNoches.Interval = 300
        '
        'tmHuespedes
        '
        Me.tmHuespedes.Interval = 300
        '
        'tmReferenciaCargo
        '
        Me.tmReferenciaCargo.Interval = 300
        '
        'frmEditarReserva
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1087, 611)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.cbFacturado)
        Me.Controls.Add(Me.gbSituacion)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lbTitular)
        Me.Controls.Add(Me.gbCapacidad)
        Me.Controls.Add(Me.gbTipo)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.gbHuespedes)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.lbIdFactura)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.gbOtras)
        Me.Controls.Add(Me.gbRegimen)
        Me.Controls.Add(Me.nudNumeroNoches)
        Me.Controls.Add(Me.dtpFechaSalida)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpFechaEntrada)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbHabitacion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarReserva"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reserva"
        Me.gbCapacidad.ResumeLayout(False)
        Me.gbCapacidad.PerformLayout()
        CType(Me.udHuespedes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTipo.ResumeLayout(False)
        Me.gbHuespedes.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gbSituacion.ResumeLayout(False)
        Me.gbSituacion.PerformLayout()
        Me.pnCargos.ResumeLayout(False)
        Me.pnCargos.PerformLayout()
        Me.pnEditarPartida.ResumeLayout(False)
        Me.pnEditarPartida.PerformLayout()
        Me.gbOtras.ResumeLayout(False)
        Me.gbOtras.PerformLayout()
        Me.gbRegimen.ResumeLayout(False)
        Me.gbRegimen.PerformLayout()
        Me.gbCliente.ResumeLayout(False)
        Me.gbCliente.PerformLayout()
        CType(Me.nudNumeroNoches, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbHabitacion.ResumeLayout(False)
        Me.gbHabitacion.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
