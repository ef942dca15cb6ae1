<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarNomina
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditarNomina))
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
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
        Me.pnPlazos = New System.Windows.Forms.Panel()
        Me.txtPlazos = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtPlazo4 = New System.Windows.Forms.TextBox()
        Me.txtPlazo3 = New System.Windows.Forms.TextBox()
        Me.txtPlazo2 = New System.Windows.Forms.TextBox()
        Me.txtPlazo1 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lbidObrero = New System.Windows.Forms.Label()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.btnBuscarObrero = New System.Windows.Forms.Button()
        Me.txtNombreObrero = New System.Windows.Forms.TextBox()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtLiquidoPercibir = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCosteEmpresa = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtTotalDevengado = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtSeguridadSocialEmpresa = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtTotalTc1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnCosteEmpresa = New System.Windows.Forms.Panel()
        Me.txtTipoIrpf = New System.Windows.Forms.TextBox()
        Me.txtTributacionIrpf = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lbId = New System.Windows.Forms.Label()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.pnIbam.SuspendLayout()
        Me.pnPlazos.SuspendLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnCosteEmpresa.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Fuchsia
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(6, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(820, 16)
        Me.Label13.TabIndex = 63
        Me.Label13.Text = "Nomina"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(833, 25)
        Me.ToolStrip1.TabIndex = 61
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = CType(resources.GetObject("btnAñadir.Image"), System.Drawing.Image)
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nueva factura"
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = CType(resources.GetObject("btnEliminar.Image"), System.Drawing.Image)
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar factura"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btmImprimir
        '
        Me.btmImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImprimir.Image = CType(resources.GetObject("btmImprimir.Image"), System.Drawing.Image)
        Me.btmImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImprimir.Name = "btmImprimir"
        Me.btmImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btmImprimir.Text = "Imprimir factura"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = CType(resources.GetObject("btnGuardarPdf.Image"), System.Drawing.Image)
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar en PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtFecha)
        Me.GroupBox2.Controls.Add(Me.lbejercicio)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.btnBuscarObrero)
        Me.GroupBox2.Controls.Add(Me.txtNombreObrero)
        Me.GroupBox2.Controls.Add(Me.txtCif)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 71)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(821, 138)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(705, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(745, 13)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 32
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(778, 16)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 31
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtFormaPago)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.pnIbam)
        Me.GroupBox6.Controls.Add(Me.pnPlazos)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 37)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(533, 94)
        Me.GroupBox6.TabIndex = 30
        Me.GroupBox6.TabStop = False
        '
        'txtFormaPago
        '
        Me.txtFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtFormaPago.FormattingEnabled = True
        Me.txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "TRANSFERENCIA", "PAGARE", "CHEQUE", "CONFIRMING"})
        Me.txtFormaPago.Location = New System.Drawing.Point(96, 17)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(152, 21)
        Me.txtFormaPago.TabIndex = 46
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(81, 13)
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
        Me.pnIbam.Location = New System.Drawing.Point(254, 45)
        Me.pnIbam.Name = "pnIbam"
        Me.pnIbam.Size = New System.Drawing.Size(273, 21)
        Me.pnIbam.TabIndex = 44
        Me.pnIbam.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(7, 3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "IBAN:"
        '
        'txtCcc6
        '
        Me.txtCcc6.Location = New System.Drawing.Point(227, 0)
        Me.txtCcc6.MaxLength = 4
        Me.txtCcc6.Name = "txtCcc6"
        Me.txtCcc6.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc6.TabIndex = 42
        '
        'txtCcc1
        '
        Me.txtCcc1.Location = New System.Drawing.Point(53, 0)
        Me.txtCcc1.MaxLength = 4
        Me.txtCcc1.Name = "txtCcc1"
        Me.txtCcc1.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc1.TabIndex = 37
        Me.txtCcc1.Text = "ES"
        '
        'txtCcc5
        '
        Me.txtCcc5.Location = New System.Drawing.Point(192, 0)
        Me.txtCcc5.MaxLength = 4
        Me.txtCcc5.Name = "txtCcc5"
        Me.txtCcc5.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc5.TabIndex = 41
        '
        'txtCcc2
        '
        Me.txtCcc2.Location = New System.Drawing.Point(87, 0)
        Me.txtCcc2.MaxLength = 4
        Me.txtCcc2.Name = "txtCcc2"
        Me.txtCcc2.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc2.TabIndex = 38
        '
        'txtCcc4
        '
        Me.txtCcc4.Location = New System.Drawing.Point(157, 0)
        Me.txtCcc4.MaxLength = 4
        Me.txtCcc4.Name = "txtCcc4"
        Me.txtCcc4.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc4.TabIndex = 40
        '
        'txtCcc3
        '
        Me.txtCcc3.Location = New System.Drawing.Point(122, 0)
        Me.txtCcc3.MaxLength = 4
        Me.txtCcc3.Name = "txtCcc3"
        Me.txtCcc3.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc3.TabIndex = 39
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
        Me.pnPlazos.Location = New System.Drawing.Point(254, 15)
        Me.pnPlazos.Name = "pnPlazos"
        Me.pnPlazos.Size = New System.Drawing.Size(273, 25)
        Me.pnPlazos.TabIndex = 26
        Me.pnPlazos.Visible = False
        '
        'txtPlazos
        '
        Me.txtPlazos.Location = New System.Drawing.Point(53, 3)
        Me.txtPlazos.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtPlazos.Name = "txtPlazos"
        Me.txtPlazos.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazos.TabIndex = 38
        Me.txtPlazos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(243, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(26, 13)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "dias"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(7, 4)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "Plazos:"
        '
        'txtPlazo4
        '
        Me.txtPlazo4.Location = New System.Drawing.Point(205, 4)
        Me.txtPlazo4.MaxLength = 4
        Me.txtPlazo4.Name = "txtPlazo4"
        Me.txtPlazo4.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo4.TabIndex = 27
        Me.txtPlazo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo4.Visible = False
        '
        'txtPlazo3
        '
        Me.txtPlazo3.Location = New System.Drawing.Point(167, 4)
        Me.txtPlazo3.MaxLength = 4
        Me.txtPlazo3.Name = "txtPlazo3"
        Me.txtPlazo3.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo3.TabIndex = 28
        Me.txtPlazo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo3.Visible = False
        '
        'txtPlazo2
        '
        Me.txtPlazo2.Location = New System.Drawing.Point(129, 4)
        Me.txtPlazo2.MaxLength = 4
        Me.txtPlazo2.Name = "txtPlazo2"
        Me.txtPlazo2.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo2.TabIndex = 29
        Me.txtPlazo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo2.Visible = False
        '
        'txtPlazo1
        '
        Me.txtPlazo1.Location = New System.Drawing.Point(91, 4)
        Me.txtPlazo1.MaxLength = 4
        Me.txtPlazo1.Name = "txtPlazo1"
        Me.txtPlazo1.Size = New System.Drawing.Size(32, 20)
        Me.txtPlazo1.TabIndex = 30
        Me.txtPlazo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo1.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lbidObrero)
        Me.GroupBox4.Controls.Add(Me.lbCif)
        Me.GroupBox4.Controls.Add(Me.lbPoblacion)
        Me.GroupBox4.Controls.Add(Me.lbdireccion)
        Me.GroupBox4.Controls.Add(Me.lbCliente)
        Me.GroupBox4.Location = New System.Drawing.Point(550, 32)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 100)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Datos del obrero"
        '
        'lbidObrero
        '
        Me.lbidObrero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidObrero.Location = New System.Drawing.Point(226, 77)
        Me.lbidObrero.Name = "lbidObrero"
        Me.lbidObrero.Size = New System.Drawing.Size(27, 15)
        Me.lbidObrero.TabIndex = 2
        Me.lbidObrero.Visible = False
        '
        'lbCif
        '
        Me.lbCif.Location = New System.Drawing.Point(13, 65)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(240, 15)
        Me.lbCif.TabIndex = 2
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(13, 50)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacion.TabIndex = 2
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(13, 35)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(240, 15)
        Me.lbdireccion.TabIndex = 2
        '
        'lbCliente
        '
        Me.lbCliente.Location = New System.Drawing.Point(13, 20)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(240, 15)
        Me.lbCliente.TabIndex = 2
        '
        'btnBuscarObrero
        '
        Me.btnBuscarObrero.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarObrero.Image = CType(resources.GetObject("btnBuscarObrero.Image"), System.Drawing.Image)
        Me.btnBuscarObrero.Location = New System.Drawing.Point(95, 11)
        Me.btnBuscarObrero.Name = "btnBuscarObrero"
        Me.btnBuscarObrero.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarObrero.TabIndex = 28
        Me.btnBuscarObrero.UseVisualStyleBackColor = False
        '
        'txtNombreObrero
        '
        Me.txtNombreObrero.Enabled = False
        Me.txtNombreObrero.Location = New System.Drawing.Point(121, 12)
        Me.txtNombreObrero.Name = "txtNombreObrero"
        Me.txtNombreObrero.Size = New System.Drawing.Size(424, 20)
        Me.txtNombreObrero.TabIndex = 1
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(9, 12)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Controls.Add(Me.txtLiquidoPercibir)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtCosteEmpresa)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.pnCosteEmpresa)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 215)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(821, 179)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Blue
        Me.Panel4.Location = New System.Drawing.Point(6, 57)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(796, 2)
        Me.Panel4.TabIndex = 3
        '
        'txtLiquidoPercibir
        '
        Me.txtLiquidoPercibir.Location = New System.Drawing.Point(600, 31)
        Me.txtLiquidoPercibir.Name = "txtLiquidoPercibir"
        Me.txtLiquidoPercibir.Size = New System.Drawing.Size(101, 20)
        Me.txtLiquidoPercibir.TabIndex = 0
        Me.txtLiquidoPercibir.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(599, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Liquido a percibir:"
        '
        'txtCosteEmpresa
        '
        Me.txtCosteEmpresa.Location = New System.Drawing.Point(710, 31)
        Me.txtCosteEmpresa.Name = "txtCosteEmpresa"
        Me.txtCosteEmpresa.Size = New System.Drawing.Size(93, 20)
        Me.txtCosteEmpresa.TabIndex = 1
        Me.txtCosteEmpresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(708, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Coste empresa:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.txtTotalDevengado)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Location = New System.Drawing.Point(6, 63)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(798, 22)
        Me.Panel3.TabIndex = 2
        '
        'txtTotalDevengado
        '
        Me.txtTotalDevengado.Location = New System.Drawing.Point(697, 1)
        Me.txtTotalDevengado.Name = "txtTotalDevengado"
        Me.txtTotalDevengado.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalDevengado.TabIndex = 0
        Me.txtTotalDevengado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(678, 22)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Total devengado (Importe bruto):"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.txtSeguridadSocialEmpresa)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(6, 147)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(798, 22)
        Me.Panel2.TabIndex = 5
        '
        'txtSeguridadSocialEmpresa
        '
        Me.txtSeguridadSocialEmpresa.Location = New System.Drawing.Point(697, 1)
        Me.txtSeguridadSocialEmpresa.Name = "txtSeguridadSocialEmpresa"
        Me.txtSeguridadSocialEmpresa.Size = New System.Drawing.Size(100, 20)
        Me.txtSeguridadSocialEmpresa.TabIndex = 0
        Me.txtSeguridadSocialEmpresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(678, 22)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Seguridad social aportada por la empresa:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.txtTotalTc1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(6, 119)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(798, 22)
        Me.Panel1.TabIndex = 4
        '
        'txtTotalTc1
        '
        Me.txtTotalTc1.Location = New System.Drawing.Point(697, 1)
        Me.txtTotalTc1.Name = "txtTotalTc1"
        Me.txtTotalTc1.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalTc1.TabIndex = 0
        Me.txtTotalTc1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(678, 22)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Total TC1:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnCosteEmpresa
        '
        Me.pnCosteEmpresa.BackColor = System.Drawing.Color.White
        Me.pnCosteEmpresa.Controls.Add(Me.txtTipoIrpf)
        Me.pnCosteEmpresa.Controls.Add(Me.txtTributacionIrpf)
        Me.pnCosteEmpresa.Controls.Add(Me.Label7)
        Me.pnCosteEmpresa.Controls.Add(Me.Label1)
        Me.pnCosteEmpresa.Location = New System.Drawing.Point(6, 91)
        Me.pnCosteEmpresa.Name = "pnCosteEmpresa"
        Me.pnCosteEmpresa.Size = New System.Drawing.Size(798, 22)
        Me.pnCosteEmpresa.TabIndex = 3
        '
        'txtTipoIrpf
        '
        Me.txtTipoIrpf.Location = New System.Drawing.Point(607, 1)
        Me.txtTipoIrpf.Name = "txtTipoIrpf"
        Me.txtTipoIrpf.Size = New System.Drawing.Size(55, 20)
        Me.txtTipoIrpf.TabIndex = 0
        '
        'txtTributacionIrpf
        '
        Me.txtTributacionIrpf.Location = New System.Drawing.Point(697, 1)
        Me.txtTributacionIrpf.Name = "txtTributacionIrpf"
        Me.txtTributacionIrpf.Size = New System.Drawing.Size(100, 20)
        Me.txtTributacionIrpf.TabIndex = 1
        Me.txtTributacionIrpf.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(663, -1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 22)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "%"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(612, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tributación IRPF"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(6, 405)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 67
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(799, 400)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 7
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbId
        '
        Me.lbId.Location = New System.Drawing.Point(573, 30)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(39, 15)
        Me.lbId.TabIndex = 68
        Me.lbId.Visible = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(59, 49)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(767, 21)
        Me.txtActividad.TabIndex = 97
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(5, 52)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 96
        Me.Label15.Text = "Actividad:"
        '
        'frmEditarNomina
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(833, 431)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarNomina"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Nomina"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.pnIbam.ResumeLayout(False)
        Me.pnIbam.PerformLayout()
        Me.pnPlazos.ResumeLayout(False)
        Me.pnPlazos.PerformLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnCosteEmpresa.ResumeLayout(False)
        Me.pnCosteEmpresa.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAñadir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btmImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFormaPago As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents pnIbam As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtCcc6 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc5 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc3 As System.Windows.Forms.TextBox
    Friend WithEvents pnPlazos As System.Windows.Forms.Panel
    Friend WithEvents txtPlazos As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtPlazo4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPlazo3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPlazo2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPlazo1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lbidObrero As System.Windows.Forms.Label
    Friend WithEvents lbCif As System.Windows.Forms.Label
    Friend WithEvents lbPoblacion As System.Windows.Forms.Label
    Friend WithEvents lbdireccion As System.Windows.Forms.Label
    Friend WithEvents lbCliente As System.Windows.Forms.Label
    Friend WithEvents btnBuscarObrero As System.Windows.Forms.Button
    Friend WithEvents txtNombreObrero As System.Windows.Forms.TextBox
    Friend WithEvents txtCif As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnCosteEmpresa As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTributacionIrpf As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtTotalTc1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtSeguridadSocialEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtTotalDevengado As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCosteEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtLiquidoPercibir As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txtTipoIrpf As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chBloqueo As System.Windows.Forms.CheckBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents lbId As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbejercicio As System.Windows.Forms.Label
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
