<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarAlbaranPiezas
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chFacturado = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbidAlbaran = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnExportarExcel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnEnviarEmail = New System.Windows.Forms.ToolStripButton()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtNombreComercial = New System.Windows.Forms.TextBox()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.txtNumPedido = New System.Windows.Forms.TextBox()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
        Me.lbidpieza = New System.Windows.Forms.Label()
        Me.btnBuscarPieza = New System.Windows.Forms.Button()
        Me.txtIva = New System.Windows.Forms.ComboBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.txtDto = New System.Windows.Forms.TextBox()
        Me.txtSubTotal = New System.Windows.Forms.TextBox()
        Me.txtPrecio = New System.Windows.Forms.TextBox()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.lbTipoRetencionPartida = New System.Windows.Forms.Label()
        Me.lbFilaPartida = New System.Windows.Forms.Label()
        Me.lbtipoIvaPartida = New System.Windows.Forms.Label()
        Me.btnCancelarPartida = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnImportarPartidas = New System.Windows.Forms.Button()
        Me.btnEliminarPartida = New System.Windows.Forms.Button()
        Me.btnModificarPartida = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnAñadirPartida = New System.Windows.Forms.Button()
        Me.lvTotales = New System.Windows.Forms.ListView()
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtTotalAlbaran = New System.Windows.Forms.TextBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.gb3.SuspendLayout()
        Me.pnEditarPartida.SuspendLayout()
        Me.SuspendLayout()
        '
        'chFacturado
        '
        Me.chFacturado.AutoSize = True
        Me.chFacturado.BackColor = System.Drawing.Color.Green
        Me.chFacturado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chFacturado.ForeColor = System.Drawing.Color.Pink
        Me.chFacturado.Location = New System.Drawing.Point(712, 28)
        Me.chFacturado.Name = "chFacturado"
        Me.chFacturado.Size = New System.Drawing.Size(111, 17)
        Me.chFacturado.TabIndex = 67
        Me.chFacturado.Text = "Pte de facturar"
        Me.chFacturado.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Green
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(5, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(824, 18)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "Albaran"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Controls.Add(Me.txtFecha)
        Me.gb1.Controls.Add(Me.lbidAlbaran)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Controls.Add(Me.txtSerie)
        Me.gb1.Controls.Add(Me.txtNumero)
        Me.gb1.Controls.Add(Me.lbejercicio)
        Me.gb1.Location = New System.Drawing.Point(8, 45)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(821, 40)
        Me.gb1.TabIndex = 65
        Me.gb1.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(63, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(422, 21)
        Me.txtActividad.TabIndex = 95
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "Actividad:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(733, 13)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 8
        '
        'lbidAlbaran
        '
        Me.lbidAlbaran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidAlbaran.Location = New System.Drawing.Point(372, 0)
        Me.lbidAlbaran.Name = "lbidAlbaran"
        Me.lbidAlbaran.Size = New System.Drawing.Size(105, 15)
        Me.lbidAlbaran.TabIndex = 2
        Me.lbidAlbaran.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(508, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Numero/Serie:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(694, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(641, 13)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(48, 20)
        Me.txtSerie.TabIndex = 8
        Me.txtSerie.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(593, 13)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(48, 20)
        Me.txtNumero.TabIndex = 8
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(766, 16)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.btnExportarExcel, Me.ToolStripSeparator2, Me.btnEnviarEmail})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(835, 25)
        Me.ToolStrip1.TabIndex = 64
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
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = My.Resources.Resources.dialog_close_2
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar factura"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'btmImprimir
        '
        Me.btmImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImprimir.Image = My.Resources.Resources.document_print_4
        Me.btmImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImprimir.Name = "btmImprimir"
        Me.btmImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btmImprimir.Text = "Imprimir"
        Me.btmImprimir.Visible = False
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar en PDF"
        Me.btnGuardarPdf.Visible = False
        '
        'btnExportarExcel
        '
        Me.btnExportarExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExportarExcel.Image = My.Resources.Resources.application_vnd_ms_excel
        Me.btnExportarExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExportarExcel.Name = "btnExportarExcel"
        Me.btnExportarExcel.Size = New System.Drawing.Size(23, 22)
        Me.btnExportarExcel.Text = "Exportar a Excel"
        Me.btnExportarExcel.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        'gb2
        '
        Me.gb2.Controls.Add(Me.Label4)
        Me.gb2.Controls.Add(Me.btnBuscarCliente)
        Me.gb2.Controls.Add(Me.txtNombreComercial)
        Me.gb2.Controls.Add(Me.txtCif)
        Me.gb2.Controls.Add(Me.Label11)
        Me.gb2.Controls.Add(Me.lbidcliente)
        Me.gb2.Controls.Add(Me.txtNumPedido)
        Me.gb2.Location = New System.Drawing.Point(8, 86)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(821, 50)
        Me.gb2.TabIndex = 68
        Me.gb2.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 94
        Me.Label4.Text = "Cliente:"
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(149, 20)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 28
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'txtNombreComercial
        '
        Me.txtNombreComercial.Location = New System.Drawing.Point(177, 21)
        Me.txtNombreComercial.Name = "txtNombreComercial"
        Me.txtNombreComercial.ReadOnly = True
        Me.txtNombreComercial.Size = New System.Drawing.Size(407, 20)
        Me.txtNombreComercial.TabIndex = 0
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(63, 21)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(608, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Numero pedido:"
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(430, 3)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(36, 13)
        Me.lbidcliente.TabIndex = 17
        Me.lbidcliente.Visible = False
        '
        'txtNumPedido
        '
        Me.txtNumPedido.Location = New System.Drawing.Point(693, 21)
        Me.txtNumPedido.Name = "txtNumPedido"
        Me.txtNumPedido.Size = New System.Drawing.Size(122, 20)
        Me.txtNumPedido.TabIndex = 1
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.chBloqueo)
        Me.gb3.Controls.Add(Me.pnEditarPartida)
        Me.gb3.Controls.Add(Me.btnImportarPartidas)
        Me.gb3.Controls.Add(Me.btnEliminarPartida)
        Me.gb3.Controls.Add(Me.btnModificarPartida)
        Me.gb3.Controls.Add(Me.Label13)
        Me.gb3.Controls.Add(Me.btnAñadirPartida)
        Me.gb3.Controls.Add(Me.lvTotales)
        Me.gb3.Controls.Add(Me.txtTotalAlbaran)
        Me.gb3.Controls.Add(Me.lvListado)
        Me.gb3.Location = New System.Drawing.Point(8, 136)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(821, 410)
        Me.gb3.TabIndex = 69
        Me.gb3.TabStop = False
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(6, 387)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 62
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        '
        'pnEditarPartida
        '
        Me.pnEditarPartida.Controls.Add(Me.lbidpieza)
        Me.pnEditarPartida.Controls.Add(Me.btnBuscarPieza)
        Me.pnEditarPartida.Controls.Add(Me.txtIva)
        Me.pnEditarPartida.Controls.Add(Me.txtTotal)
        Me.pnEditarPartida.Controls.Add(Me.txtDto)
        Me.pnEditarPartida.Controls.Add(Me.txtSubTotal)
        Me.pnEditarPartida.Controls.Add(Me.txtPrecio)
        Me.pnEditarPartida.Controls.Add(Me.txtCantidad)
        Me.pnEditarPartida.Controls.Add(Me.txtConcepto)
        Me.pnEditarPartida.Controls.Add(Me.lbTipoRetencionPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbFilaPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbtipoIvaPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnCancelarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarPartida.Controls.Add(Me.Label10)
        Me.pnEditarPartida.Controls.Add(Me.Label9)
        Me.pnEditarPartida.Controls.Add(Me.Label8)
        Me.pnEditarPartida.Controls.Add(Me.Label7)
        Me.pnEditarPartida.Controls.Add(Me.Label6)
        Me.pnEditarPartida.Controls.Add(Me.Label5)
        Me.pnEditarPartida.Controls.Add(Me.Label12)
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 70)
        Me.pnEditarPartida.Name = "pnEditarPartida"
        Me.pnEditarPartida.Size = New System.Drawing.Size(821, 55)
        Me.pnEditarPartida.TabIndex = 11
        Me.pnEditarPartida.TabStop = False
        Me.pnEditarPartida.Visible = False
        '
        'lbidpieza
        '
        Me.lbidpieza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidpieza.Location = New System.Drawing.Point(71, 12)
        Me.lbidpieza.Name = "lbidpieza"
        Me.lbidpieza.Size = New System.Drawing.Size(30, 13)
        Me.lbidpieza.TabIndex = 100
        Me.lbidpieza.Visible = False
        '
        'btnBuscarPieza
        '
        Me.btnBuscarPieza.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPieza.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarPieza.Location = New System.Drawing.Point(406, 29)
        Me.btnBuscarPieza.Name = "btnBuscarPieza"
        Me.btnBuscarPieza.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarPieza.TabIndex = 19
        Me.btnBuscarPieza.UseVisualStyleBackColor = False
        '
        'txtIva
        '
        Me.txtIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIva.FormattingEnabled = True
        Me.txtIva.Location = New System.Drawing.Point(719, 28)
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(45, 21)
        Me.txtIva.TabIndex = 12
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(653, 29)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(65, 20)
        Me.txtTotal.TabIndex = 12
        Me.txtTotal.Text = " "
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDto
        '
        Me.txtDto.Location = New System.Drawing.Point(621, 29)
        Me.txtDto.Name = "txtDto"
        Me.txtDto.Size = New System.Drawing.Size(31, 20)
        Me.txtDto.TabIndex = 11
        Me.txtDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSubTotal
        '
        Me.txtSubTotal.Location = New System.Drawing.Point(554, 29)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.Size = New System.Drawing.Size(66, 20)
        Me.txtSubTotal.TabIndex = 99
        Me.txtSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(483, 29)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(70, 20)
        Me.txtPrecio.TabIndex = 10
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(428, 29)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(54, 20)
        Me.txtCantidad.TabIndex = 9
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConcepto
        '
        Me.txtConcepto.BackColor = System.Drawing.Color.Yellow
        Me.txtConcepto.Location = New System.Drawing.Point(12, 29)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(398, 20)
        Me.txtConcepto.TabIndex = 7
        '
        'lbTipoRetencionPartida
        '
        Me.lbTipoRetencionPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoRetencionPartida.Location = New System.Drawing.Point(719, 0)
        Me.lbTipoRetencionPartida.Name = "lbTipoRetencionPartida"
        Me.lbTipoRetencionPartida.Size = New System.Drawing.Size(60, 13)
        Me.lbTipoRetencionPartida.TabIndex = 18
        Me.lbTipoRetencionPartida.Visible = False
        '
        'lbFilaPartida
        '
        Me.lbFilaPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaPartida.Location = New System.Drawing.Point(186, 11)
        Me.lbFilaPartida.Name = "lbFilaPartida"
        Me.lbFilaPartida.Size = New System.Drawing.Size(30, 13)
        Me.lbFilaPartida.TabIndex = 17
        Me.lbFilaPartida.Visible = False
        '
        'lbtipoIvaPartida
        '
        Me.lbtipoIvaPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIvaPartida.Location = New System.Drawing.Point(638, 0)
        Me.lbtipoIvaPartida.Name = "lbtipoIvaPartida"
        Me.lbtipoIvaPartida.Size = New System.Drawing.Size(69, 13)
        Me.lbtipoIvaPartida.TabIndex = 17
        Me.lbtipoIvaPartida.Visible = False
        '
        'btnCancelarPartida
        '
        Me.btnCancelarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPartida.Location = New System.Drawing.Point(792, 26)
        Me.btnCancelarPartida.Name = "btnCancelarPartida"
        Me.btnCancelarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarPartida.TabIndex = 15
        Me.btnCancelarPartida.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarPartida.Location = New System.Drawing.Point(769, 26)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarPartida.TabIndex = 14
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(714, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "IVA:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(650, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Total:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(618, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Dto:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(547, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Subtotal:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(480, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Precio:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(428, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Cant."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Concepto:"
        '
        'btnImportarPartidas
        '
        Me.btnImportarPartidas.BackColor = System.Drawing.SystemColors.Control
        Me.btnImportarPartidas.Image = My.Resources.Resources.application_put
        Me.btnImportarPartidas.Location = New System.Drawing.Point(697, 12)
        Me.btnImportarPartidas.Name = "btnImportarPartidas"
        Me.btnImportarPartidas.Size = New System.Drawing.Size(23, 23)
        Me.btnImportarPartidas.TabIndex = 5
        Me.btnImportarPartidas.UseVisualStyleBackColor = False
        '
        'btnEliminarPartida
        '
        Me.btnEliminarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarPartida.Location = New System.Drawing.Point(743, 12)
        Me.btnEliminarPartida.Name = "btnEliminarPartida"
        Me.btnEliminarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarPartida.TabIndex = 5
        Me.btnEliminarPartida.UseVisualStyleBackColor = False
        '
        'btnModificarPartida
        '
        Me.btnModificarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarPartida.Location = New System.Drawing.Point(768, 12)
        Me.btnModificarPartida.Name = "btnModificarPartida"
        Me.btnModificarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarPartida.TabIndex = 4
        Me.btnModificarPartida.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(508, 383)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(133, 16)
        Me.Label13.TabIndex = 60
        Me.Label13.Text = "Total albaran........"
        '
        'btnAñadirPartida
        '
        Me.btnAñadirPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirPartida.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirPartida.Location = New System.Drawing.Point(792, 12)
        Me.btnAñadirPartida.Name = "btnAñadirPartida"
        Me.btnAñadirPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirPartida.TabIndex = 3
        Me.btnAñadirPartida.UseVisualStyleBackColor = False
        '
        'lvTotales
        '
        Me.lvTotales.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvTotales.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader29})
        Me.lvTotales.FullRowSelect = True
        Me.lvTotales.GridLines = True
        Me.lvTotales.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTotales.HideSelection = False
        Me.lvTotales.Location = New System.Drawing.Point(511, 281)
        Me.lvTotales.Name = "lvTotales"
        Me.lvTotales.Size = New System.Drawing.Size(304, 94)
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
        'txtTotalAlbaran
        '
        Me.txtTotalAlbaran.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotalAlbaran.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalAlbaran.Location = New System.Drawing.Point(701, 384)
        Me.txtTotalAlbaran.Name = "txtTotalAlbaran"
        Me.txtTotalAlbaran.Size = New System.Drawing.Size(114, 15)
        Me.txtTotalAlbaran.TabIndex = 59
        Me.txtTotalAlbaran.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader2})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 41)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(809, 229)
        Me.lvListado.TabIndex = 10
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 420
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cant."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 45
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Precio"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 72
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Subtotal"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 72
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Dto"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 48
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Total"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 72
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "IVA"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 50
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "idPartidaParte"
        Me.ColumnHeader10.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "conceptoConfirmado "
        Me.ColumnHeader2.Width = 0
        '
        'frmEditarAlbaranPiezas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(835, 551)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.chFacturado)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarAlbaranPiezas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Albaran"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.pnEditarPartida.ResumeLayout(False)
        Me.pnEditarPartida.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chFacturado As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbidAlbaran As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents lbejercicio As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAñadir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btmImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExportarExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEnviarEmail As System.Windows.Forms.ToolStripButton
    Friend WithEvents gb2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents txtCif As System.Windows.Forms.TextBox
    Friend WithEvents gb3 As System.Windows.Forms.GroupBox
    Friend WithEvents pnEditarPartida As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscarPieza As System.Windows.Forms.Button
    Friend WithEvents txtIva As System.Windows.Forms.ComboBox
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtDto As System.Windows.Forms.TextBox
    Friend WithEvents txtSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecio As System.Windows.Forms.TextBox
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents lbTipoRetencionPartida As System.Windows.Forms.Label
    Friend WithEvents lbFilaPartida As System.Windows.Forms.Label
    Friend WithEvents lbtipoIvaPartida As System.Windows.Forms.Label
    Friend WithEvents btnCancelarPartida As System.Windows.Forms.Button
    Friend WithEvents btnAceptarPartida As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnImportarPartidas As System.Windows.Forms.Button
    Friend WithEvents btnEliminarPartida As System.Windows.Forms.Button
    Friend WithEvents btnModificarPartida As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnAñadirPartida As System.Windows.Forms.Button
    Friend WithEvents lvTotales As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtTotalAlbaran As System.Windows.Forms.TextBox
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBloqueo As System.Windows.Forms.CheckBox
    Friend WithEvents lbidcliente As System.Windows.Forms.Label
    Friend WithEvents lbidpieza As System.Windows.Forms.Label
    Friend WithEvents txtNombreComercial As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtNumPedido As System.Windows.Forms.TextBox
End Class
