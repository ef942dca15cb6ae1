Partial Class frmEditarPresupuesto
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
        Me.lbTiempoBusquedaProducto = New System.Windows.Forms.Label()
        Me.btnBuscarPartida = New System.Windows.Forms.Button()
        Me.lbTipoRetencionPartida = New System.Windows.Forms.Label()
        Me.lbTipoPartida = New System.Windows.Forms.Label()
        Me.lbIdMaterial = New System.Windows.Forms.Label()
        Me.lbidpartida = New System.Windows.Forms.Label()
        Me.lbtipoIvaPartida = New System.Windows.Forms.Label()
        Me.btnCancelarPartida = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRetPartida = New System.Windows.Forms.ComboBox()
        Me.txtIvaPartida = New System.Windows.Forms.ComboBox()
        Me.txtTotalPartida = New System.Windows.Forms.TextBox()
        Me.txtDtoPartida = New System.Windows.Forms.TextBox()
        Me.txtSubTotalPartida = New System.Windows.Forms.TextBox()
        Me.txtPrecioPartida = New System.Windows.Forms.TextBox()
        Me.txtReferenciaPartida = New System.Windows.Forms.TextBox()
        Me.txtCantidadPartida = New System.Windows.Forms.TextBox()
        Me.txtConceptoPartida = New System.Windows.Forms.TextBox()
        Me.lbidProyecto = New System.Windows.Forms.Label()
        Me.btnEliminarPartida = New System.Windows.Forms.Button()
        Me.btnModificarPartida = New System.Windows.Forms.Button()
        Me.btnAñadirPartida = New System.Windows.Forms.Button()
        Me.lvVencimientos = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader20 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader30 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.lvTotales = New System.Windows.Forms.ListView()
        Me.ColumnHeader21 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader22 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader23 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader24 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader25 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader26 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader27 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader28 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader29 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader12 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader3 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader4 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader5 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader6 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader7 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader8 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader9 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader10 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader2 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.ColumnHeader13 = (CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader))
        Me.txtTotalPresupuesto = New System.Windows.Forms.TextBox()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.lbidObra = New System.Windows.Forms.Label()
        Me.lbObra = New System.Windows.Forms.Label()
        Me.txtObra = New System.Windows.Forms.TextBox()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.lbIdClienteLocal = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.pnPlazos = New System.Windows.Forms.Panel()
        Me.txtPlazos = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtPlazo4 = New System.Windows.Forms.TextBox()
        Me.txtPlazo3 = New System.Windows.Forms.TextBox()
        Me.txtPlazo2 = New System.Windows.Forms.TextBox()
        Me.txtPlazo1 = New System.Windows.Forms.TextBox()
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
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtNombreCliente = New System.Windows.Forms.TextBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.lbid = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnEnviarEmail = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnGenerarOrdenTrabajo = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtEspecificaciones = New System.Windows.Forms.TextBox()
        Me.btnModificarEspecificaciones = New System.Windows.Forms.Button()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.gb4 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.chAceptado = New System.Windows.Forms.CheckBox()
        Me.gb3.SuspendLayout()
        Me.pnEditarPartida.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.pnPlazos.SuspendLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnIbam.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.gb4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Green
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(8, 30)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1191, 21)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Presupuesto"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(15, 763)
        Me.chBloqueo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(70, 19)
        Me.chBloqueo.TabIndex = 53
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(602, 762)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(385, 16)
        Me.Label12.TabIndex = 52
        Me.Label12.Text = "Total presupuesto..............................................................."
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.Label13)
        Me.gb3.Controls.Add(Me.pnEditarPartida)
        Me.gb3.Controls.Add(Me.lbidProyecto)
        Me.gb3.Controls.Add(Me.btnEliminarPartida)
        Me.gb3.Controls.Add(Me.btnModificarPartida)
        Me.gb3.Controls.Add(Me.btnAñadirPartida)
        Me.gb3.Controls.Add(Me.lvVencimientos)
        Me.gb3.Controls.Add(Me.lvTotales)
        Me.gb3.Controls.Add(Me.lvListado)
        Me.gb3.Location = New System.Drawing.Point(12, 280)
        Me.gb3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb3.Name = "gb3"
        Me.gb3.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb3.Size = New System.Drawing.Size(1188, 468)
        Me.gb3.TabIndex = 48
        Me.gb3.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(7, 378)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 15)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Vencimientos:"
        '
        'pnEditarPartida
        '
        Me.pnEditarPartida.Controls.Add(Me.lbTiempoBusquedaProducto)
        Me.pnEditarPartida.Controls.Add(Me.btnBuscarPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbTipoRetencionPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbTipoPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbIdMaterial)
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
        Me.pnEditarPartida.Controls.Add(Me.Label16)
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
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 81)
        Me.pnEditarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnEditarPartida.Name = "pnEditarPartida"
        Me.pnEditarPartida.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnEditarPartida.Size = New System.Drawing.Size(1188, 63)
        Me.pnEditarPartida.TabIndex = 11
        Me.pnEditarPartida.TabStop = False
        Me.pnEditarPartida.Visible = False
        '
        'lbTiempoBusquedaProducto
        '
        Me.lbTiempoBusquedaProducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusquedaProducto.Location = New System.Drawing.Point(36, 9)
        Me.lbTiempoBusquedaProducto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbTiempoBusquedaProducto.Name = "lbTiempoBusquedaProducto"
        Me.lbTiempoBusquedaProducto.Size = New System.Drawing.Size(14, 19)
        Me.lbTiempoBusquedaProducto.TabIndex = 96
        Me.lbTiempoBusquedaProducto.Text = "0"
        Me.lbTiempoBusquedaProducto.Visible = False
        '
        'btnBuscarPartida
        '
        Me.btnBuscarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarPartida.Location = New System.Drawing.Point(595, 33)
        Me.btnBuscarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBuscarPartida.Name = "btnBuscarPartida"
        Me.btnBuscarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnBuscarPartida.TabIndex = 20
        Me.btnBuscarPartida.UseVisualStyleBackColor = False
        '
        'lbTipoRetencionPartida
        '
        Me.lbTipoRetencionPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoRetencionPartida.Location = New System.Drawing.Point(839, 0)
        Me.lbTipoRetencionPartida.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbTipoRetencionPartida.Name = "lbTipoRetencionPartida"
        Me.lbTipoRetencionPartida.Size = New System.Drawing.Size(70, 15)
        Me.lbTipoRetencionPartida.TabIndex = 18
        Me.lbTipoRetencionPartida.Visible = False
        '
        'lbTipoPartida
        '
        Me.lbTipoPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoPartida.Location = New System.Drawing.Point(424, 9)
        Me.lbTipoPartida.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbTipoPartida.Name = "lbTipoPartida"
        Me.lbTipoPartida.Size = New System.Drawing.Size(135, 15)
        Me.lbTipoPartida.TabIndex = 17
        Me.lbTipoPartida.Visible = False
        '
        'lbIdMaterial
        '
        Me.lbIdMaterial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdMaterial.Location = New System.Drawing.Point(313, 9)
        Me.lbIdMaterial.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbIdMaterial.Name = "lbIdMaterial"
        Me.lbIdMaterial.Size = New System.Drawing.Size(35, 15)
        Me.lbIdMaterial.TabIndex = 17
        Me.lbIdMaterial.Visible = False
        '
        'lbidpartida
        '
        Me.lbidpartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidpartida.Location = New System.Drawing.Point(355, 9)
        Me.lbidpartida.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbidpartida.Name = "lbidpartida"
        Me.lbidpartida.Size = New System.Drawing.Size(35, 15)
        Me.lbidpartida.TabIndex = 17
        Me.lbidpartida.Visible = False
        '
        'lbtipoIvaPartida
        '
        Me.lbtipoIvaPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIvaPartida.Location = New System.Drawing.Point(744, 0)
        Me.lbtipoIvaPartida.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbtipoIvaPartida.Name = "lbtipoIvaPartida"
        Me.lbtipoIvaPartida.Size = New System.Drawing.Size(80, 15)
        Me.lbtipoIvaPartida.TabIndex = 17
        Me.lbtipoIvaPartida.Visible = False
        '
        'btnCancelarPartida
        '
        Me.btnCancelarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPartida.Location = New System.Drawing.Point(1157, 30)
        Me.btnCancelarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCancelarPartida.Name = "btnCancelarPartida"
        Me.btnCancelarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnCancelarPartida.TabIndex = 16
        Me.btnCancelarPartida.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarPartida.Location = New System.Drawing.Point(1130, 30)
        Me.btnAceptarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptarPartida.TabIndex = 15
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(1065, 14)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 15)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Ret.:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(1009, 14)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 15)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "IVA:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(917, 15)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 15)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Total:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(860, 15)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 15)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Dto:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(771, 15)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 15)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Subtotal:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(682, 15)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Precio:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 14)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(30, 15)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Ref.:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(621, 15)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 15)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Cant."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(117, 14)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 15)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Concepto:"
        '
        'txtRetPartida
        '
        Me.txtRetPartida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRetPartida.FormattingEnabled = True
        Me.txtRetPartida.Location = New System.Drawing.Point(1072, 32)
        Me.txtRetPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtRetPartida.Name = "txtRetPartida"
        Me.txtRetPartida.Size = New System.Drawing.Size(52, 23)
        Me.txtRetPartida.TabIndex = 14
        '
        'txtIvaPartida
        '
        Me.txtIvaPartida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIvaPartida.FormattingEnabled = True
        Me.txtIvaPartida.Location = New System.Drawing.Point(1015, 32)
        Me.txtIvaPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtIvaPartida.Name = "txtIvaPartida"
        Me.txtIvaPartida.Size = New System.Drawing.Size(52, 23)
        Me.txtIvaPartida.TabIndex = 13
        '
        'txtTotalPartida
        '
        Me.txtTotalPartida.Location = New System.Drawing.Point(920, 33)
        Me.txtTotalPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtTotalPartida.Name = "txtTotalPartida"
        Me.txtTotalPartida.ReadOnly = True
        Me.txtTotalPartida.Size = New System.Drawing.Size(89, 23)
        Me.txtTotalPartida.TabIndex = 12
        Me.txtTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDtoPartida
        '
        Me.txtDtoPartida.Location = New System.Drawing.Point(863, 33)
        Me.txtDtoPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtDtoPartida.Name = "txtDtoPartida"
        Me.txtDtoPartida.Size = New System.Drawing.Size(53, 23)
        Me.txtDtoPartida.TabIndex = 11
        Me.txtDtoPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSubTotalPartida
        '
        Me.txtSubTotalPartida.Location = New System.Drawing.Point(775, 33)
        Me.txtSubTotalPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtSubTotalPartida.Name = "txtSubTotalPartida"
        Me.txtSubTotalPartida.ReadOnly = True
        Me.txtSubTotalPartida.Size = New System.Drawing.Size(83, 23)
        Me.txtSubTotalPartida.TabIndex = 10
        Me.txtSubTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioPartida
        '
        Me.txtPrecioPartida.Location = New System.Drawing.Point(686, 33)
        Me.txtPrecioPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPrecioPartida.Name = "txtPrecioPartida"
        Me.txtPrecioPartida.Size = New System.Drawing.Size(83, 23)
        Me.txtPrecioPartida.TabIndex = 9
        Me.txtPrecioPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReferenciaPartida
        '
        Me.txtReferenciaPartida.Location = New System.Drawing.Point(7, 33)
        Me.txtReferenciaPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtReferenciaPartida.Name = "txtReferenciaPartida"
        Me.txtReferenciaPartida.Size = New System.Drawing.Size(106, 23)
        Me.txtReferenciaPartida.TabIndex = 6
        '
        'txtCantidadPartida
        '
        Me.txtCantidadPartida.Location = New System.Drawing.Point(624, 33)
        Me.txtCantidadPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCantidadPartida.Name = "txtCantidadPartida"
        Me.txtCantidadPartida.Size = New System.Drawing.Size(56, 23)
        Me.txtCantidadPartida.TabIndex = 8
        Me.txtCantidadPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConceptoPartida
        '
        Me.txtConceptoPartida.Location = New System.Drawing.Point(120, 33)
        Me.txtConceptoPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtConceptoPartida.Name = "txtConceptoPartida"
        Me.txtConceptoPartida.Size = New System.Drawing.Size(487, 23)
        Me.txtConceptoPartida.TabIndex = 7
        '
        'lbidProyecto
        '
        Me.lbidProyecto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidProyecto.Location = New System.Drawing.Point(771, 18)
        Me.lbidProyecto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbidProyecto.Name = "lbidProyecto"
        Me.lbidProyecto.Size = New System.Drawing.Size(35, 15)
        Me.lbidProyecto.TabIndex = 17
        Me.lbidProyecto.Visible = False
        '
        'btnEliminarPartida
        '
        Me.btnEliminarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarPartida.Location = New System.Drawing.Point(1100, 14)
        Me.btnEliminarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnEliminarPartida.Name = "btnEliminarPartida"
        Me.btnEliminarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnEliminarPartida.TabIndex = 5
        Me.btnEliminarPartida.UseVisualStyleBackColor = False
        '
        'btnModificarPartida
        '
        Me.btnModificarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarPartida.Location = New System.Drawing.Point(1129, 14)
        Me.btnModificarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnModificarPartida.Name = "btnModificarPartida"
        Me.btnModificarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnModificarPartida.TabIndex = 4
        Me.btnModificarPartida.UseVisualStyleBackColor = False
        '
        'btnAñadirPartida
        '
        Me.btnAñadirPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirPartida.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirPartida.Location = New System.Drawing.Point(1157, 14)
        Me.btnAñadirPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAñadirPartida.Name = "btnAñadirPartida"
        Me.btnAñadirPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnAñadirPartida.TabIndex = 3
        Me.btnAñadirPartida.UseVisualStyleBackColor = False
        '
        'lvVencimientos
        '
        Me.lvVencimientos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvVencimientos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader20, Me.ColumnHeader30})
        Me.lvVencimientos.FullRowSelect = True
        Me.lvVencimientos.GridLines = True
        Me.lvVencimientos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvVencimientos.Location = New System.Drawing.Point(99, 375)
        Me.lvVencimientos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvVencimientos.Name = "lvVencimientos"
        Me.lvVencimientos.Size = New System.Drawing.Size(226, 88)
        Me.lvVencimientos.TabIndex = 10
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
        'lvTotales
        '
        Me.lvTotales.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvTotales.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29})
        Me.lvTotales.FullRowSelect = True
        Me.lvTotales.GridLines = True
        Me.lvTotales.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTotales.Location = New System.Drawing.Point(586, 374)
        Me.lvTotales.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvTotales.Name = "lvTotales"
        Me.lvTotales.Size = New System.Drawing.Size(595, 88)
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
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader12, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader2, Me.ColumnHeader13})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.Location = New System.Drawing.Point(7, 47)
        Me.lvListado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(1173, 327)
        Me.lvListado.TabIndex = 10
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Referencia"
        Me.ColumnHeader12.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 440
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
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "tipo"
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "idMaterial"
        Me.ColumnHeader13.Width = 0
        '
        'txtTotalPresupuesto
        '
        Me.txtTotalPresupuesto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalPresupuesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalPresupuesto.Location = New System.Drawing.Point(1066, 757)
        Me.txtTotalPresupuesto.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtTotalPresupuesto.Name = "txtTotalPresupuesto"
        Me.txtTotalPresupuesto.Size = New System.Drawing.Size(133, 22)
        Me.txtTotalPresupuesto.TabIndex = 51
        Me.txtTotalPresupuesto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.lbidObra)
        Me.gb2.Controls.Add(Me.lbObra)
        Me.gb2.Controls.Add(Me.txtObra)
        Me.gb2.Controls.Add(Me.btnBuscarCliente)
        Me.gb2.Controls.Add(Me.lbIdClienteLocal)
        Me.gb2.Controls.Add(Me.GroupBox6)
        Me.gb2.Controls.Add(Me.Label15)
        Me.gb2.Controls.Add(Me.txtNombreCliente)
        Me.gb2.Location = New System.Drawing.Point(12, 144)
        Me.gb2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb2.Name = "gb2"
        Me.gb2.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb2.Size = New System.Drawing.Size(1188, 136)
        Me.gb2.TabIndex = 47
        Me.gb2.TabStop = False
        '
        'lbidObra
        '
        Me.lbidObra.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidObra.Location = New System.Drawing.Point(573, 63)
        Me.lbidObra.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbidObra.Name = "lbidObra"
        Me.lbidObra.Size = New System.Drawing.Size(31, 17)
        Me.lbidObra.TabIndex = 2
        Me.lbidObra.Text = "0"
        Me.lbidObra.Visible = False
        '
        'lbObra
        '
        Me.lbObra.AutoSize = True
        Me.lbObra.Location = New System.Drawing.Point(10, 63)
        Me.lbObra.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbObra.Name = "lbObra"
        Me.lbObra.Size = New System.Drawing.Size(36, 15)
        Me.lbObra.TabIndex = 45
        Me.lbObra.Text = "Obra:"
        '
        'txtObra
        '
        Me.txtObra.Location = New System.Drawing.Point(72, 60)
        Me.txtObra.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtObra.Name = "txtObra"
        Me.txtObra.Size = New System.Drawing.Size(765, 23)
        Me.txtObra.TabIndex = 1
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(803, 21)
        Me.btnBuscarCliente.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(26, 25)
        Me.btnBuscarCliente.TabIndex = 2
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'lbIdClienteLocal
        '
        Me.lbIdClienteLocal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdClienteLocal.Location = New System.Drawing.Point(433, 12)
        Me.lbIdClienteLocal.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbIdClienteLocal.Name = "lbIdClienteLocal"
        Me.lbIdClienteLocal.Size = New System.Drawing.Size(31, 17)
        Me.lbIdClienteLocal.TabIndex = 2
        Me.lbIdClienteLocal.Text = "0"
        Me.lbIdClienteLocal.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.pnPlazos)
        Me.GroupBox6.Controls.Add(Me.chImprIbam)
        Me.GroupBox6.Controls.Add(Me.txtFormaPago)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.pnIbam)
        Me.GroupBox6.Location = New System.Drawing.Point(845, 13)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Size = New System.Drawing.Size(336, 117)
        Me.GroupBox6.TabIndex = 30
        Me.GroupBox6.TabStop = False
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
        Me.pnPlazos.Location = New System.Drawing.Point(14, 50)
        Me.pnPlazos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnPlazos.Name = "pnPlazos"
        Me.pnPlazos.Size = New System.Drawing.Size(318, 29)
        Me.pnPlazos.TabIndex = 26
        Me.pnPlazos.Visible = False
        '
        'txtPlazos
        '
        Me.txtPlazos.Location = New System.Drawing.Point(62, 3)
        Me.txtPlazos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazos.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtPlazos.Name = "txtPlazos"
        Me.txtPlazos.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazos.TabIndex = 38
        Me.txtPlazos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(284, 8)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(28, 15)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "dias"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 5)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(43, 15)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "Plazos:"
        '
        'txtPlazo4
        '
        Me.txtPlazo4.Location = New System.Drawing.Point(239, 5)
        Me.txtPlazo4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazo4.MaxLength = 4
        Me.txtPlazo4.Name = "txtPlazo4"
        Me.txtPlazo4.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo4.TabIndex = 27
        Me.txtPlazo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo4.Visible = False
        '
        'txtPlazo3
        '
        Me.txtPlazo3.Location = New System.Drawing.Point(195, 5)
        Me.txtPlazo3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazo3.MaxLength = 4
        Me.txtPlazo3.Name = "txtPlazo3"
        Me.txtPlazo3.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo3.TabIndex = 28
        Me.txtPlazo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo3.Visible = False
        '
        'txtPlazo2
        '
        Me.txtPlazo2.Location = New System.Drawing.Point(150, 5)
        Me.txtPlazo2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazo2.MaxLength = 4
        Me.txtPlazo2.Name = "txtPlazo2"
        Me.txtPlazo2.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo2.TabIndex = 29
        Me.txtPlazo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo2.Visible = False
        '
        'txtPlazo1
        '
        Me.txtPlazo1.Location = New System.Drawing.Point(106, 5)
        Me.txtPlazo1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazo1.MaxLength = 4
        Me.txtPlazo1.Name = "txtPlazo1"
        Me.txtPlazo1.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo1.TabIndex = 30
        Me.txtPlazo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo1.Visible = False
        '
        'chImprIbam
        '
        Me.chImprIbam.AutoSize = True
        Me.chImprIbam.Location = New System.Drawing.Point(14, 54)
        Me.chImprIbam.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chImprIbam.Name = "chImprIbam"
        Me.chImprIbam.Size = New System.Drawing.Size(242, 19)
        Me.chImprIbam.TabIndex = 47
        Me.chImprIbam.Text = "Imbrimir Iban de la Empresa en la factura"
        Me.chImprIbam.UseVisualStyleBackColor = True
        Me.chImprIbam.Visible = False
        '
        'txtFormaPago
        '
        Me.txtFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtFormaPago.FormattingEnabled = True
        Me.txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE", "CONFIRMING"})
        Me.txtFormaPago.Location = New System.Drawing.Point(112, 20)
        Me.txtFormaPago.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(177, 23)
        Me.txtFormaPago.TabIndex = 46
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 22)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 15)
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
        Me.pnIbam.Location = New System.Drawing.Point(14, 84)
        Me.pnIbam.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnIbam.Name = "pnIbam"
        Me.pnIbam.Size = New System.Drawing.Size(318, 24)
        Me.pnIbam.TabIndex = 44
        Me.pnIbam.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 3)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(37, 15)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "IBAN:"
        '
        'txtCcc6
        '
        Me.txtCcc6.Location = New System.Drawing.Point(265, 0)
        Me.txtCcc6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc6.MaxLength = 4
        Me.txtCcc6.Name = "txtCcc6"
        Me.txtCcc6.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc6.TabIndex = 42
        '
        'txtCcc1
        '
        Me.txtCcc1.Location = New System.Drawing.Point(62, 0)
        Me.txtCcc1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc1.MaxLength = 4
        Me.txtCcc1.Name = "txtCcc1"
        Me.txtCcc1.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc1.TabIndex = 37
        Me.txtCcc1.Text = "ES"
        '
        'txtCcc5
        '
        Me.txtCcc5.Location = New System.Drawing.Point(224, 0)
        Me.txtCcc5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc5.MaxLength = 4
        Me.txtCcc5.Name = "txtCcc5"
        Me.txtCcc5.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc5.TabIndex = 41
        '
        'txtCcc2
        '
        Me.txtCcc2.Location = New System.Drawing.Point(102, 0)
        Me.txtCcc2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc2.MaxLength = 4
        Me.txtCcc2.Name = "txtCcc2"
        Me.txtCcc2.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc2.TabIndex = 38
        '
        'txtCcc4
        '
        Me.txtCcc4.Location = New System.Drawing.Point(183, 0)
        Me.txtCcc4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc4.MaxLength = 4
        Me.txtCcc4.Name = "txtCcc4"
        Me.txtCcc4.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc4.TabIndex = 40
        '
        'txtCcc3
        '
        Me.txtCcc3.Location = New System.Drawing.Point(142, 0)
        Me.txtCcc3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc3.MaxLength = 4
        Me.txtCcc3.Name = "txtCcc3"
        Me.txtCcc3.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc3.TabIndex = 39
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 25)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 15)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "Cliente:"
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.Location = New System.Drawing.Point(66, 22)
        Me.txtNombreCliente.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Size = New System.Drawing.Size(741, 23)
        Me.txtNombreCliente.TabIndex = 1
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtSerie)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.txtNumero)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Controls.Add(Me.txtFecha)
        Me.gb1.Controls.Add(Me.lbejercicio)
        Me.gb1.Location = New System.Drawing.Point(12, 98)
        Me.gb1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb1.Name = "gb1"
        Me.gb1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb1.Size = New System.Drawing.Size(1188, 46)
        Me.gb1.TabIndex = 50
        Me.gb1.TabStop = False
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(130, 16)
        Me.txtSerie.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(55, 23)
        Me.txtSerie.TabIndex = 13
        Me.txtSerie.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Numero:"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(74, 16)
        Me.txtNumero.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(55, 23)
        Me.txtNumero.TabIndex = 11
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1058, 20)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(1105, 16)
        Me.txtFecha.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(40, 23)
        Me.txtFecha.TabIndex = 8
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(1143, 20)
        Me.lbejercicio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 15)
        Me.lbejercicio.TabIndex = 7
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(665, 35)
        Me.lbid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(31, 17)
        Me.lbid.TabIndex = 2
        Me.lbid.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btmImprimir, Me.btnGuardarPdf, Me.btnEnviarEmail, Me.btnEliminar, Me.ToolStripSeparator1, Me.btnGenerarOrdenTrabajo})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1213, 25)
        Me.ToolStrip1.TabIndex = 49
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
        'btmImprimir
        '
        Me.btmImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImprimir.Image = My.Resources.Resources.document_print_4
        Me.btmImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImprimir.Name = "btmImprimir"
        Me.btmImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btmImprimir.Text = "Imprimir"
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
        'btnEnviarEmail
        '
        Me.btnEnviarEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarEmail.Image = My.Resources.Resources.email_go
        Me.btnEnviarEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnviarEmail.Name = "btnEnviarEmail"
        Me.btnEnviarEmail.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarEmail.Text = "Enviar por email"
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = My.Resources.Resources.document_quick_restart
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar factura"
        Me.btnEliminar.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnGenerarOrdenTrabajo
        '
        Me.btnGenerarOrdenTrabajo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGenerarOrdenTrabajo.Image = My.Resources.Resources.edit_find_and_replace_2
        Me.btnGenerarOrdenTrabajo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGenerarOrdenTrabajo.Name = "btnGenerarOrdenTrabajo"
        Me.btnGenerarOrdenTrabajo.Size = New System.Drawing.Size(23, 22)
        Me.btnGenerarOrdenTrabajo.Text = "Generar orden de trabajo"
        Me.btnGenerarOrdenTrabajo.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtEspecificaciones)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 789)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox5.Size = New System.Drawing.Size(1188, 82)
        Me.GroupBox5.TabIndex = 70
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Especificaciones"
        '
        'txtEspecificaciones
        '
        Me.txtEspecificaciones.BackColor = System.Drawing.Color.White
        Me.txtEspecificaciones.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEspecificaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEspecificaciones.Location = New System.Drawing.Point(20, 17)
        Me.txtEspecificaciones.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtEspecificaciones.Multiline = True
        Me.txtEspecificaciones.Name = "txtEspecificaciones"
        Me.txtEspecificaciones.ReadOnly = True
        Me.txtEspecificaciones.Size = New System.Drawing.Size(1161, 62)
        Me.txtEspecificaciones.TabIndex = 66
        '
        'btnModificarEspecificaciones
        '
        Me.btnModificarEspecificaciones.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarEspecificaciones.Image = My.Resources.Resources.draw_freehand
        Me.btnModificarEspecificaciones.Location = New System.Drawing.Point(1175, 793)
        Me.btnModificarEspecificaciones.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnModificarEspecificaciones.Name = "btnModificarEspecificaciones"
        Me.btnModificarEspecificaciones.Size = New System.Drawing.Size(27, 27)
        Me.btnModificarEspecificaciones.TabIndex = 15
        Me.btnModificarEspecificaciones.UseVisualStyleBackColor = False
        '
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'gb4
        '
        Me.gb4.Controls.Add(Me.txtActividad)
        Me.gb4.Controls.Add(Me.Label14)
        Me.gb4.Location = New System.Drawing.Point(12, 52)
        Me.gb4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb4.Name = "gb4"
        Me.gb4.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb4.Size = New System.Drawing.Size(1188, 46)
        Me.gb4.TabIndex = 74
        Me.gb4.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(74, 15)
        Me.txtActividad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(1106, 23)
        Me.txtActividad.TabIndex = 95
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 18)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 15)
        Me.Label14.TabIndex = 94
        Me.Label14.Text = "Actividad:"
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(141, 35)
        Me.lbDestino.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(161, 17)
        Me.lbDestino.TabIndex = 2
        Me.lbDestino.Visible = False
        '
        'chAceptado
        '
        Me.chAceptado.AutoSize = True
        Me.chAceptado.BackColor = System.Drawing.Color.Transparent
        Me.chAceptado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chAceptado.ForeColor = System.Drawing.Color.Pink
        Me.chAceptado.Location = New System.Drawing.Point(1068, 30)
        Me.chAceptado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chAceptado.Name = "chAceptado"
        Me.chAceptado.Size = New System.Drawing.Size(110, 17)
        Me.chAceptado.TabIndex = 75
        Me.chAceptado.Text = "Pte de aceptar"
        Me.chAceptado.UseVisualStyleBackColor = False
        '
        'frmEditarPresupuesto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1213, 877)
        Me.Controls.Add(Me.btnModificarEspecificaciones)
        Me.Controls.Add(Me.chAceptado)
        Me.Controls.Add(Me.gb4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.txtTotalPresupuesto)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmEditarPresupuesto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar presupuesto"
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.pnEditarPartida.ResumeLayout(False)
        Me.pnEditarPartida.PerformLayout()
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.pnPlazos.ResumeLayout(False)
        Me.pnPlazos.PerformLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnIbam.ResumeLayout(False)
        Me.pnIbam.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.gb4.ResumeLayout(False)
        Me.gb4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
