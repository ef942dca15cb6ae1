Partial Class frmEditarProforma
    Inherits System.Windows.Forms.Form

    ' Diseño del formulario: crea los controles que declaran FrmEditarProforma.vb y los
    ' frmEditarProforma*.Designer.vb y los coloca en sus grupos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.ColumnHeader10 = New ColumnHeader()
        Me.ColumnHeader11 = New ColumnHeader()
        Me.ColumnHeader20 = New ColumnHeader()
        Me.ColumnHeader21 = New ColumnHeader()
        Me.ColumnHeader22 = New ColumnHeader()
        Me.ColumnHeader23 = New ColumnHeader()
        Me.ColumnHeader24 = New ColumnHeader()
        Me.ColumnHeader25 = New ColumnHeader()
        Me.ColumnHeader26 = New ColumnHeader()
        Me.ColumnHeader27 = New ColumnHeader()
        Me.ColumnHeader28 = New ColumnHeader()
        Me.ColumnHeader29 = New ColumnHeader()
        Me.ColumnHeader3 = New ColumnHeader()
        Me.ColumnHeader30 = New ColumnHeader()
        Me.ColumnHeader4 = New ColumnHeader()
        Me.ColumnHeader5 = New ColumnHeader()
        Me.ColumnHeader6 = New ColumnHeader()
        Me.ColumnHeader7 = New ColumnHeader()
        Me.ColumnHeader8 = New ColumnHeader()
        Me.ColumnHeader9 = New ColumnHeader()
        Me.GroupBox4 = New GroupBox()
        Me.GroupBox6 = New GroupBox()
        Me.Label1 = New Label()
        Me.Label10 = New Label()
        Me.Label11 = New Label()
        Me.Label12 = New Label()
        Me.Label13 = New Label()
        Me.Label14 = New Label()
        Me.Label15 = New Label()
        Me.Label16 = New Label()
        Me.Label17 = New Label()
        Me.Label18 = New Label()
        Me.Label19 = New Label()
        Me.Label2 = New Label()
        Me.Label20 = New Label()
        Me.Label3 = New Label()
        Me.Label4 = New Label()
        Me.Label5 = New Label()
        Me.Label6 = New Label()
        Me.Label7 = New Label()
        Me.Label8 = New Label()
        Me.Label9 = New Label()
        Me.ToolStrip1 = New ToolStrip()
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.btmImprimir = New ToolStripButton()
        Me.btnAceptarPartida = New Button()
        Me.btnAñadir = New ToolStripButton()
        Me.btnAñadirPartida = New Button()
        Me.btnBuscarCliente = New Button()
        Me.btnBuscarPartida = New Button()
        Me.btnCancelarPartida = New Button()
        Me.btnConvertirFactura = New ToolStripButton()
        Me.btnEliminar = New ToolStripButton()
        Me.btnEliminarPartida = New Button()
        Me.btnEnviarEmail = New ToolStripButton()
        Me.btnGuardarPdf = New ToolStripButton()
        Me.btnImportarPartidas = New Button()
        Me.btnModificarEspecificaciones = New Button()
        Me.btnModificarPartida = New Button()
        Me.chBloqueo = New CheckBox()
        Me.chImprIbam = New CheckBox()
        Me.chRecargo = New CheckBox()
        Me.gb1 = New GroupBox()
        Me.gb2 = New GroupBox()
        Me.gb3 = New GroupBox()
        Me.gb4 = New GroupBox()
        Me.lbCif = New Label()
        Me.lbCliente = New Label()
        Me.lbIdMencion = New Label()
        Me.lbMencion = New Label()
        Me.lbPoblacion = New Label()
        Me.lbRuta = New Label()
        Me.lbTipoRetencionPartida = New Label()
        Me.lbdireccion = New Label()
        Me.lbejercicio = New Label()
        Me.lbidProforma = New Label()
        Me.lbidcliente = New Label()
        Me.lbidpartida = New Label()
        Me.lbtipoIvaPartida = New Label()
        Me.lvListado = New ListView()
        Me.lvTotales = New ListView()
        Me.lvVencimientos = New ListView()
        Me.pnEditarPartida = New GroupBox()
        Me.pnIbam = New Panel()
        Me.pnMencion = New Panel()
        Me.pnPlazos = New Panel()
        Me.sfdPdf = New SaveFileDialog()
        Me.txtActividad = New ComboBox()
        Me.txtCantidadPartida = New TextBox()
        Me.txtCcc1 = New TextBox()
        Me.txtCcc2 = New TextBox()
        Me.txtCcc3 = New TextBox()
        Me.txtCcc4 = New TextBox()
        Me.txtCcc5 = New TextBox()
        Me.txtCcc6 = New TextBox()
        Me.txtCif = New TextBox()
        Me.txtConceptoPartida = New TextBox()
        Me.txtDtoPartida = New TextBox()
        Me.txtEspecificaciones = New TextBox()
        Me.txtFecha = New TextBox()
        Me.txtFormaPago = New ComboBox()
        Me.txtIvaPartida = New ComboBox()
        Me.txtNombreCliente = New TextBox()
        Me.txtNumero = New TextBox()
        Me.txtObra = New TextBox()
        Me.txtPlazo1 = New TextBox()
        Me.txtPlazo2 = New TextBox()
        Me.txtPlazo3 = New TextBox()
        Me.txtPlazo4 = New TextBox()
        Me.txtPlazos = New NumericUpDown()
        Me.txtPrecioPartida = New TextBox()
        Me.txtReferenciaPartida = New TextBox()
        Me.txtRetPartida = New ComboBox()
        Me.txtSerie = New ComboBox()
        Me.txtSubTotalPartida = New TextBox()
        Me.txtTotalPartida = New TextBox()
        Me.txtTotalProforma = New TextBox()
        Me.SuspendLayout()
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader10.Text = "Ret."
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 50
        Me.ColumnHeader11.Text = "id"
        Me.ColumnHeader11.Width = 0
        Me.ColumnHeader20.Text = "Vencimiento "
        Me.ColumnHeader20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader20.Width = 100
        Me.ColumnHeader21.Text = "id"
        Me.ColumnHeader21.Width = 0
        Me.ColumnHeader22.Text = "B. Imponible"
        Me.ColumnHeader22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader22.Width = 85
        Me.ColumnHeader23.Text = "%"
        Me.ColumnHeader23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader23.Width = 45
        Me.ColumnHeader24.Text = "IVA"
        Me.ColumnHeader24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader24.Width = 70
        Me.ColumnHeader25.Text = "%"
        Me.ColumnHeader25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader25.Width = 45
        Me.ColumnHeader26.Text = "R.E."
        Me.ColumnHeader26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader26.Width = 70
        Me.ColumnHeader27.Text = "%"
        Me.ColumnHeader27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader27.Width = 45
        Me.ColumnHeader28.Text = "Ret."
        Me.ColumnHeader28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader28.Width = 70
        Me.ColumnHeader29.Text = "Total"
        Me.ColumnHeader29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader29.Width = 80
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 550
        Me.ColumnHeader30.Text = "Importe"
        Me.ColumnHeader30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader30.Width = 90
        Me.ColumnHeader4.Text = "Cant."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 50
        Me.ColumnHeader5.Text = "Precio"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 80
        Me.ColumnHeader6.Text = "Subtotal"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        Me.ColumnHeader7.Text = "Dto"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 50
        Me.ColumnHeader8.Text = "Total"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 80
        Me.ColumnHeader9.Text = "IVA"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 50
        Me.GroupBox4.Location = New System.Drawing.Point(884, 10)
        Me.GroupBox4.Size = New System.Drawing.Size(334, 152)
        Me.GroupBox4.Text = "Datos de Cliente"
        Me.GroupBox6.Location = New System.Drawing.Point(35, 51)
        Me.GroupBox6.Size = New System.Drawing.Size(842, 83)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(877, 18)
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.Text = "Numero:"
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(1055, 13)
        Me.Label10.Size = New System.Drawing.Size(27, 15)
        Me.Label10.Text = "IVA:"
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(1109, 13)
        Me.Label11.Size = New System.Drawing.Size(30, 15)
        Me.Label11.Text = "Ret.:"
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(623, 423)
        Me.Label12.Size = New System.Drawing.Size(390, 16)
        Me.Label12.Text = "Total proforma"
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(107, 339)
        Me.Label13.Size = New System.Drawing.Size(81, 15)
        Me.Label13.Text = "Vencimientos:"
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(7, 13)
        Me.Label14.Size = New System.Drawing.Size(27, 15)
        Me.Label14.Text = "Ref."
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 18)
        Me.Label15.Size = New System.Drawing.Size(60, 15)
        Me.Label15.Text = "Actividad:"
        Me.Label16.Location = New System.Drawing.Point(719, 142)
        Me.Label16.Size = New System.Drawing.Size(49, 15)
        Me.Label16.Text = "Kms:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 3)
        Me.Label17.Size = New System.Drawing.Size(37, 15)
        Me.Label17.Text = "IBAN:"
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 22)
        Me.Label18.Size = New System.Drawing.Size(90, 15)
        Me.Label18.Text = "Forma de pago:"
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 5)
        Me.Label19.Size = New System.Drawing.Size(43, 15)
        Me.Label19.Text = "Plazos:"
        Me.Label2.Location = New System.Drawing.Point(7, 38)
        Me.Label2.Size = New System.Drawing.Size(1228, 18)
        Me.Label2.Text = "Proforma"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(284, 8)
        Me.Label20.Size = New System.Drawing.Size(28, 15)
        Me.Label20.Text = "dias"
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1092, 18)
        Me.Label3.Size = New System.Drawing.Size(41, 15)
        Me.Label3.Text = "Fecha:"
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(78, 13)
        Me.Label4.Size = New System.Drawing.Size(62, 15)
        Me.Label4.Text = "Concepto:"
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(677, 14)
        Me.Label5.Size = New System.Drawing.Size(35, 15)
        Me.Label5.Text = "Cant."
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(737, 14)
        Me.Label6.Size = New System.Drawing.Size(43, 15)
        Me.Label6.Text = "Precio:"
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(823, 14)
        Me.Label7.Size = New System.Drawing.Size(54, 15)
        Me.Label7.Text = "Subtotal:"
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(909, 14)
        Me.Label8.Size = New System.Drawing.Size(29, 15)
        Me.Label8.Text = "Dto:"
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(965, 14)
        Me.Label9.Size = New System.Drawing.Size(36, 15)
        Me.Label9.Text = "Total:"
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(1241, 25)
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        Me.btmImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btmImprimir.Text = "Imprimir"
        Me.btnAceptarPartida.Location = New System.Drawing.Point(1168, 31)
        Me.btnAceptarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nueva proforma"
        Me.btnAñadir.Visible = False
        Me.btnAñadirPartida.Location = New System.Drawing.Point(1195, 14)
        Me.btnAñadirPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnBuscarCliente.Location = New System.Drawing.Point(133, 21)
        Me.btnBuscarCliente.Size = New System.Drawing.Size(26, 25)
        Me.btnBuscarPartida.Location = New System.Drawing.Point(653, 35)
        Me.btnBuscarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarPartida.Location = New System.Drawing.Point(1195, 31)
        Me.btnCancelarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnConvertirFactura.Size = New System.Drawing.Size(23, 22)
        Me.btnConvertirFactura.Text = "Convertir en factura"
        Me.btnConvertirFactura.Visible = False
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar proforma"
        Me.btnEliminar.Visible = False
        Me.btnEliminarPartida.Location = New System.Drawing.Point(1138, 14)
        Me.btnEliminarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnEnviarEmail.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarEmail.Text = "Enviar por email"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar en PDF"
        Me.btnImportarPartidas.Location = New System.Drawing.Point(1099, 14)
        Me.btnImportarPartidas.Size = New System.Drawing.Size(27, 27)
        Me.btnModificarEspecificaciones.Location = New System.Drawing.Point(1202, 0)
        Me.btnModificarEspecificaciones.Size = New System.Drawing.Size(27, 27)
        Me.btnModificarPartida.Location = New System.Drawing.Point(1167, 14)
        Me.btnModificarPartida.Size = New System.Drawing.Size(27, 27)
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.Location = New System.Drawing.Point(5, 793)
        Me.chBloqueo.Size = New System.Drawing.Size(70, 19)
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.Visible = False
        Me.chImprIbam.AutoSize = True
        Me.chImprIbam.Location = New System.Drawing.Point(14, 54)
        Me.chImprIbam.Size = New System.Drawing.Size(242, 19)
        Me.chImprIbam.Text = "Imbrimir Iban de la Empresa en la factura"
        Me.chRecargo.AutoSize = True
        Me.chRecargo.Location = New System.Drawing.Point(169, 113)
        Me.chRecargo.Size = New System.Drawing.Size(117, 19)
        Me.chRecargo.Text = "Rec. Equivalencia"
        Me.gb1.Location = New System.Drawing.Point(7, 59)
        Me.gb1.Size = New System.Drawing.Size(1228, 46)
        Me.gb2.Location = New System.Drawing.Point(7, 106)
        Me.gb2.Size = New System.Drawing.Size(1228, 170)
        Me.gb3.Location = New System.Drawing.Point(7, 276)
        Me.gb3.Size = New System.Drawing.Size(1228, 449)
        Me.gb4.Location = New System.Drawing.Point(7, 726)
        Me.gb4.Size = New System.Drawing.Size(1228, 82)
        Me.gb4.Text = "Especificaciones"
        Me.lbCif.Location = New System.Drawing.Point(15, 89)
        Me.lbCif.Size = New System.Drawing.Size(280, 17)
        Me.lbCliente.Location = New System.Drawing.Point(15, 37)
        Me.lbCliente.Size = New System.Drawing.Size(280, 17)
        Me.lbIdMencion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdMencion.Location = New System.Drawing.Point(0, 1)
        Me.lbIdMencion.Size = New System.Drawing.Size(31, 17)
        Me.lbIdMencion.Text = "0"
        Me.lbIdMencion.Visible = False
        Me.lbMencion.Location = New System.Drawing.Point(28, 0)
        Me.lbMencion.Size = New System.Drawing.Size(1160, 17)
        Me.lbMencion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbPoblacion.Location = New System.Drawing.Point(15, 72)
        Me.lbPoblacion.Size = New System.Drawing.Size(280, 17)
        Me.lbRuta.Location = New System.Drawing.Point(15, 106)
        Me.lbRuta.Size = New System.Drawing.Size(280, 17)
        Me.lbTipoRetencionPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoRetencionPartida.Location = New System.Drawing.Point(1110, 1)
        Me.lbTipoRetencionPartida.Size = New System.Drawing.Size(70, 15)
        Me.lbTipoRetencionPartida.Visible = False
        Me.lbdireccion.Location = New System.Drawing.Point(15, 54)
        Me.lbdireccion.Size = New System.Drawing.Size(280, 17)
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(1177, 18)
        Me.lbejercicio.Size = New System.Drawing.Size(0, 15)
        Me.lbidProforma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidProforma.Location = New System.Drawing.Point(462, 38)
        Me.lbidProforma.Size = New System.Drawing.Size(31, 17)
        Me.lbidProforma.Visible = False
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(276, 20)
        Me.lbidcliente.Size = New System.Drawing.Size(31, 17)
        Me.lbidcliente.Visible = False
        Me.lbidpartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidpartida.Location = New System.Drawing.Point(200, 13)
        Me.lbidpartida.Size = New System.Drawing.Size(35, 15)
        Me.lbidpartida.Visible = False
        Me.lbtipoIvaPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIvaPartida.Location = New System.Drawing.Point(1015, 1)
        Me.lbtipoIvaPartida.Size = New System.Drawing.Size(80, 15)
        Me.lbtipoIvaPartida.Visible = False
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.Location = New System.Drawing.Point(7, 47)
        Me.lvListado.Size = New System.Drawing.Size(1214, 264)
        Me.lvListado.View = System.Windows.Forms.View.Details
        Me.lvTotales.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvTotales.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29})
        Me.lvTotales.FullRowSelect = True
        Me.lvTotales.GridLines = True
        Me.lvTotales.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTotales.Location = New System.Drawing.Point(626, 331)
        Me.lvTotales.Size = New System.Drawing.Size(595, 88)
        Me.lvTotales.View = System.Windows.Forms.View.Details
        Me.lvVencimientos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvVencimientos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader20, Me.ColumnHeader30})
        Me.lvVencimientos.FullRowSelect = True
        Me.lvVencimientos.GridLines = True
        Me.lvVencimientos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvVencimientos.Location = New System.Drawing.Point(200, 336)
        Me.lvVencimientos.Size = New System.Drawing.Size(226, 88)
        Me.lvVencimientos.View = System.Windows.Forms.View.Details
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 81)
        Me.pnEditarPartida.Size = New System.Drawing.Size(1228, 63)
        Me.pnEditarPartida.Visible = False
        Me.pnIbam.Location = New System.Drawing.Point(296, 52)
        Me.pnIbam.Size = New System.Drawing.Size(318, 24)
        Me.pnIbam.Visible = False
        Me.pnMencion.Location = New System.Drawing.Point(7, 310)
        Me.pnMencion.Size = New System.Drawing.Size(1214, 18)
        Me.pnPlazos.Location = New System.Drawing.Point(296, 17)
        Me.pnPlazos.Size = New System.Drawing.Size(318, 29)
        Me.pnPlazos.Visible = False
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.Location = New System.Drawing.Point(74, 15)
        Me.txtActividad.Size = New System.Drawing.Size(796, 23)
        Me.txtCantidadPartida.Location = New System.Drawing.Point(678, 35)
        Me.txtCantidadPartida.Size = New System.Drawing.Size(56, 23)
        Me.txtCantidadPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCcc1.Location = New System.Drawing.Point(62, 0)
        Me.txtCcc1.MaxLength = 4
        Me.txtCcc1.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc1.Text = "ES"
        Me.txtCcc2.Location = New System.Drawing.Point(102, 0)
        Me.txtCcc2.MaxLength = 4
        Me.txtCcc2.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc3.Location = New System.Drawing.Point(142, 0)
        Me.txtCcc3.MaxLength = 4
        Me.txtCcc3.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc4.Location = New System.Drawing.Point(183, 0)
        Me.txtCcc4.MaxLength = 4
        Me.txtCcc4.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc5.Location = New System.Drawing.Point(224, 0)
        Me.txtCcc5.MaxLength = 4
        Me.txtCcc5.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc6.Location = New System.Drawing.Point(265, 0)
        Me.txtCcc6.MaxLength = 4
        Me.txtCcc6.Size = New System.Drawing.Size(37, 23)
        Me.txtCif.Location = New System.Drawing.Point(33, 22)
        Me.txtCif.Size = New System.Drawing.Size(110, 23)
        Me.txtConceptoPartida.Location = New System.Drawing.Point(78, 35)
        Me.txtConceptoPartida.Size = New System.Drawing.Size(578, 23)
        Me.txtDtoPartida.Location = New System.Drawing.Point(910, 35)
        Me.txtDtoPartida.Size = New System.Drawing.Size(53, 23)
        Me.txtDtoPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtEspecificaciones.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEspecificaciones.Location = New System.Drawing.Point(20, 17)
        Me.txtEspecificaciones.Multiline = True
        Me.txtEspecificaciones.ReadOnly = True
        Me.txtEspecificaciones.Size = New System.Drawing.Size(1202, 62)
        Me.txtFecha.Location = New System.Drawing.Point(1139, 15)
        Me.txtFecha.Size = New System.Drawing.Size(40, 23)
        Me.txtFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE", "TARJETA BCO", "GIRO BANCARIO", "CONFIRMING"})
        Me.txtFormaPago.Location = New System.Drawing.Point(112, 20)
        Me.txtFormaPago.Size = New System.Drawing.Size(177, 23)
        Me.txtIvaPartida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIvaPartida.Location = New System.Drawing.Point(1058, 33)
        Me.txtIvaPartida.Size = New System.Drawing.Size(52, 23)
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Location = New System.Drawing.Point(163, 22)
        Me.txtNombreCliente.Size = New System.Drawing.Size(713, 23)
        Me.txtNumero.Location = New System.Drawing.Point(936, 15)
        Me.txtNumero.Size = New System.Drawing.Size(69, 23)
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtObra.Location = New System.Drawing.Point(111, 140)
        Me.txtObra.Size = New System.Drawing.Size(766, 23)
        Me.txtPlazo1.Location = New System.Drawing.Point(106, 5)
        Me.txtPlazo1.MaxLength = 4
        Me.txtPlazo1.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo1.Visible = False
        Me.txtPlazo2.Location = New System.Drawing.Point(150, 5)
        Me.txtPlazo2.MaxLength = 4
        Me.txtPlazo2.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo2.Visible = False
        Me.txtPlazo3.Location = New System.Drawing.Point(195, 5)
        Me.txtPlazo3.MaxLength = 4
        Me.txtPlazo3.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo3.Visible = False
        Me.txtPlazo4.Location = New System.Drawing.Point(239, 5)
        Me.txtPlazo4.MaxLength = 4
        Me.txtPlazo4.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo4.Visible = False
        Me.txtPlazos.Location = New System.Drawing.Point(62, 3)
        Me.txtPlazos.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtPlazos.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPrecioPartida.Location = New System.Drawing.Point(737, 35)
        Me.txtPrecioPartida.Size = New System.Drawing.Size(83, 23)
        Me.txtPrecioPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtReferenciaPartida.Location = New System.Drawing.Point(7, 34)
        Me.txtReferenciaPartida.Size = New System.Drawing.Size(63, 23)
        Me.txtRetPartida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRetPartida.Location = New System.Drawing.Point(1113, 33)
        Me.txtRetPartida.Size = New System.Drawing.Size(52, 23)
        Me.txtSerie.Location = New System.Drawing.Point(1006, 15)
        Me.txtSerie.Size = New System.Drawing.Size(69, 23)
        Me.txtSubTotalPartida.Location = New System.Drawing.Point(824, 35)
        Me.txtSubTotalPartida.ReadOnly = True
        Me.txtSubTotalPartida.Size = New System.Drawing.Size(83, 23)
        Me.txtSubTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotalPartida.Location = New System.Drawing.Point(966, 35)
        Me.txtTotalPartida.ReadOnly = True
        Me.txtTotalPartida.Size = New System.Drawing.Size(89, 23)
        Me.txtTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotalProforma.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotalProforma.Location = New System.Drawing.Point(1085, 425)
        Me.txtTotalProforma.Size = New System.Drawing.Size(133, 15)
        Me.txtTotalProforma.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GroupBox4.Controls.Add(Me.chRecargo)
        Me.GroupBox4.Controls.Add(Me.lbidcliente)
        Me.GroupBox4.Controls.Add(Me.lbRuta)
        Me.GroupBox4.Controls.Add(Me.lbCif)
        Me.GroupBox4.Controls.Add(Me.lbPoblacion)
        Me.GroupBox4.Controls.Add(Me.lbdireccion)
        Me.GroupBox4.Controls.Add(Me.lbCliente)
        Me.GroupBox6.Controls.Add(Me.chImprIbam)
        Me.GroupBox6.Controls.Add(Me.txtFormaPago)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.pnIbam)
        Me.GroupBox6.Controls.Add(Me.pnPlazos)
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Controls.Add(Me.txtSerie)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Controls.Add(Me.txtNumero)
        Me.gb1.Controls.Add(Me.txtFecha)
        Me.gb1.Controls.Add(Me.lbejercicio)
        Me.gb2.Controls.Add(Me.txtObra)
        Me.gb2.Controls.Add(Me.GroupBox6)
        Me.gb2.Controls.Add(Me.GroupBox4)
        Me.gb2.Controls.Add(Me.Label16)
        Me.gb2.Controls.Add(Me.btnBuscarCliente)
        Me.gb2.Controls.Add(Me.txtNombreCliente)
        Me.gb2.Controls.Add(Me.txtCif)
        Me.gb3.Controls.Add(Me.pnMencion)
        Me.gb3.Controls.Add(Me.pnEditarPartida)
        Me.gb3.Controls.Add(Me.btnImportarPartidas)
        Me.gb3.Controls.Add(Me.Label13)
        Me.gb3.Controls.Add(Me.btnEliminarPartida)
        Me.gb3.Controls.Add(Me.Label12)
        Me.gb3.Controls.Add(Me.btnModificarPartida)
        Me.gb3.Controls.Add(Me.btnAñadirPartida)
        Me.gb3.Controls.Add(Me.lvVencimientos)
        Me.gb3.Controls.Add(Me.lvTotales)
        Me.gb3.Controls.Add(Me.lvListado)
        Me.gb4.Controls.Add(Me.btnModificarEspecificaciones)
        Me.gb4.Controls.Add(Me.txtEspecificaciones)
        Me.pnEditarPartida.Controls.Add(Me.btnBuscarPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbTipoRetencionPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbidpartida)
        Me.pnEditarPartida.Controls.Add(Me.lbtipoIvaPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnCancelarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarPartida.Controls.Add(Me.Label11)
        Me.pnEditarPartida.Controls.Add(Me.Label10)
        Me.pnEditarPartida.Controls.Add(Me.Label9)
        Me.pnEditarPartida.Controls.Add(Me.Label8)
        Me.pnEditarPartida.Controls.Add(Me.Label7)
        Me.pnEditarPartida.Controls.Add(Me.Label6)
        Me.pnEditarPartida.Controls.Add(Me.Label14)
        Me.pnEditarPartida.Controls.Add(Me.Label5)
        Me.pnEditarPartida.Controls.Add(Me.Label4)
        Me.pnEditarPartida.Controls.Add(Me.txtRetPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtIvaPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtTotalPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtDtoPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtSubTotalPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtPrecioPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtReferenciaPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtCantidadPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtConceptoPartida)
        Me.pnIbam.Controls.Add(Me.Label17)
        Me.pnIbam.Controls.Add(Me.txtCcc6)
        Me.pnIbam.Controls.Add(Me.txtCcc1)
        Me.pnIbam.Controls.Add(Me.txtCcc5)
        Me.pnIbam.Controls.Add(Me.txtCcc2)
        Me.pnIbam.Controls.Add(Me.txtCcc4)
        Me.pnIbam.Controls.Add(Me.txtCcc3)
        Me.pnMencion.Controls.Add(Me.lbMencion)
        Me.pnMencion.Controls.Add(Me.lbIdMencion)
        Me.pnPlazos.Controls.Add(Me.txtPlazos)
        Me.pnPlazos.Controls.Add(Me.Label20)
        Me.pnPlazos.Controls.Add(Me.Label19)
        Me.pnPlazos.Controls.Add(Me.txtPlazo4)
        Me.pnPlazos.Controls.Add(Me.txtPlazo3)
        Me.pnPlazos.Controls.Add(Me.txtPlazo2)
        Me.pnPlazos.Controls.Add(Me.txtPlazo1)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btmImprimir, Me.btnGuardarPdf, Me.btnEnviarEmail, Me.btnEliminar, Me.ToolStripSeparator1, Me.btnConvertirFactura, Me.ToolStripSeparator2})
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1241, 812)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbidProforma, Me.chBloqueo, Me.gb4, Me.Label2, Me.gb3, Me.gb2, Me.gb1, Me.ToolStrip1})
        Me.gb3.Controls.Add(Me.txtTotalProforma)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Proforma"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
