Partial Class frmEditarPartidasPresupuestoEx
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditarPartidasPresupuestoEx))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.txtReferencia = New System.Windows.Forms.TextBox()
        Me.btnBuscarServicio = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDetalle = New System.Windows.Forms.TextBox()
        Me.gbPartida = New System.Windows.Forms.GroupBox()
        Me.gbGenerarDetalle = New System.Windows.Forms.GroupBox()
        Me.chMedidasMaterial = New System.Windows.Forms.CheckBox()
        Me.chCantidadMaterial = New System.Windows.Forms.CheckBox()
        Me.btnGenerarDetalle = New System.Windows.Forms.Button()
        Me.lbTipoRetencion = New System.Windows.Forms.Label()
        Me.lbTiempoBusquedaServicio = New System.Windows.Forms.Label()
        Me.lbtipoIva = New System.Windows.Forms.Label()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbFecha = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRet = New System.Windows.Forms.ComboBox()
        Me.txtIva = New System.Windows.Forms.ComboBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.txtDto = New System.Windows.Forms.TextBox()
        Me.txtSubTotal = New System.Windows.Forms.TextBox()
        Me.txtPrecio = New System.Windows.Forms.TextBox()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.tcPartida = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.pnEditarServicio = New System.Windows.Forms.GroupBox()
        Me.lbFilaServicio = New System.Windows.Forms.Label()
        Me.btnBuscarObrero = New System.Windows.Forms.Button()
        Me.txtNombreObrero = New System.Windows.Forms.TextBox()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.lbIdObrero = New System.Windows.Forms.Label()
        Me.btnCancelarServicio = New System.Windows.Forms.Button()
        Me.btnAceptarServicio = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtHorasServicio = New System.Windows.Forms.TextBox()
        Me.txtPrecioServicio = New System.Windows.Forms.TextBox()
        Me.txtTotalServicio = New System.Windows.Forms.TextBox()
        Me.btnEliminarServicio = New System.Windows.Forms.Button()
        Me.btnModificarServicio = New System.Windows.Forms.Button()
        Me.btnAñadirServicio = New System.Windows.Forms.Button()
        Me.lvListadoServicio = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbSumaTotalServicio = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pnEditarMaterial = New System.Windows.Forms.GroupBox()
        Me.pnCantidadMaterial = New System.Windows.Forms.Panel()
        Me.txtCantidadMaterial = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbTiempoBusquedaMaterial = New System.Windows.Forms.Label()
        Me.btnBuscarMaterial = New System.Windows.Forms.Button()
        Me.txtImporteMaterial = New System.Windows.Forms.TextBox()
        Me.txtPrecioMaterial = New System.Windows.Forms.TextBox()
        Me.txtConceptoMaterial = New System.Windows.Forms.TextBox()
        Me.txtReferenciaMaterial = New System.Windows.Forms.TextBox()
        Me.lbUnidad = New System.Windows.Forms.Label()
        Me.lbFilaMaterial = New System.Windows.Forms.Label()
        Me.lbidMaterial = New System.Windows.Forms.Label()
        Me.btnCancelarMaterial = New System.Windows.Forms.Button()
        Me.btnAceptarMaterial = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnMetrosCuadrados = New System.Windows.Forms.Panel()
        Me.txtMedida2Material = New System.Windows.Forms.TextBox()
        Me.txtMedida1Material = New System.Windows.Forms.TextBox()
        Me.lbmedidas = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnMetrosLineales = New System.Windows.Forms.Panel()
        Me.txtMLinealesMaterial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnEliminarMaterial = New System.Windows.Forms.Button()
        Me.btnModificarMaterial = New System.Windows.Forms.Button()
        Me.btnAñadirMaterial = New System.Windows.Forms.Button()
        Me.lvListadoMaterial = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbSumaTotalMateriales = New System.Windows.Forms.Label()
        Me.gbPartida.SuspendLayout()
        Me.gbGenerarDetalle.SuspendLayout()
        Me.tcPartida.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnEditarServicio.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnEditarMaterial.SuspendLayout()
        Me.pnCantidadMaterial.SuspendLayout()
        Me.pnMetrosCuadrados.SuspendLayout()
        Me.pnMetrosLineales.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Referencia:"
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(108, 31)
        Me.txtConcepto.MaxLength = 150
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(708, 20)
        Me.txtConcepto.TabIndex = 1
        '
        'txtReferencia
        '
        Me.txtReferencia.Location = New System.Drawing.Point(17, 31)
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(85, 20)
        Me.txtReferencia.TabIndex = 0
        '
        'btnBuscarServicio
        '
        Me.btnBuscarServicio.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarServicio.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarServicio.Location = New System.Drawing.Point(813, 31)
        Me.btnBuscarServicio.Name = "btnBuscarServicio"
        Me.btnBuscarServicio.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarServicio.TabIndex = 21
        Me.btnBuscarServicio.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(59, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Detalle:"
        '
        'txtDetalle
        '
        Me.txtDetalle.Location = New System.Drawing.Point(108, 62)
        Me.txtDetalle.Multiline = True
        Me.txtDetalle.Name = "txtDetalle"
        Me.txtDetalle.Size = New System.Drawing.Size(723, 70)
        Me.txtDetalle.TabIndex = 2
        '
        'gbPartida
        '
        Me.gbPartida.Controls.Add(Me.btnBuscarServicio)
        Me.gbPartida.Controls.Add(Me.gbGenerarDetalle)
        Me.gbPartida.Controls.Add(Me.Label1)
        Me.gbPartida.Controls.Add(Me.lbTipoRetencion)
        Me.gbPartida.Controls.Add(Me.lbTiempoBusquedaServicio)
        Me.gbPartida.Controls.Add(Me.lbtipoIva)
        Me.gbPartida.Controls.Add(Me.txtConcepto)
        Me.gbPartida.Controls.Add(Me.lbFila)
        Me.gbPartida.Controls.Add(Me.Label2)
        Me.gbPartida.Controls.Add(Me.Label11)
        Me.gbPartida.Controls.Add(Me.lbFecha)
        Me.gbPartida.Controls.Add(Me.Label10)
        Me.gbPartida.Controls.Add(Me.txtReferencia)
        Me.gbPartida.Controls.Add(Me.Label9)
        Me.gbPartida.Controls.Add(Me.Label8)
        Me.gbPartida.Controls.Add(Me.txtDetalle)
        Me.gbPartida.Controls.Add(Me.Label7)
        Me.gbPartida.Controls.Add(Me.Label6)
        Me.gbPartida.Controls.Add(Me.Label5)
        Me.gbPartida.Controls.Add(Me.txtRet)
        Me.gbPartida.Controls.Add(Me.txtIva)
        Me.gbPartida.Controls.Add(Me.txtTotal)
        Me.gbPartida.Controls.Add(Me.txtDto)
        Me.gbPartida.Controls.Add(Me.txtSubTotal)
        Me.gbPartida.Controls.Add(Me.txtPrecio)
        Me.gbPartida.Controls.Add(Me.txtCantidad)
        Me.gbPartida.Location = New System.Drawing.Point(6, 373)
        Me.gbPartida.Name = "gbPartida"
        Me.gbPartida.Size = New System.Drawing.Size(837, 194)
        Me.gbPartida.TabIndex = 7
        Me.gbPartida.TabStop = False
        '
        'gbGenerarDetalle
        '
        Me.gbGenerarDetalle.Controls.Add(Me.chMedidasMaterial)
        Me.gbGenerarDetalle.Controls.Add(Me.chCantidadMaterial)
        Me.gbGenerarDetalle.Controls.Add(Me.btnGenerarDetalle)
        Me.gbGenerarDetalle.Location = New System.Drawing.Point(5, 87)
        Me.gbGenerarDetalle.Name = "gbGenerarDetalle"
        Me.gbGenerarDetalle.Size = New System.Drawing.Size(97, 100)
        Me.gbGenerarDetalle.TabIndex = 99
        Me.gbGenerarDetalle.TabStop = False
        '
        'chMedidasMaterial
        '
        Me.chMedidasMaterial.AutoSize = True
        Me.chMedidasMaterial.Checked = True
        Me.chMedidasMaterial.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chMedidasMaterial.Location = New System.Drawing.Point(20, 66)
        Me.chMedidasMaterial.Name = "chMedidasMaterial"
        Me.chMedidasMaterial.Size = New System.Drawing.Size(66, 17)
        Me.chMedidasMaterial.TabIndex = 99
        Me.chMedidasMaterial.Text = "Medidas"
        Me.chMedidasMaterial.UseVisualStyleBackColor = True
        '
        'chCantidadMaterial
        '
        Me.chCantidadMaterial.AutoSize = True
        Me.chCantidadMaterial.Checked = True
        Me.chCantidadMaterial.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chCantidadMaterial.Location = New System.Drawing.Point(20, 43)
        Me.chCantidadMaterial.Name = "chCantidadMaterial"
        Me.chCantidadMaterial.Size = New System.Drawing.Size(68, 17)
        Me.chCantidadMaterial.TabIndex = 99
        Me.chCantidadMaterial.Text = "Cantidad"
        Me.chCantidadMaterial.UseVisualStyleBackColor = True
        '
        'btnGenerarDetalle
        '
        Me.btnGenerarDetalle.Image = My.Resources.Resources.arrow_right
        Me.btnGenerarDetalle.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGenerarDetalle.Location = New System.Drawing.Point(1, 10)
        Me.btnGenerarDetalle.Name = "btnGenerarDetalle"
        Me.btnGenerarDetalle.Size = New System.Drawing.Size(93, 23)
        Me.btnGenerarDetalle.TabIndex = 98
        Me.btnGenerarDetalle.Text = "Generar"
        Me.btnGenerarDetalle.UseVisualStyleBackColor = True
        '
        'lbTipoRetencion
        '
        Me.lbTipoRetencion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoRetencion.Location = New System.Drawing.Point(747, 133)
        Me.lbTipoRetencion.Name = "lbTipoRetencion"
        Me.lbTipoRetencion.Size = New System.Drawing.Size(60, 13)
        Me.lbTipoRetencion.TabIndex = 36
        Me.lbTipoRetencion.Visible = False
        '
        'lbTiempoBusquedaServicio
        '
        Me.lbTiempoBusquedaServicio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusquedaServicio.Location = New System.Drawing.Point(84, 15)
        Me.lbTiempoBusquedaServicio.Name = "lbTiempoBusquedaServicio"
        Me.lbTiempoBusquedaServicio.Size = New System.Drawing.Size(12, 17)
        Me.lbTiempoBusquedaServicio.TabIndex = 97
        Me.lbTiempoBusquedaServicio.Text = "0"
        Me.lbTiempoBusquedaServicio.Visible = False
        '
        'lbtipoIva
        '
        Me.lbtipoIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIva.Location = New System.Drawing.Point(658, 133)
        Me.lbtipoIva.Name = "lbtipoIva"
        Me.lbtipoIva.Size = New System.Drawing.Size(69, 13)
        Me.lbtipoIva.TabIndex = 35
        Me.lbtipoIva.Visible = False
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(108, 179)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(43, 13)
        Me.lbFila.TabIndex = 0
        Me.lbFila.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(747, 145)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Ret.:"
        '
        'lbFecha
        '
        Me.lbFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFecha.Location = New System.Drawing.Point(13, 60)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(79, 13)
        Me.lbFecha.TabIndex = 0
        Me.lbFecha.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(691, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "IVA:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(591, 146)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Total:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(533, 146)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Dto:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(439, 146)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Subtotal:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(350, 146)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Precio:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(288, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Cant."
        '
        'txtRet
        '
        Me.txtRet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRet.FormattingEnabled = True
        Me.txtRet.Location = New System.Drawing.Point(753, 161)
        Me.txtRet.Name = "txtRet"
        Me.txtRet.Size = New System.Drawing.Size(54, 21)
        Me.txtRet.TabIndex = 9
        '
        'txtIva
        '
        Me.txtIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIva.FormattingEnabled = True
        Me.txtIva.Location = New System.Drawing.Point(696, 161)
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(52, 21)
        Me.txtIva.TabIndex = 8
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(594, 162)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(96, 20)
        Me.txtTotal.TabIndex = 7
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDto
        '
        Me.txtDto.Location = New System.Drawing.Point(536, 162)
        Me.txtDto.Name = "txtDto"
        Me.txtDto.Size = New System.Drawing.Size(52, 20)
        Me.txtDto.TabIndex = 6
        Me.txtDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSubTotal
        '
        Me.txtSubTotal.Location = New System.Drawing.Point(442, 162)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.Size = New System.Drawing.Size(88, 20)
        Me.txtSubTotal.TabIndex = 5
        Me.txtSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(353, 162)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(83, 20)
        Me.txtPrecio.TabIndex = 4
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(291, 162)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(56, 20)
        Me.txtCantidad.TabIndex = 3
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(819, 544)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 8
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'tcPartida
        '
        Me.tcPartida.Controls.Add(Me.TabPage1)
        Me.tcPartida.Controls.Add(Me.TabPage2)
        Me.tcPartida.Location = New System.Drawing.Point(6, 3)
        Me.tcPartida.Name = "tcPartida"
        Me.tcPartida.SelectedIndex = 0
        Me.tcPartida.Size = New System.Drawing.Size(837, 369)
        Me.tcPartida.TabIndex = 98
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(829, 343)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Sercicio"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.pnEditarServicio)
        Me.GroupBox4.Controls.Add(Me.btnEliminarServicio)
        Me.GroupBox4.Controls.Add(Me.btnModificarServicio)
        Me.GroupBox4.Controls.Add(Me.btnAñadirServicio)
        Me.GroupBox4.Controls.Add(Me.lvListadoServicio)
        Me.GroupBox4.Controls.Add(Me.lbSumaTotalServicio)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(822, 339)
        Me.GroupBox4.TabIndex = 13
        Me.GroupBox4.TabStop = False
        '
        'pnEditarServicio
        '
        Me.pnEditarServicio.Controls.Add(Me.lbFilaServicio)
        Me.pnEditarServicio.Controls.Add(Me.btnBuscarObrero)
        Me.pnEditarServicio.Controls.Add(Me.txtNombreObrero)
        Me.pnEditarServicio.Controls.Add(Me.txtCif)
        Me.pnEditarServicio.Controls.Add(Me.lbIdObrero)
        Me.pnEditarServicio.Controls.Add(Me.btnCancelarServicio)
        Me.pnEditarServicio.Controls.Add(Me.btnAceptarServicio)
        Me.pnEditarServicio.Controls.Add(Me.Label21)
        Me.pnEditarServicio.Controls.Add(Me.Label20)
        Me.pnEditarServicio.Controls.Add(Me.Label18)
        Me.pnEditarServicio.Controls.Add(Me.Label17)
        Me.pnEditarServicio.Controls.Add(Me.txtHorasServicio)
        Me.pnEditarServicio.Controls.Add(Me.txtPrecioServicio)
        Me.pnEditarServicio.Controls.Add(Me.txtTotalServicio)
        Me.pnEditarServicio.Location = New System.Drawing.Point(0, 91)
        Me.pnEditarServicio.Name = "pnEditarServicio"
        Me.pnEditarServicio.Size = New System.Drawing.Size(821, 55)
        Me.pnEditarServicio.TabIndex = 13
        Me.pnEditarServicio.TabStop = False
        Me.pnEditarServicio.Visible = False
        '
        'lbFilaServicio
        '
        Me.lbFilaServicio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaServicio.Location = New System.Drawing.Point(117, 11)
        Me.lbFilaServicio.Name = "lbFilaServicio"
        Me.lbFilaServicio.Size = New System.Drawing.Size(54, 13)
        Me.lbFilaServicio.TabIndex = 32
        Me.lbFilaServicio.Visible = False
        '
        'btnBuscarObrero
        '
        Me.btnBuscarObrero.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarObrero.Image = CType(resources.GetObject("btnBuscarObrero.Image"), System.Drawing.Image)
        Me.btnBuscarObrero.Location = New System.Drawing.Point(92, 27)
        Me.btnBuscarObrero.Name = "btnBuscarObrero"
        Me.btnBuscarObrero.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarObrero.TabIndex = 31
        Me.btnBuscarObrero.UseVisualStyleBackColor = False
        '
        'txtNombreObrero
        '
        Me.txtNombreObrero.Enabled = False
        Me.txtNombreObrero.Location = New System.Drawing.Point(117, 28)
        Me.txtNombreObrero.Name = "txtNombreObrero"
        Me.txtNombreObrero.ReadOnly = True
        Me.txtNombreObrero.Size = New System.Drawing.Size(374, 20)
        Me.txtNombreObrero.TabIndex = 30
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(6, 28)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 29
        '
        'lbIdObrero
        '
        Me.lbIdObrero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdObrero.Location = New System.Drawing.Point(62, 10)
        Me.lbIdObrero.Name = "lbIdObrero"
        Me.lbIdObrero.Size = New System.Drawing.Size(30, 13)
        Me.lbIdObrero.TabIndex = 17
        Me.lbIdObrero.Visible = False
        '
        'btnCancelarServicio
        '
        Me.btnCancelarServicio.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarServicio.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarServicio.Location = New System.Drawing.Point(792, 26)
        Me.btnCancelarServicio.Name = "btnCancelarServicio"
        Me.btnCancelarServicio.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarServicio.TabIndex = 10
        Me.btnCancelarServicio.UseVisualStyleBackColor = False
        '
        'btnAceptarServicio
        '
        Me.btnAceptarServicio.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarServicio.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarServicio.Location = New System.Drawing.Point(769, 26)
        Me.btnAceptarServicio.Name = "btnAceptarServicio"
        Me.btnAceptarServicio.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarServicio.TabIndex = 9
        Me.btnAceptarServicio.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(675, 11)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 13)
        Me.Label21.TabIndex = 22
        Me.Label21.Text = "Total servicio"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(578, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 13)
        Me.Label20.TabIndex = 22
        Me.Label20.Text = "Precio/hora:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(497, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(35, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Horas"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(42, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Obrero:"
        '
        'txtHorasServicio
        '
        Me.txtHorasServicio.Location = New System.Drawing.Point(497, 28)
        Me.txtHorasServicio.Name = "txtHorasServicio"
        Me.txtHorasServicio.Size = New System.Drawing.Size(74, 20)
        Me.txtHorasServicio.TabIndex = 0
        Me.txtHorasServicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioServicio
        '
        Me.txtPrecioServicio.Location = New System.Drawing.Point(577, 28)
        Me.txtPrecioServicio.Name = "txtPrecioServicio"
        Me.txtPrecioServicio.Size = New System.Drawing.Size(92, 20)
        Me.txtPrecioServicio.TabIndex = 1
        Me.txtPrecioServicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalServicio
        '
        Me.txtTotalServicio.Location = New System.Drawing.Point(675, 28)
        Me.txtTotalServicio.Name = "txtTotalServicio"
        Me.txtTotalServicio.ReadOnly = True
        Me.txtTotalServicio.Size = New System.Drawing.Size(88, 20)
        Me.txtTotalServicio.TabIndex = 2
        Me.txtTotalServicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnEliminarServicio
        '
        Me.btnEliminarServicio.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarServicio.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarServicio.Location = New System.Drawing.Point(742, 17)
        Me.btnEliminarServicio.Name = "btnEliminarServicio"
        Me.btnEliminarServicio.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarServicio.TabIndex = 14
        Me.btnEliminarServicio.UseVisualStyleBackColor = False
        '
        'btnModificarServicio
        '
        Me.btnModificarServicio.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarServicio.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarServicio.Location = New System.Drawing.Point(767, 17)
        Me.btnModificarServicio.Name = "btnModificarServicio"
        Me.btnModificarServicio.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarServicio.TabIndex = 13
        Me.btnModificarServicio.UseVisualStyleBackColor = False
        '
        'btnAñadirServicio
        '
        Me.btnAñadirServicio.AccessibleRole = System.Windows.Forms.AccessibleRole.WhiteSpace
        Me.btnAñadirServicio.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirServicio.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirServicio.Location = New System.Drawing.Point(791, 17)
        Me.btnAñadirServicio.Name = "btnAñadirServicio"
        Me.btnAñadirServicio.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirServicio.TabIndex = 12
        Me.btnAñadirServicio.UseVisualStyleBackColor = False
        '
        'lvListadoServicio
        '
        Me.lvListadoServicio.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lvListadoServicio.FullRowSelect = True
        Me.lvListadoServicio.GridLines = True
        Me.lvListadoServicio.HideSelection = False
        Me.lvListadoServicio.Location = New System.Drawing.Point(6, 52)
        Me.lvListadoServicio.Name = "lvListadoServicio"
        Me.lvListadoServicio.Size = New System.Drawing.Size(809, 270)
        Me.lvListadoServicio.TabIndex = 11
        Me.lvListadoServicio.UseCompatibleStateImageBehavior = False
        Me.lvListadoServicio.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "idObrero"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Obrero"
        Me.ColumnHeader9.Width = 480
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Horas"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 90
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Precio/hora"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader11.Width = 100
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Total servicio"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader12.Width = 110
        '
        'lbSumaTotalServicio
        '
        Me.lbSumaTotalServicio.Location = New System.Drawing.Point(682, 323)
        Me.lbSumaTotalServicio.Name = "lbSumaTotalServicio"
        Me.lbSumaTotalServicio.Size = New System.Drawing.Size(83, 13)
        Me.lbSumaTotalServicio.TabIndex = 17
        Me.lbSumaTotalServicio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(829, 343)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Calculo materiales"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pnEditarMaterial)
        Me.GroupBox2.Controls.Add(Me.btnEliminarMaterial)
        Me.GroupBox2.Controls.Add(Me.btnModificarMaterial)
        Me.GroupBox2.Controls.Add(Me.btnAñadirMaterial)
        Me.GroupBox2.Controls.Add(Me.lvListadoMaterial)
        Me.GroupBox2.Controls.Add(Me.lbSumaTotalMateriales)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(822, 339)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        '
        'pnEditarMaterial
        '
        Me.pnEditarMaterial.Controls.Add(Me.pnCantidadMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.lbTiempoBusquedaMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.btnBuscarMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.txtImporteMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.txtPrecioMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.txtConceptoMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.txtReferenciaMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.lbUnidad)
        Me.pnEditarMaterial.Controls.Add(Me.lbFilaMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.lbidMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.btnCancelarMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.btnAceptarMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.Label4)
        Me.pnEditarMaterial.Controls.Add(Me.Label12)
        Me.pnEditarMaterial.Controls.Add(Me.Label14)
        Me.pnEditarMaterial.Controls.Add(Me.Label15)
        Me.pnEditarMaterial.Controls.Add(Me.pnMetrosCuadrados)
        Me.pnEditarMaterial.Controls.Add(Me.pnMetrosLineales)
        Me.pnEditarMaterial.Location = New System.Drawing.Point(0, 91)
        Me.pnEditarMaterial.Name = "pnEditarMaterial"
        Me.pnEditarMaterial.Size = New System.Drawing.Size(821, 55)
        Me.pnEditarMaterial.TabIndex = 13
        Me.pnEditarMaterial.TabStop = False
        Me.pnEditarMaterial.Visible = False
        '
        'pnCantidadMaterial
        '
        Me.pnCantidadMaterial.Controls.Add(Me.txtCantidadMaterial)
        Me.pnCantidadMaterial.Controls.Add(Me.Label13)
        Me.pnCantidadMaterial.Location = New System.Drawing.Point(437, 11)
        Me.pnCantidadMaterial.Name = "pnCantidadMaterial"
        Me.pnCantidadMaterial.Size = New System.Drawing.Size(45, 37)
        Me.pnCantidadMaterial.TabIndex = 4
        '
        'txtCantidadMaterial
        '
        Me.txtCantidadMaterial.Location = New System.Drawing.Point(3, 17)
        Me.txtCantidadMaterial.Name = "txtCantidadMaterial"
        Me.txtCantidadMaterial.Size = New System.Drawing.Size(40, 20)
        Me.txtCantidadMaterial.TabIndex = 0
        Me.txtCantidadMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(1, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Cant."
        '
        'lbTiempoBusquedaMaterial
        '
        Me.lbTiempoBusquedaMaterial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusquedaMaterial.Location = New System.Drawing.Point(61, 14)
        Me.lbTiempoBusquedaMaterial.Name = "lbTiempoBusquedaMaterial"
        Me.lbTiempoBusquedaMaterial.Size = New System.Drawing.Size(12, 17)
        Me.lbTiempoBusquedaMaterial.TabIndex = 98
        Me.lbTiempoBusquedaMaterial.Text = "0"
        Me.lbTiempoBusquedaMaterial.Visible = False
        '
        'btnBuscarMaterial
        '
        Me.btnBuscarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarMaterial.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarMaterial.Location = New System.Drawing.Point(418, 28)
        Me.btnBuscarMaterial.Name = "btnBuscarMaterial"
        Me.btnBuscarMaterial.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarMaterial.TabIndex = 3
        Me.btnBuscarMaterial.UseVisualStyleBackColor = False
        '
        'txtImporteMaterial
        '
        Me.txtImporteMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtImporteMaterial.Enabled = False
        Me.txtImporteMaterial.Location = New System.Drawing.Point(685, 29)
        Me.txtImporteMaterial.Name = "txtImporteMaterial"
        Me.txtImporteMaterial.Size = New System.Drawing.Size(78, 20)
        Me.txtImporteMaterial.TabIndex = 8
        Me.txtImporteMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioMaterial
        '
        Me.txtPrecioMaterial.Location = New System.Drawing.Point(609, 29)
        Me.txtPrecioMaterial.Name = "txtPrecioMaterial"
        Me.txtPrecioMaterial.Size = New System.Drawing.Size(70, 20)
        Me.txtPrecioMaterial.TabIndex = 7
        Me.txtPrecioMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConceptoMaterial
        '
        Me.txtConceptoMaterial.Location = New System.Drawing.Point(79, 29)
        Me.txtConceptoMaterial.Name = "txtConceptoMaterial"
        Me.txtConceptoMaterial.ReadOnly = True
        Me.txtConceptoMaterial.Size = New System.Drawing.Size(345, 20)
        Me.txtConceptoMaterial.TabIndex = 2
        '
        'txtReferenciaMaterial
        '
        Me.txtReferenciaMaterial.Location = New System.Drawing.Point(7, 29)
        Me.txtReferenciaMaterial.Name = "txtReferenciaMaterial"
        Me.txtReferenciaMaterial.Size = New System.Drawing.Size(66, 20)
        Me.txtReferenciaMaterial.TabIndex = 1
        '
        'lbUnidad
        '
        Me.lbUnidad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbUnidad.Location = New System.Drawing.Point(784, 11)
        Me.lbUnidad.Name = "lbUnidad"
        Me.lbUnidad.Size = New System.Drawing.Size(30, 13)
        Me.lbUnidad.TabIndex = 17
        Me.lbUnidad.Visible = False
        '
        'lbFilaMaterial
        '
        Me.lbFilaMaterial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaMaterial.Location = New System.Drawing.Point(225, 11)
        Me.lbFilaMaterial.Name = "lbFilaMaterial"
        Me.lbFilaMaterial.Size = New System.Drawing.Size(54, 13)
        Me.lbFilaMaterial.TabIndex = 17
        Me.lbFilaMaterial.Visible = False
        '
        'lbidMaterial
        '
        Me.lbidMaterial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidMaterial.Location = New System.Drawing.Point(171, 11)
        Me.lbidMaterial.Name = "lbidMaterial"
        Me.lbidMaterial.Size = New System.Drawing.Size(30, 13)
        Me.lbidMaterial.TabIndex = 17
        Me.lbidMaterial.Visible = False
        '
        'btnCancelarMaterial
        '
        Me.btnCancelarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarMaterial.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarMaterial.Location = New System.Drawing.Point(792, 26)
        Me.btnCancelarMaterial.Name = "btnCancelarMaterial"
        Me.btnCancelarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarMaterial.TabIndex = 10
        Me.btnCancelarMaterial.UseVisualStyleBackColor = False
        '
        'btnAceptarMaterial
        '
        Me.btnAceptarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarMaterial.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarMaterial.Location = New System.Drawing.Point(769, 26)
        Me.btnAceptarMaterial.Name = "btnAceptarMaterial"
        Me.btnAceptarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarMaterial.TabIndex = 9
        Me.btnAceptarMaterial.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(683, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Importe:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(606, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Precio:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(76, 13)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Material"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 13)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 13)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Ref.:"
        '
        'pnMetrosCuadrados
        '
        Me.pnMetrosCuadrados.Controls.Add(Me.txtMedida2Material)
        Me.pnMetrosCuadrados.Controls.Add(Me.txtMedida1Material)
        Me.pnMetrosCuadrados.Controls.Add(Me.lbmedidas)
        Me.pnMetrosCuadrados.Controls.Add(Me.Label16)
        Me.pnMetrosCuadrados.Location = New System.Drawing.Point(483, 11)
        Me.pnMetrosCuadrados.Name = "pnMetrosCuadrados"
        Me.pnMetrosCuadrados.Size = New System.Drawing.Size(122, 39)
        Me.pnMetrosCuadrados.TabIndex = 6
        '
        'txtMedida2Material
        '
        Me.txtMedida2Material.Location = New System.Drawing.Point(69, 17)
        Me.txtMedida2Material.Name = "txtMedida2Material"
        Me.txtMedida2Material.Size = New System.Drawing.Size(50, 20)
        Me.txtMedida2Material.TabIndex = 1
        Me.txtMedida2Material.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMedida1Material
        '
        Me.txtMedida1Material.Location = New System.Drawing.Point(1, 16)
        Me.txtMedida1Material.Name = "txtMedida1Material"
        Me.txtMedida1Material.Size = New System.Drawing.Size(50, 20)
        Me.txtMedida1Material.TabIndex = 0
        Me.txtMedida1Material.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbmedidas
        '
        Me.lbmedidas.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbmedidas.Location = New System.Drawing.Point(1, 0)
        Me.lbmedidas.Name = "lbmedidas"
        Me.lbmedidas.Size = New System.Drawing.Size(118, 13)
        Me.lbmedidas.TabIndex = 14
        Me.lbmedidas.Text = "Medidas de salida"
        Me.lbmedidas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(53, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(14, 13)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "X"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnMetrosLineales
        '
        Me.pnMetrosLineales.Controls.Add(Me.txtMLinealesMaterial)
        Me.pnMetrosLineales.Controls.Add(Me.Label3)
        Me.pnMetrosLineales.Location = New System.Drawing.Point(484, 12)
        Me.pnMetrosLineales.Name = "pnMetrosLineales"
        Me.pnMetrosLineales.Size = New System.Drawing.Size(120, 38)
        Me.pnMetrosLineales.TabIndex = 5
        '
        'txtMLinealesMaterial
        '
        Me.txtMLinealesMaterial.Location = New System.Drawing.Point(3, 16)
        Me.txtMLinealesMaterial.Name = "txtMLinealesMaterial"
        Me.txtMLinealesMaterial.Size = New System.Drawing.Size(114, 20)
        Me.txtMLinealesMaterial.TabIndex = 0
        Me.txtMLinealesMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "M. Lineales"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEliminarMaterial
        '
        Me.btnEliminarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarMaterial.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarMaterial.Location = New System.Drawing.Point(742, 17)
        Me.btnEliminarMaterial.Name = "btnEliminarMaterial"
        Me.btnEliminarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarMaterial.TabIndex = 14
        Me.btnEliminarMaterial.UseVisualStyleBackColor = False
        '
        'btnModificarMaterial
        '
        Me.btnModificarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarMaterial.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarMaterial.Location = New System.Drawing.Point(767, 17)
        Me.btnModificarMaterial.Name = "btnModificarMaterial"
        Me.btnModificarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarMaterial.TabIndex = 13
        Me.btnModificarMaterial.UseVisualStyleBackColor = False
        '
        'btnAñadirMaterial
        '
        Me.btnAñadirMaterial.AccessibleRole = System.Windows.Forms.AccessibleRole.WhiteSpace
        Me.btnAñadirMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirMaterial.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirMaterial.Location = New System.Drawing.Point(791, 17)
        Me.btnAñadirMaterial.Name = "btnAñadirMaterial"
        Me.btnAñadirMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirMaterial.TabIndex = 12
        Me.btnAñadirMaterial.UseVisualStyleBackColor = False
        '
        'lvListadoMaterial
        '
        Me.lvListadoMaterial.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lvListadoMaterial.FullRowSelect = True
        Me.lvListadoMaterial.GridLines = True
        Me.lvListadoMaterial.HideSelection = False
        Me.lvListadoMaterial.Location = New System.Drawing.Point(6, 52)
        Me.lvListadoMaterial.Name = "lvListadoMaterial"
        Me.lvListadoMaterial.Size = New System.Drawing.Size(809, 270)
        Me.lvListadoMaterial.TabIndex = 11
        Me.lvListadoMaterial.UseCompatibleStateImageBehavior = False
        Me.lvListadoMaterial.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Referencia"
        Me.ColumnHeader2.Width = 68
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 363
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Cant."
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 43
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Medidas de salida"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 125
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Precio"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 75
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Total"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 80
        '
        'lbSumaTotalMateriales
        '
        Me.lbSumaTotalMateriales.Location = New System.Drawing.Point(682, 323)
        Me.lbSumaTotalMateriales.Name = "lbSumaTotalMateriales"
        Me.lbSumaTotalMateriales.Size = New System.Drawing.Size(83, 13)
        Me.lbSumaTotalMateriales.TabIndex = 17
        Me.lbSumaTotalMateriales.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmEditarPartidasPresupuestoEx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(851, 572)
        Me.Controls.Add(Me.tcPartida)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gbPartida)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarPartidasPresupuestoEx"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Partida"
        Me.gbPartida.ResumeLayout(False)
        Me.gbPartida.PerformLayout()
        Me.gbGenerarDetalle.ResumeLayout(False)
        Me.gbGenerarDetalle.PerformLayout()
        Me.tcPartida.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.pnEditarServicio.ResumeLayout(False)
        Me.pnEditarServicio.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.pnEditarMaterial.ResumeLayout(False)
        Me.pnEditarMaterial.PerformLayout()
        Me.pnCantidadMaterial.ResumeLayout(False)
        Me.pnCantidadMaterial.PerformLayout()
        Me.pnMetrosCuadrados.ResumeLayout(False)
        Me.pnMetrosCuadrados.PerformLayout()
        Me.pnMetrosLineales.ResumeLayout(False)
        Me.pnMetrosLineales.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
