Partial Class frmEditarAlbaran
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Label2 = New Label()
        chBloqueo = New CheckBox()
        Label12 = New Label()
        gb3 = New GroupBox()
        pnCobros = New GroupBox()
        btnEliminarCobro = New Button()
        btnAñadirCobro = New Button()
        btnModificarCobro = New Button()
        pnEditarCobro = New GroupBox()
        txtFuenteCobro = New ComboBox()
        txtImporteCobro = New TextBox()
        txtFechaCobro = New TextBox()
        Label16 = New Label()
        lbidCobro = New Label()
        btnCancelarCobro = New Button()
        btnAceptarCobro = New Button()
        Label21 = New Label()
        Label22 = New Label()
        lvCobros = New ListView()
        ColumnHeader11 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader12 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader20 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader30 = CType(New ColumnHeader(), ColumnHeader)
        lbpte = New Label()
        Label23 = New Label()
        txtImportePendiente = New TextBox()
        txtTotalCobrado = New TextBox()
        pnEditarPartida = New GroupBox()
        lbTiempoBusquedaProducto = New Label()
        btnBuscarPartida = New Button()
        txtRetPartida = New ComboBox()
        txtIvaPartida = New ComboBox()
        txtTotalPartida = New TextBox()
        txtDtoPartida = New TextBox()
        txtSubTotalPartida = New TextBox()
        txtPrecioPartida = New TextBox()
        txtReferenciaPartida = New TextBox()
        txtCantidadPartida = New TextBox()
        txtConceptoPartida = New TextBox()
        lbTipoRetencionPartida = New Label()
        lbIdProducto = New Label()
        lbidpartida = New Label()
        lbtipoIvaPartida = New Label()
        btnCancelarPartida = New Button()
        btnAceptarPartida = New Button()
        Label11 = New Label()
        Label10 = New Label()
        Label9 = New Label()
        Label8 = New Label()
        Label7 = New Label()
        Label6 = New Label()
        Label14 = New Label()
        Label5 = New Label()
        Label4 = New Label()
        btnImportarPresupuesto = New Button()
        btnEliminarPartida = New Button()
        btnModificarPartida = New Button()
        btnAñadirPartida = New Button()
        lvTotales = New ListView()
        ColumnHeader21 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader22 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader23 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader24 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader25 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader26 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader27 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader28 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader29 = CType(New ColumnHeader(), ColumnHeader)
        txtTotalAlbaran = New TextBox()
        lvListado = New ListView()
        ColumnHeader1 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader3 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader4 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader5 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader6 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader7 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader8 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader9 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader10 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader2 = CType(New ColumnHeader(), ColumnHeader)
        gb1 = New GroupBox()
        txtActividad = New ComboBox()
        Label15 = New Label()
        txtFecha = New TextBox()
        lbidAlbaran = New Label()
        Label1 = New Label()
        Label3 = New Label()
        txtSerie = New TextBox()
        txtNumero = New TextBox()
        lbejercicio = New Label()
        ToolStrip1 = New ToolStrip()
        btnAñadir = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btmImprimir = New ToolStripButton()
        btnGuardarPdf = New ToolStripButton()
        btnExportarExcel = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        btnEnviarEmail = New ToolStripButton()
        chFacturado = New CheckBox()
        gb4 = New GroupBox()
        btnModificarEspecificaciones = New Button()
        txtEspecificaciones = New TextBox()
        pbFirma = New PictureBox()
        sfdPdf = New SaveFileDialog()
        txtCif = New TextBox()
        GroupBox4 = New GroupBox()
        lbidcliente = New Label()
        lbCif = New Label()
        lbPoblacion = New Label()
        lbdireccion = New Label()
        lbCliente = New Label()
        chRecargo = New CheckBox()
        gb2 = New GroupBox()
        Label13 = New Label()
        txtObra = New TextBox()
        txtNombreComercial = New ComboBox()
        btnBuscarCliente = New Button()
        tmBusqueda = New Timer(components)
        gbFirmaCliente = New GroupBox()
        BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        gb3.SuspendLayout()
        pnCobros.SuspendLayout()
        pnEditarCobro.SuspendLayout()
        pnEditarPartida.SuspendLayout()
        gb1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        gb4.SuspendLayout()
        CType(pbFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox4.SuspendLayout()
        gb2.SuspendLayout()
        gbFirmaCliente.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.Green
        Label2.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.White
        Label2.Location = New Point(3, 31)
        Label2.Name = "Label2"
        Label2.Size = New Size(824, 18)
        Label2.TabIndex = 62
        Label2.Text = "Albaran"
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' chBloqueo
        ' 
        chBloqueo.AutoSize = True
        chBloqueo.ForeColor = Color.Red
        chBloqueo.Location = New Point(9, 683)
        chBloqueo.Name = "chBloqueo"
        chBloqueo.Size = New Size(65, 17)
        chBloqueo.TabIndex = 61
        chBloqueo.Text = "Bloqueo"
        chBloqueo.UseVisualStyleBackColor = True
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label12.ForeColor = Color.Blue
        Label12.Location = New Point(415, 386)
        Label12.Name = "Label12"
        Label12.Size = New Size(245, 16)
        Label12.TabIndex = 60
        Label12.Text = "Total albaran...................................."
        ' 
        ' gb3
        ' 
        gb3.Controls.Add(pnCobros)
        gb3.Controls.Add(pnEditarPartida)
        gb3.Controls.Add(btnImportarPresupuesto)
        gb3.Controls.Add(btnEliminarPartida)
        gb3.Controls.Add(btnModificarPartida)
        gb3.Controls.Add(Label12)
        gb3.Controls.Add(btnAñadirPartida)
        gb3.Controls.Add(lvTotales)
        gb3.Controls.Add(txtTotalAlbaran)
        gb3.Controls.Add(lvListado)
        gb3.Location = New Point(6, 213)
        gb3.Name = "gb3"
        gb3.Size = New Size(822, 410)
        gb3.TabIndex = 56
        gb3.TabStop = False
        ' 
        ' pnCobros
        ' 
        pnCobros.Controls.Add(btnEliminarCobro)
        pnCobros.Controls.Add(btnAñadirCobro)
        pnCobros.Controls.Add(btnModificarCobro)
        pnCobros.Controls.Add(pnEditarCobro)
        pnCobros.Controls.Add(lvCobros)
        pnCobros.Controls.Add(lbpte)
        pnCobros.Controls.Add(Label23)
        pnCobros.Controls.Add(txtImportePendiente)
        pnCobros.Controls.Add(txtTotalCobrado)
        pnCobros.Location = New Point(6, 275)
        pnCobros.Name = "pnCobros"
        pnCobros.Size = New Size(405, 135)
        pnCobros.TabIndex = 63
        pnCobros.TabStop = False
        pnCobros.Text = "Cobros"
        ' 
        ' btnEliminarCobro
        ' 
        btnEliminarCobro.BackColor = SystemColors.Control
        btnEliminarCobro.Image = My.Resources.Resources.dialog_close_21
        btnEliminarCobro.Location = New Point(331, -1)
        btnEliminarCobro.Name = "btnEliminarCobro"
        btnEliminarCobro.Size = New Size(23, 23)
        btnEliminarCobro.TabIndex = 8
        btnEliminarCobro.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirCobro
        ' 
        btnAñadirCobro.BackColor = SystemColors.Control
        btnAñadirCobro.Image = My.Resources.Resources.list_add_5
        btnAñadirCobro.Location = New Point(377, -1)
        btnAñadirCobro.Name = "btnAñadirCobro"
        btnAñadirCobro.Size = New Size(23, 23)
        btnAñadirCobro.TabIndex = 6
        btnAñadirCobro.UseVisualStyleBackColor = False
        ' 
        ' btnModificarCobro
        ' 
        btnModificarCobro.BackColor = SystemColors.Control
        btnModificarCobro.Image = My.Resources.Resources.system_quick_restart
        btnModificarCobro.Location = New Point(355, -1)
        btnModificarCobro.Name = "btnModificarCobro"
        btnModificarCobro.Size = New Size(23, 23)
        btnModificarCobro.TabIndex = 7
        btnModificarCobro.UseVisualStyleBackColor = False
        ' 
        ' pnEditarCobro
        ' 
        pnEditarCobro.Controls.Add(txtFuenteCobro)
        pnEditarCobro.Controls.Add(txtImporteCobro)
        pnEditarCobro.Controls.Add(txtFechaCobro)
        pnEditarCobro.Controls.Add(Label16)
        pnEditarCobro.Controls.Add(lbidCobro)
        pnEditarCobro.Controls.Add(btnCancelarCobro)
        pnEditarCobro.Controls.Add(btnAceptarCobro)
        pnEditarCobro.Controls.Add(Label21)
        pnEditarCobro.Controls.Add(Label22)
        pnEditarCobro.Location = New Point(0, 18)
        pnEditarCobro.Name = "pnEditarCobro"
        pnEditarCobro.Size = New Size(405, 48)
        pnEditarCobro.TabIndex = 12
        pnEditarCobro.TabStop = False
        pnEditarCobro.Visible = False
        ' 
        ' txtFuenteCobro
        ' 
        txtFuenteCobro.FormattingEnabled = True
        txtFuenteCobro.Location = New Point(9, 23)
        txtFuenteCobro.Name = "txtFuenteCobro"
        txtFuenteCobro.Size = New Size(192, 21)
        txtFuenteCobro.TabIndex = 19
        txtFuenteCobro.Text = "CAJA"
        ' 
        ' txtImporteCobro
        ' 
        txtImporteCobro.Location = New Point(277, 24)
        txtImporteCobro.Name = "txtImporteCobro"
        txtImporteCobro.Size = New Size(70, 20)
        txtImporteCobro.TabIndex = 7
        txtImporteCobro.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtFechaCobro
        ' 
        txtFechaCobro.Location = New Point(204, 24)
        txtFechaCobro.Name = "txtFechaCobro"
        txtFechaCobro.Size = New Size(70, 20)
        txtFechaCobro.TabIndex = 6
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Location = New Point(6, 9)
        Label16.Name = "Label16"
        Label16.Size = New Size(84, 13)
        Label16.TabIndex = 18
        Label16.Text = "Forma de cobro:"
        ' 
        ' lbidCobro
        ' 
        lbidCobro.BorderStyle = BorderStyle.FixedSingle
        lbidCobro.Location = New Point(349, 9)
        lbidCobro.Name = "lbidCobro"
        lbidCobro.Size = New Size(30, 13)
        lbidCobro.TabIndex = 17
        lbidCobro.Visible = False
        ' 
        ' btnCancelarCobro
        ' 
        btnCancelarCobro.BackColor = SystemColors.Control
        btnCancelarCobro.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarCobro.Location = New Point(373, 22)
        btnCancelarCobro.Name = "btnCancelarCobro"
        btnCancelarCobro.Size = New Size(23, 23)
        btnCancelarCobro.TabIndex = 16
        btnCancelarCobro.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarCobro
        ' 
        btnAceptarCobro.BackColor = SystemColors.Control
        btnAceptarCobro.Image = My.Resources.Resources.dialog_accept1
        btnAceptarCobro.Location = New Point(350, 22)
        btnAceptarCobro.Name = "btnAceptarCobro"
        btnAceptarCobro.Size = New Size(23, 23)
        btnAceptarCobro.TabIndex = 15
        btnAceptarCobro.UseVisualStyleBackColor = False
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Location = New Point(277, 10)
        Label21.Name = "Label21"
        Label21.Size = New Size(45, 13)
        Label21.TabIndex = 10
        Label21.Text = "Importe:"
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Location = New Point(203, 10)
        Label22.Name = "Label22"
        Label22.Size = New Size(49, 13)
        Label22.TabIndex = 10
        Label22.Text = "F. cobro:"
        ' 
        ' lvCobros
        ' 
        lvCobros.BorderStyle = BorderStyle.None
        lvCobros.Columns.AddRange(New ColumnHeader() {ColumnHeader11, ColumnHeader12, ColumnHeader20, ColumnHeader30})
        lvCobros.FullRowSelect = True
        lvCobros.GridLines = True
        lvCobros.HeaderStyle = ColumnHeaderStyle.Nonclickable
        lvCobros.HideSelection = False
        lvCobros.Location = New Point(6, 22)
        lvCobros.Name = "lvCobros"
        lvCobros.Size = New Size(386, 72)
        lvCobros.TabIndex = 11
        lvCobros.UseCompatibleStateImageBehavior = False
        lvCobros.View = View.Details
        ' 
        ' ColumnHeader11
        ' 
        ColumnHeader11.Text = "id"
        ColumnHeader11.Width = 0
        ' 
        ' ColumnHeader12
        ' 
        ColumnHeader12.Text = "Forma"
        ColumnHeader12.Width = 210
        ' 
        ' ColumnHeader20
        ' 
        ColumnHeader20.Text = "Fecha"
        ColumnHeader20.Width = 90
        ' 
        ' ColumnHeader30
        ' 
        ColumnHeader30.Text = "Importe"
        ColumnHeader30.TextAlign = HorizontalAlignment.Right
        ColumnHeader30.Width = 80
        ' 
        ' lbpte
        ' 
        lbpte.BackColor = Color.Red
        lbpte.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbpte.ForeColor = Color.White
        lbpte.Location = New Point(6, 110)
        lbpte.Name = "lbpte"
        lbpte.Size = New Size(302, 20)
        lbpte.TabIndex = 10
        lbpte.Text = "Importe cobrado:"
        lbpte.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label23.Location = New Point(6, 96)
        Label23.Name = "Label23"
        Label23.Size = New Size(90, 13)
        Label23.TabIndex = 10
        Label23.Text = "Total cobrado:"
        ' 
        ' txtImportePendiente
        ' 
        txtImportePendiente.BorderStyle = BorderStyle.None
        txtImportePendiente.Enabled = False
        txtImportePendiente.Location = New Point(312, 114)
        txtImportePendiente.Name = "txtImportePendiente"
        txtImportePendiente.Size = New Size(79, 13)
        txtImportePendiente.TabIndex = 6
        txtImportePendiente.Text = "0,00"
        txtImportePendiente.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtTotalCobrado
        ' 
        txtTotalCobrado.BorderStyle = BorderStyle.None
        txtTotalCobrado.Enabled = False
        txtTotalCobrado.Location = New Point(312, 100)
        txtTotalCobrado.Name = "txtTotalCobrado"
        txtTotalCobrado.Size = New Size(79, 13)
        txtTotalCobrado.TabIndex = 6
        txtTotalCobrado.Text = "0,00"
        txtTotalCobrado.TextAlign = HorizontalAlignment.Right
        ' 
        ' pnEditarPartida
        ' 
        pnEditarPartida.Controls.Add(lbTiempoBusquedaProducto)
        pnEditarPartida.Controls.Add(btnBuscarPartida)
        pnEditarPartida.Controls.Add(txtRetPartida)
        pnEditarPartida.Controls.Add(txtIvaPartida)
        pnEditarPartida.Controls.Add(txtTotalPartida)
        pnEditarPartida.Controls.Add(txtDtoPartida)
        pnEditarPartida.Controls.Add(txtSubTotalPartida)
        pnEditarPartida.Controls.Add(txtPrecioPartida)
        pnEditarPartida.Controls.Add(txtReferenciaPartida)
        pnEditarPartida.Controls.Add(txtCantidadPartida)
        pnEditarPartida.Controls.Add(txtConceptoPartida)
        pnEditarPartida.Controls.Add(lbTipoRetencionPartida)
        pnEditarPartida.Controls.Add(lbIdProducto)
        pnEditarPartida.Controls.Add(lbidpartida)
        pnEditarPartida.Controls.Add(lbtipoIvaPartida)
        pnEditarPartida.Controls.Add(btnCancelarPartida)
        pnEditarPartida.Controls.Add(btnAceptarPartida)
        pnEditarPartida.Controls.Add(Label11)
        pnEditarPartida.Controls.Add(Label10)
        pnEditarPartida.Controls.Add(Label9)
        pnEditarPartida.Controls.Add(Label8)
        pnEditarPartida.Controls.Add(Label7)
        pnEditarPartida.Controls.Add(Label6)
        pnEditarPartida.Controls.Add(Label14)
        pnEditarPartida.Controls.Add(Label5)
        pnEditarPartida.Controls.Add(Label4)
        pnEditarPartida.Location = New Point(0, 70)
        pnEditarPartida.Name = "pnEditarPartida"
        pnEditarPartida.Size = New Size(821, 55)
        pnEditarPartida.TabIndex = 11
        pnEditarPartida.TabStop = False
        pnEditarPartida.Visible = False
        ' 
        ' lbTiempoBusquedaProducto
        ' 
        lbTiempoBusquedaProducto.BorderStyle = BorderStyle.FixedSingle
        lbTiempoBusquedaProducto.Location = New Point(39, 7)
        lbTiempoBusquedaProducto.Name = "lbTiempoBusquedaProducto"
        lbTiempoBusquedaProducto.Size = New Size(12, 17)
        lbTiempoBusquedaProducto.TabIndex = 100
        lbTiempoBusquedaProducto.Text = "0"
        lbTiempoBusquedaProducto.Visible = False
        ' 
        ' btnBuscarPartida
        ' 
        btnBuscarPartida.BackColor = SystemColors.Control
        btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        btnBuscarPartida.Location = New Point(363, 29)
        btnBuscarPartida.Name = "btnBuscarPartida"
        btnBuscarPartida.Size = New Size(20, 20)
        btnBuscarPartida.TabIndex = 19
        btnBuscarPartida.UseVisualStyleBackColor = False
        ' 
        ' txtRetPartida
        ' 
        txtRetPartida.DropDownStyle = ComboBoxStyle.DropDownList
        txtRetPartida.FormattingEnabled = True
        txtRetPartida.Location = New Point(723, 28)
        txtRetPartida.Name = "txtRetPartida"
        txtRetPartida.Size = New Size(45, 21)
        txtRetPartida.TabIndex = 13
        ' 
        ' txtIvaPartida
        ' 
        txtIvaPartida.DropDownStyle = ComboBoxStyle.DropDownList
        txtIvaPartida.FormattingEnabled = True
        txtIvaPartida.Location = New Point(676, 28)
        txtIvaPartida.Name = "txtIvaPartida"
        txtIvaPartida.Size = New Size(45, 21)
        txtIvaPartida.TabIndex = 12
        ' 
        ' txtTotalPartida
        ' 
        txtTotalPartida.Location = New Point(610, 29)
        txtTotalPartida.Name = "txtTotalPartida"
        txtTotalPartida.ReadOnly = True
        txtTotalPartida.Size = New Size(65, 20)
        txtTotalPartida.TabIndex = 12
        txtTotalPartida.Text = " "
        txtTotalPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtDtoPartida
        ' 
        txtDtoPartida.Location = New Point(578, 29)
        txtDtoPartida.Name = "txtDtoPartida"
        txtDtoPartida.Size = New Size(31, 20)
        txtDtoPartida.TabIndex = 11
        txtDtoPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtSubTotalPartida
        ' 
        txtSubTotalPartida.Location = New Point(511, 29)
        txtSubTotalPartida.Name = "txtSubTotalPartida"
        txtSubTotalPartida.ReadOnly = True
        txtSubTotalPartida.Size = New Size(66, 20)
        txtSubTotalPartida.TabIndex = 99
        txtSubTotalPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecioPartida
        ' 
        txtPrecioPartida.Location = New Point(440, 29)
        txtPrecioPartida.Name = "txtPrecioPartida"
        txtPrecioPartida.Size = New Size(70, 20)
        txtPrecioPartida.TabIndex = 10
        txtPrecioPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtReferenciaPartida
        ' 
        txtReferenciaPartida.Location = New Point(6, 29)
        txtReferenciaPartida.Name = "txtReferenciaPartida"
        txtReferenciaPartida.Size = New Size(55, 20)
        txtReferenciaPartida.TabIndex = 6
        ' 
        ' txtCantidadPartida
        ' 
        txtCantidadPartida.Location = New Point(385, 29)
        txtCantidadPartida.Name = "txtCantidadPartida"
        txtCantidadPartida.Size = New Size(54, 20)
        txtCantidadPartida.TabIndex = 9
        txtCantidadPartida.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtConceptoPartida
        ' 
        txtConceptoPartida.Location = New Point(62, 29)
        txtConceptoPartida.Name = "txtConceptoPartida"
        txtConceptoPartida.Size = New Size(305, 20)
        txtConceptoPartida.TabIndex = 7
        ' 
        ' lbTipoRetencionPartida
        ' 
        lbTipoRetencionPartida.BorderStyle = BorderStyle.FixedSingle
        lbTipoRetencionPartida.Location = New Point(719, 0)
        lbTipoRetencionPartida.Name = "lbTipoRetencionPartida"
        lbTipoRetencionPartida.Size = New Size(60, 13)
        lbTipoRetencionPartida.TabIndex = 18
        lbTipoRetencionPartida.Visible = False
        ' 
        ' lbIdProducto
        ' 
        lbIdProducto.BorderStyle = BorderStyle.FixedSingle
        lbIdProducto.Location = New Point(220, 10)
        lbIdProducto.Name = "lbIdProducto"
        lbIdProducto.Size = New Size(30, 13)
        lbIdProducto.TabIndex = 17
        lbIdProducto.Visible = False
        ' 
        ' lbidpartida
        ' 
        lbidpartida.BorderStyle = BorderStyle.FixedSingle
        lbidpartida.Location = New Point(171, 11)
        lbidpartida.Name = "lbidpartida"
        lbidpartida.Size = New Size(30, 13)
        lbidpartida.TabIndex = 17
        lbidpartida.Visible = False
        ' 
        ' lbtipoIvaPartida
        ' 
        lbtipoIvaPartida.BorderStyle = BorderStyle.FixedSingle
        lbtipoIvaPartida.Location = New Point(638, 0)
        lbtipoIvaPartida.Name = "lbtipoIvaPartida"
        lbtipoIvaPartida.Size = New Size(69, 13)
        lbtipoIvaPartida.TabIndex = 17
        lbtipoIvaPartida.Visible = False
        ' 
        ' btnCancelarPartida
        ' 
        btnCancelarPartida.BackColor = SystemColors.Control
        btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarPartida.Location = New Point(792, 26)
        btnCancelarPartida.Name = "btnCancelarPartida"
        btnCancelarPartida.Size = New Size(23, 23)
        btnCancelarPartida.TabIndex = 15
        btnCancelarPartida.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarPartida
        ' 
        btnAceptarPartida.BackColor = SystemColors.Control
        btnAceptarPartida.Image = My.Resources.Resources.dialog_accept
        btnAceptarPartida.Location = New Point(769, 26)
        btnAceptarPartida.Name = "btnAceptarPartida"
        btnAceptarPartida.Size = New Size(23, 23)
        btnAceptarPartida.TabIndex = 14
        btnAceptarPartida.UseVisualStyleBackColor = False
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(717, 12)
        Label11.Name = "Label11"
        Label11.Size = New Size(30, 13)
        Label11.TabIndex = 10
        Label11.Text = "Ret.:"
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(671, 12)
        Label10.Name = "Label10"
        Label10.Size = New Size(27, 13)
        Label10.TabIndex = 10
        Label10.Text = "IVA:"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(607, 12)
        Label9.Name = "Label9"
        Label9.Size = New Size(34, 13)
        Label9.TabIndex = 10
        Label9.Text = "Total:"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(575, 13)
        Label8.Name = "Label8"
        Label8.Size = New Size(27, 13)
        Label8.TabIndex = 10
        Label8.Text = "Dto:"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(504, 13)
        Label7.Name = "Label7"
        Label7.Size = New Size(49, 13)
        Label7.TabIndex = 10
        Label7.Text = "Subtotal:"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(437, 13)
        Label6.Name = "Label6"
        Label6.Size = New Size(40, 13)
        Label6.TabIndex = 10
        Label6.Text = "Precio:"
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Location = New Point(6, 11)
        Label14.Name = "Label14"
        Label14.Size = New Size(27, 13)
        Label14.TabIndex = 10
        Label14.Text = "Ref."
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(385, 13)
        Label5.Name = "Label5"
        Label5.Size = New Size(32, 13)
        Label5.TabIndex = 10
        Label5.Text = "Cant."
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(64, 13)
        Label4.Name = "Label4"
        Label4.Size = New Size(56, 13)
        Label4.TabIndex = 10
        Label4.Text = "Concepto:"
        ' 
        ' btnImportarPresupuesto
        ' 
        btnImportarPresupuesto.BackColor = SystemColors.Control
        btnImportarPresupuesto.Image = My.Resources.Resources.application_put
        btnImportarPresupuesto.Location = New Point(697, 12)
        btnImportarPresupuesto.Name = "btnImportarPresupuesto"
        btnImportarPresupuesto.Size = New Size(23, 23)
        btnImportarPresupuesto.TabIndex = 5
        btnImportarPresupuesto.UseVisualStyleBackColor = False
        ' 
        ' btnEliminarPartida
        ' 
        btnEliminarPartida.BackColor = SystemColors.Control
        btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        btnEliminarPartida.Location = New Point(743, 12)
        btnEliminarPartida.Name = "btnEliminarPartida"
        btnEliminarPartida.Size = New Size(23, 23)
        btnEliminarPartida.TabIndex = 5
        btnEliminarPartida.UseVisualStyleBackColor = False
        ' 
        ' btnModificarPartida
        ' 
        btnModificarPartida.BackColor = SystemColors.Control
        btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        btnModificarPartida.Location = New Point(768, 12)
        btnModificarPartida.Name = "btnModificarPartida"
        btnModificarPartida.Size = New Size(23, 23)
        btnModificarPartida.TabIndex = 4
        btnModificarPartida.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirPartida
        ' 
        btnAñadirPartida.BackColor = SystemColors.Control
        btnAñadirPartida.Image = My.Resources.Resources.list_add_5
        btnAñadirPartida.Location = New Point(792, 12)
        btnAñadirPartida.Name = "btnAñadirPartida"
        btnAñadirPartida.Size = New Size(23, 23)
        btnAñadirPartida.TabIndex = 3
        btnAñadirPartida.UseVisualStyleBackColor = False
        ' 
        ' lvTotales
        ' 
        lvTotales.BorderStyle = BorderStyle.None
        lvTotales.Columns.AddRange(New ColumnHeader() {ColumnHeader21, ColumnHeader22, ColumnHeader23, ColumnHeader24, ColumnHeader25, ColumnHeader26, ColumnHeader27, ColumnHeader28, ColumnHeader29})
        lvTotales.FullRowSelect = True
        lvTotales.GridLines = True
        lvTotales.HeaderStyle = ColumnHeaderStyle.Nonclickable
        lvTotales.HideSelection = False
        lvTotales.Location = New Point(416, 281)
        lvTotales.Name = "lvTotales"
        lvTotales.Size = New Size(399, 94)
        lvTotales.TabIndex = 10
        lvTotales.UseCompatibleStateImageBehavior = False
        lvTotales.View = View.Details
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
        ColumnHeader22.Width = 85
        ' 
        ' ColumnHeader23
        ' 
        ColumnHeader23.Text = "%"
        ColumnHeader23.TextAlign = HorizontalAlignment.Right
        ColumnHeader23.Width = 45
        ' 
        ' ColumnHeader24
        ' 
        ColumnHeader24.Text = "IVA"
        ColumnHeader24.TextAlign = HorizontalAlignment.Right
        ColumnHeader24.Width = 70
        ' 
        ' ColumnHeader25
        ' 
        ColumnHeader25.Text = "%"
        ColumnHeader25.TextAlign = HorizontalAlignment.Right
        ColumnHeader25.Width = 45
        ' 
        ' ColumnHeader26
        ' 
        ColumnHeader26.Text = "R.E."
        ColumnHeader26.TextAlign = HorizontalAlignment.Right
        ColumnHeader26.Width = 70
        ' 
        ' ColumnHeader27
        ' 
        ColumnHeader27.Text = "%"
        ColumnHeader27.TextAlign = HorizontalAlignment.Right
        ColumnHeader27.Width = 0
        ' 
        ' ColumnHeader28
        ' 
        ColumnHeader28.Text = "Ret."
        ColumnHeader28.TextAlign = HorizontalAlignment.Right
        ColumnHeader28.Width = 0
        ' 
        ' ColumnHeader29
        ' 
        ColumnHeader29.Text = "Total"
        ColumnHeader29.TextAlign = HorizontalAlignment.Right
        ColumnHeader29.Width = 80
        ' 
        ' txtTotalAlbaran
        ' 
        txtTotalAlbaran.BorderStyle = BorderStyle.None
        txtTotalAlbaran.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        txtTotalAlbaran.Location = New Point(701, 384)
        txtTotalAlbaran.Name = "txtTotalAlbaran"
        txtTotalAlbaran.Size = New Size(114, 15)
        txtTotalAlbaran.TabIndex = 59
        txtTotalAlbaran.TextAlign = HorizontalAlignment.Right
        ' 
        ' lvListado
        ' 
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader3, ColumnHeader4, ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9, ColumnHeader10, ColumnHeader2})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(6, 41)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(809, 229)
        lvListado.TabIndex = 10
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "id"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Concepto"
        ColumnHeader3.Width = 370
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Cant."
        ColumnHeader4.TextAlign = HorizontalAlignment.Right
        ColumnHeader4.Width = 45
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Precio"
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ColumnHeader5.Width = 72
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Subtotal"
        ColumnHeader6.TextAlign = HorizontalAlignment.Right
        ColumnHeader6.Width = 72
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "Dto"
        ColumnHeader7.TextAlign = HorizontalAlignment.Right
        ColumnHeader7.Width = 48
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "Total"
        ColumnHeader8.TextAlign = HorizontalAlignment.Right
        ColumnHeader8.Width = 72
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "IVA"
        ColumnHeader9.TextAlign = HorizontalAlignment.Right
        ColumnHeader9.Width = 50
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "Ret."
        ColumnHeader10.TextAlign = HorizontalAlignment.Right
        ColumnHeader10.Width = 50
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "idproducto"
        ColumnHeader2.Width = 0
        ' 
        ' gb1
        ' 
        gb1.Controls.Add(txtActividad)
        gb1.Controls.Add(Label15)
        gb1.Controls.Add(txtFecha)
        gb1.Controls.Add(lbidAlbaran)
        gb1.Controls.Add(Label1)
        gb1.Controls.Add(Label3)
        gb1.Controls.Add(txtSerie)
        gb1.Controls.Add(txtNumero)
        gb1.Controls.Add(lbejercicio)
        gb1.Location = New Point(6, 48)
        gb1.Name = "gb1"
        gb1.Size = New Size(821, 40)
        gb1.TabIndex = 58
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
        txtActividad.Size = New Size(422, 21)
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
        txtFecha.Location = New Point(733, 13)
        txtFecha.Name = "txtFecha"
        txtFecha.Size = New Size(35, 20)
        txtFecha.TabIndex = 8
        ' 
        ' lbidAlbaran
        ' 
        lbidAlbaran.BorderStyle = BorderStyle.FixedSingle
        lbidAlbaran.Location = New Point(372, 0)
        lbidAlbaran.Name = "lbidAlbaran"
        lbidAlbaran.Size = New Size(105, 15)
        lbidAlbaran.TabIndex = 2
        lbidAlbaran.Visible = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(508, 16)
        Label1.Name = "Label1"
        Label1.Size = New Size(76, 13)
        Label1.TabIndex = 9
        Label1.Text = "Numero/Serie:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(694, 16)
        Label3.Name = "Label3"
        Label3.Size = New Size(40, 13)
        Label3.TabIndex = 9
        Label3.Text = "Fecha:"
        ' 
        ' txtSerie
        ' 
        txtSerie.Location = New Point(641, 13)
        txtSerie.Name = "txtSerie"
        txtSerie.Size = New Size(48, 20)
        txtSerie.TabIndex = 8
        txtSerie.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtNumero
        ' 
        txtNumero.Location = New Point(593, 13)
        txtNumero.Name = "txtNumero"
        txtNumero.Size = New Size(48, 20)
        txtNumero.TabIndex = 8
        txtNumero.TextAlign = HorizontalAlignment.Right
        ' 
        ' lbejercicio
        ' 
        lbejercicio.AutoSize = True
        lbejercicio.Location = New Point(766, 16)
        lbejercicio.Name = "lbejercicio"
        lbejercicio.Size = New Size(0, 13)
        lbejercicio.TabIndex = 7
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnEliminar, ToolStripSeparator1, btmImprimir, btnGuardarPdf, btnExportarExcel, ToolStripSeparator2, btnEnviarEmail})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(833, 25)
        ToolStrip1.TabIndex = 57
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
        ' btnExportarExcel
        ' 
        btnExportarExcel.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnExportarExcel.Image = My.Resources.Resources.application_vnd_ms_excel
        btnExportarExcel.ImageTransparentColor = Color.Magenta
        btnExportarExcel.Name = "btnExportarExcel"
        btnExportarExcel.Size = New Size(23, 22)
        btnExportarExcel.Text = "Exportar a Excel"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' btnEnviarEmail
        ' 
        btnEnviarEmail.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnEnviarEmail.Image = My.Resources.Resources.email_go
        btnEnviarEmail.ImageTransparentColor = Color.Magenta
        btnEnviarEmail.Name = "btnEnviarEmail"
        btnEnviarEmail.Size = New Size(23, 22)
        btnEnviarEmail.Text = "Enviar por email"
        ' 
        ' chFacturado
        ' 
        chFacturado.AutoSize = True
        chFacturado.BackColor = Color.Green
        chFacturado.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        chFacturado.ForeColor = Color.Pink
        chFacturado.Location = New Point(710, 31)
        chFacturado.Name = "chFacturado"
        chFacturado.Size = New Size(111, 17)
        chFacturado.TabIndex = 63
        chFacturado.Text = "Pte de facturar"
        chFacturado.UseVisualStyleBackColor = False
        ' 
        ' gb4
        ' 
        gb4.Controls.Add(btnModificarEspecificaciones)
        gb4.Controls.Add(txtEspecificaciones)
        gb4.Location = New Point(6, 623)
        gb4.Name = "gb4"
        gb4.Size = New Size(821, 71)
        gb4.TabIndex = 69
        gb4.TabStop = False
        gb4.Text = "Especificaciones"
        ' 
        ' btnModificarEspecificaciones
        ' 
        btnModificarEspecificaciones.BackColor = SystemColors.Control
        btnModificarEspecificaciones.Image = My.Resources.Resources.draw_freehand
        btnModificarEspecificaciones.Location = New Point(799, 2)
        btnModificarEspecificaciones.Name = "btnModificarEspecificaciones"
        btnModificarEspecificaciones.Size = New Size(23, 23)
        btnModificarEspecificaciones.TabIndex = 15
        btnModificarEspecificaciones.UseVisualStyleBackColor = False
        ' 
        ' txtEspecificaciones
        ' 
        txtEspecificaciones.BackColor = Color.White
        txtEspecificaciones.BorderStyle = BorderStyle.None
        txtEspecificaciones.Font = New Font("Microsoft Sans Serif", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtEspecificaciones.Location = New Point(8, 15)
        txtEspecificaciones.Multiline = True
        txtEspecificaciones.Name = "txtEspecificaciones"
        txtEspecificaciones.ReadOnly = True
        txtEspecificaciones.Size = New Size(807, 54)
        txtEspecificaciones.TabIndex = 66
        ' 
        ' pbFirma
        ' 
        pbFirma.Location = New Point(8, 12)
        pbFirma.Name = "pbFirma"
        pbFirma.Size = New Size(135, 55)
        pbFirma.SizeMode = PictureBoxSizeMode.StretchImage
        pbFirma.TabIndex = 70
        pbFirma.TabStop = False
        ' 
        ' sfdPdf
        ' 
        sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        sfdPdf.Title = "Guardar Pdf"
        ' 
        ' txtCif
        ' 
        txtCif.Location = New Point(9, 19)
        txtCif.Name = "txtCif"
        txtCif.Size = New Size(95, 20)
        txtCif.TabIndex = 0
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(lbidcliente)
        GroupBox4.Controls.Add(lbCif)
        GroupBox4.Controls.Add(lbPoblacion)
        GroupBox4.Controls.Add(lbdireccion)
        GroupBox4.Controls.Add(lbCliente)
        GroupBox4.Controls.Add(chRecargo)
        GroupBox4.Location = New Point(551, 9)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(264, 107)
        GroupBox4.TabIndex = 29
        GroupBox4.TabStop = False
        GroupBox4.Text = "Datos de Cliente"
        ' 
        ' lbidcliente
        ' 
        lbidcliente.BorderStyle = BorderStyle.FixedSingle
        lbidcliente.Location = New Point(226, 81)
        lbidcliente.Name = "lbidcliente"
        lbidcliente.Size = New Size(27, 15)
        lbidcliente.TabIndex = 2
        lbidcliente.Visible = False
        ' 
        ' lbCif
        ' 
        lbCif.Location = New Point(13, 65)
        lbCif.Name = "lbCif"
        lbCif.Size = New Size(240, 15)
        lbCif.TabIndex = 2
        ' 
        ' lbPoblacion
        ' 
        lbPoblacion.Location = New Point(13, 50)
        lbPoblacion.Name = "lbPoblacion"
        lbPoblacion.Size = New Size(240, 15)
        lbPoblacion.TabIndex = 2
        ' 
        ' lbdireccion
        ' 
        lbdireccion.Location = New Point(13, 35)
        lbdireccion.Name = "lbdireccion"
        lbdireccion.Size = New Size(240, 15)
        lbdireccion.TabIndex = 2
        ' 
        ' lbCliente
        ' 
        lbCliente.Location = New Point(13, 20)
        lbCliente.Name = "lbCliente"
        lbCliente.Size = New Size(240, 15)
        lbCliente.TabIndex = 2
        ' 
        ' chRecargo
        ' 
        chRecargo.AutoSize = True
        chRecargo.Location = New Point(13, 84)
        chRecargo.Name = "chRecargo"
        chRecargo.Size = New Size(113, 17)
        chRecargo.TabIndex = 1
        chRecargo.Text = "Rec. Equivalencia"
        chRecargo.UseVisualStyleBackColor = True
        ' 
        ' gb2
        ' 
        gb2.Controls.Add(Label13)
        gb2.Controls.Add(txtObra)
        gb2.Controls.Add(txtNombreComercial)
        gb2.Controls.Add(GroupBox4)
        gb2.Controls.Add(btnBuscarCliente)
        gb2.Controls.Add(txtCif)
        gb2.Location = New Point(6, 90)
        gb2.Name = "gb2"
        gb2.Size = New Size(821, 122)
        gb2.TabIndex = 55
        gb2.TabStop = False
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Location = New Point(6, 99)
        Label13.Name = "Label13"
        Label13.Size = New Size(33, 13)
        Label13.TabIndex = 48
        Label13.Text = "Obra:"
        ' 
        ' txtObra
        ' 
        txtObra.Location = New Point(45, 96)
        txtObra.Name = "txtObra"
        txtObra.Size = New Size(497, 20)
        txtObra.TabIndex = 47
        ' 
        ' txtNombreComercial
        ' 
        txtNombreComercial.DropDownStyle = ComboBoxStyle.DropDownList
        txtNombreComercial.FormattingEnabled = True
        txtNombreComercial.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE"})
        txtNombreComercial.Location = New Point(121, 18)
        txtNombreComercial.Name = "txtNombreComercial"
        txtNombreComercial.Size = New Size(421, 21)
        txtNombreComercial.TabIndex = 46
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
        ' gbFirmaCliente
        ' 
        gbFirmaCliente.Controls.Add(pbFirma)
        gbFirmaCliente.Location = New Point(6, 623)
        gbFirmaCliente.Name = "gbFirmaCliente"
        gbFirmaCliente.Size = New Size(150, 71)
        gbFirmaCliente.TabIndex = 71
        gbFirmaCliente.TabStop = False
        gbFirmaCliente.Text = "Firma cliente"
        gbFirmaCliente.Visible = False
        ' 
        ' frmEditarAlbaran
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(833, 700)
        Controls.Add(chBloqueo)
        Controls.Add(chFacturado)
        Controls.Add(Label2)
        Controls.Add(gb3)
        Controls.Add(gb2)
        Controls.Add(gb1)
        Controls.Add(ToolStrip1)
        Controls.Add(gbFirmaCliente)
        Controls.Add(gb4)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmEditarAlbaran"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        gb3.ResumeLayout(False)
        gb3.PerformLayout()
        pnCobros.ResumeLayout(False)
        pnCobros.PerformLayout()
        pnEditarCobro.ResumeLayout(False)
        pnEditarCobro.PerformLayout()
        pnEditarPartida.ResumeLayout(False)
        pnEditarPartida.PerformLayout()
        gb1.ResumeLayout(False)
        gb1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        gb4.ResumeLayout(False)
        gb4.PerformLayout()
        CType(pbFirma, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        gb2.ResumeLayout(False)
        gb2.PerformLayout()
        gbFirmaCliente.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub
End Class
