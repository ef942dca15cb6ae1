<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoAlbaranes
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoAlbaranes))
        Me.ilImagenes = New System.Windows.Forms.ImageList(Me.components)
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnModificar = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImpListado = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnFacturacionAlbaranes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.opNumero = New System.Windows.Forms.RadioButton()
        Me.opCif = New System.Windows.Forms.RadioButton()
        Me.opNombre = New System.Windows.Forms.RadioButton()
        Me.txtTipoBusqueda = New System.Windows.Forms.ComboBox()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.txtObra = New System.Windows.Forms.TextBox()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbHastaEjercicio = New System.Windows.Forms.Label()
        Me.txtHastaFecha = New System.Windows.Forms.TextBox()
        Me.lbDesdeEjercicio = New System.Windows.Forms.Label()
        Me.txtDesdeFecha = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbid = New System.Windows.Forms.Label()
        Me.lbOrden = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMes = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbTiempoBusqueda = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSituacion = New System.Windows.Forms.ComboBox()
        Me.txtFormaPago = New System.Windows.Forms.ComboBox()
        Me.btnCaja = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbTodos = New System.Windows.Forms.RadioButton()
        Me.rbFacturados = New System.Windows.Forms.RadioButton()
        Me.rbPtesFacturar = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.chTodos = New System.Windows.Forms.CheckBox()
        Me.txtTotalTotales = New System.Windows.Forms.Label()
        Me.lbRegistros = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTotalRecargos = New System.Windows.Forms.Label()
        Me.txtTotalIvas = New System.Windows.Forms.Label()
        Me.txtTotalBases = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ilImagenes
        '
        Me.ilImagenes.ImageStream = CType(resources.GetObject("ilImagenes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilImagenes.TransparentColor = System.Drawing.Color.Transparent
        Me.ilImagenes.Images.SetKeyName(0, "email-go.png")
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = My.Resources.Resources.list_add
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nuevo"
        '
        'btnModificar
        '
        Me.btnModificar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnModificar.Image = My.Resources.Resources.document_quick_restart
        Me.btnModificar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(23, 22)
        Me.btnModificar.Text = "Modificar"
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = My.Resources.Resources.dialog_close_2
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
        'btmImpListado
        '
        Me.btmImpListado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImpListado.Image = My.Resources.Resources.document_print_4
        Me.btmImpListado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImpListado.Name = "btmImpListado"
        Me.btmImpListado.Size = New System.Drawing.Size(23, 22)
        Me.btmImpListado.Text = "Imprimir"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar listado en Pdf"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnFacturacionAlbaranes
        '
        Me.btnFacturacionAlbaranes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFacturacionAlbaranes.Image = My.Resources.Resources.edit_text_frame_update
        Me.btnFacturacionAlbaranes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFacturacionAlbaranes.Name = "btnFacturacionAlbaranes"
        Me.btnFacturacionAlbaranes.Size = New System.Drawing.Size(23, 22)
        Me.btnFacturacionAlbaranes.Text = "Facturar albaranes seleccionados"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnModificar, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImpListado, Me.btnGuardarPdf, Me.ToolStripSeparator2, Me.btnFacturacionAlbaranes})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1320, 25)
        Me.ToolStrip1.TabIndex = 60
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'opNumero
        '
        Me.opNumero.AutoSize = True
        Me.opNumero.Location = New System.Drawing.Point(6, 39)
        Me.opNumero.Name = "opNumero"
        Me.opNumero.Size = New System.Drawing.Size(78, 17)
        Me.opNumero.TabIndex = 0
        Me.opNumero.TabStop = True
        Me.opNumero.Text = "por numero"
        Me.opNumero.UseVisualStyleBackColor = True
        '
        'opCif
        '
        Me.opCif.AutoSize = True
        Me.opCif.Location = New System.Drawing.Point(327, 39)
        Me.opCif.Name = "opCif"
        Me.opCif.Size = New System.Drawing.Size(59, 17)
        Me.opCif.TabIndex = 0
        Me.opCif.TabStop = True
        Me.opCif.Text = "por CIF"
        Me.opCif.UseVisualStyleBackColor = True
        '
        'opNombre
        '
        Me.opNombre.AutoSize = True
        Me.opNombre.Checked = True
        Me.opNombre.Location = New System.Drawing.Point(294, 40)
        Me.opNombre.Name = "opNombre"
        Me.opNombre.Size = New System.Drawing.Size(80, 17)
        Me.opNombre.TabIndex = 0
        Me.opNombre.TabStop = True
        Me.opNombre.Text = "Nombre por"
        Me.opNombre.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.opNombre.UseVisualStyleBackColor = True
        '
        'txtTipoBusqueda
        '
        Me.txtTipoBusqueda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoBusqueda.FormattingEnabled = True
        Me.txtTipoBusqueda.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        Me.txtTipoBusqueda.Location = New System.Drawing.Point(375, 39)
        Me.txtTipoBusqueda.Name = "txtTipoBusqueda"
        Me.txtTipoBusqueda.Size = New System.Drawing.Size(122, 21)
        Me.txtTipoBusqueda.TabIndex = 1
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(7, 64)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(490, 20)
        Me.txtBuscar.TabIndex = 2
        '
        'txtObra
        '
        Me.txtObra.Location = New System.Drawing.Point(503, 64)
        Me.txtObra.Name = "txtObra"
        Me.txtObra.Size = New System.Drawing.Size(198, 20)
        Me.txtObra.TabIndex = 2
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(1249, 11)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 3
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1193, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Ejercicio:"
        '
        'lbHastaEjercicio
        '
        Me.lbHastaEjercicio.AutoSize = True
        Me.lbHastaEjercicio.Location = New System.Drawing.Point(1268, 68)
        Me.lbHastaEjercicio.Name = "lbHastaEjercicio"
        Me.lbHastaEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbHastaEjercicio.TabIndex = 4
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.Location = New System.Drawing.Point(1235, 65)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtHastaFecha.TabIndex = 5
        Me.txtHastaFecha.Text = "31/12"
        '
        'lbDesdeEjercicio
        '
        Me.lbDesdeEjercicio.AutoSize = True
        Me.lbDesdeEjercicio.Location = New System.Drawing.Point(1158, 68)
        Me.lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        Me.lbDesdeEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbDesdeEjercicio.TabIndex = 4
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.Location = New System.Drawing.Point(1125, 65)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtDesdeFecha.TabIndex = 5
        Me.txtDesdeFecha.Text = "01/01"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1196, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "hasta:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1083, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Desde:"
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(91, -2)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(31, 15)
        Me.lbid.TabIndex = 7
        Me.lbid.Visible = False
        '
        'lbOrden
        '
        Me.lbOrden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbOrden.Location = New System.Drawing.Point(407, -1)
        Me.lbOrden.Name = "lbOrden"
        Me.lbOrden.Size = New System.Drawing.Size(51, 15)
        Me.lbOrden.TabIndex = 7
        Me.lbOrden.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(1175, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 84
        Me.Label5.Text = "Mes:"
        '
        'txtMes
        '
        Me.txtMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtMes.FormattingEnabled = True
        Me.txtMes.Items.AddRange(New Object() {"", "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.txtMes.Location = New System.Drawing.Point(1209, 38)
        Me.txtMes.Name = "txtMes"
        Me.txtMes.Size = New System.Drawing.Size(94, 21)
        Me.txtMes.TabIndex = 85
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1071, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Serie:"
        '
        'txtSerie
        '
        Me.txtSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSerie.FormattingEnabled = True
        Me.txtSerie.Location = New System.Drawing.Point(1108, 36)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(61, 21)
        Me.txtSerie.TabIndex = 87
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(503, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 13)
        Me.Label10.TabIndex = 90
        Me.Label10.Text = "Obra:"
        '
        'lbTiempoBusqueda
        '
        Me.lbTiempoBusqueda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusqueda.Location = New System.Drawing.Point(472, 65)
        Me.lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        Me.lbTiempoBusqueda.Size = New System.Drawing.Size(12, 17)
        Me.lbTiempoBusqueda.TabIndex = 92
        Me.lbTiempoBusqueda.Text = "0"
        Me.lbTiempoBusqueda.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 93
        Me.Label15.Text = "Actividad:"
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(40, 27)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(149, 15)
        Me.lbDestino.TabIndex = 95
        Me.lbDestino.Visible = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(62, 11)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(600, 21)
        Me.txtActividad.TabIndex = 94
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnCaja)
        Me.GroupBox2.Controls.Add(Me.txtFormaPago)
        Me.GroupBox2.Controls.Add(Me.txtSituacion)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(717, 31)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(328, 55)
        Me.GroupBox2.TabIndex = 100
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cobros"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 97
        Me.Label9.Text = "Forma:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(164, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 13)
        Me.Label8.TabIndex = 90
        Me.Label8.Text = "Situacion:"
        '
        'txtSituacion
        '
        Me.txtSituacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSituacion.FormattingEnabled = True
        Me.txtSituacion.Items.AddRange(New Object() {"Pte de cobro", "Cobrado", "Todos"})
        Me.txtSituacion.Location = New System.Drawing.Point(167, 29)
        Me.txtSituacion.Name = "txtSituacion"
        Me.txtSituacion.Size = New System.Drawing.Size(111, 21)
        Me.txtSituacion.TabIndex = 99
        '
        'txtFormaPago
        '
        Me.txtFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtFormaPago.FormattingEnabled = True
        Me.txtFormaPago.Location = New System.Drawing.Point(6, 29)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(155, 21)
        Me.txtFormaPago.TabIndex = 98
        '
        'btnCaja
        '
        Me.btnCaja.Image = My.Resources.Resources.caja_fuerte_32
        Me.btnCaja.Location = New System.Drawing.Point(284, 12)
        Me.btnCaja.Name = "btnCaja"
        Me.btnCaja.Size = New System.Drawing.Size(38, 39)
        Me.btnCaja.TabIndex = 100
        Me.btnCaja.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbPtesFacturar)
        Me.Panel1.Controls.Add(Me.rbFacturados)
        Me.Panel1.Controls.Add(Me.rbTodos)
        Me.Panel1.Location = New System.Drawing.Point(717, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(262, 24)
        Me.Panel1.TabIndex = 96
        '
        'rbTodos
        '
        Me.rbTodos.Checked = True
        Me.rbTodos.Location = New System.Drawing.Point(6, 2)
        Me.rbTodos.Name = "rbTodos"
        Me.rbTodos.Size = New System.Drawing.Size(60, 22)
        Me.rbTodos.TabIndex = 0
        Me.rbTodos.TabStop = True
        Me.rbTodos.Text = "Todos"
        Me.rbTodos.UseVisualStyleBackColor = True
        '
        'rbFacturados
        '
        Me.rbFacturados.ForeColor = System.Drawing.Color.Green
        Me.rbFacturados.Location = New System.Drawing.Point(72, 5)
        Me.rbFacturados.Name = "rbFacturados"
        Me.rbFacturados.Size = New System.Drawing.Size(93, 17)
        Me.rbFacturados.TabIndex = 0
        Me.rbFacturados.Text = "Facturados"
        Me.rbFacturados.UseVisualStyleBackColor = True
        '
        'rbPtesFacturar
        '
        Me.rbPtesFacturar.ForeColor = System.Drawing.Color.Red
        Me.rbPtesFacturar.Location = New System.Drawing.Point(154, 5)
        Me.rbPtesFacturar.Name = "rbPtesFacturar"
        Me.rbPtesFacturar.Size = New System.Drawing.Size(90, 17)
        Me.rbPtesFacturar.TabIndex = 0
        Me.rbPtesFacturar.Text = "Ptes facturar"
        Me.rbPtesFacturar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.txtActividad)
        Me.GroupBox1.Controls.Add(Me.lbDestino)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.lbTiempoBusqueda)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtSerie)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtMes)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lbOrden)
        Me.GroupBox1.Controls.Add(Me.lbid)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDesdeFecha)
        Me.GroupBox1.Controls.Add(Me.lbDesdeEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtHastaFecha)
        Me.GroupBox1.Controls.Add(Me.lbHastaEjercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.udEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtObra)
        Me.GroupBox1.Controls.Add(Me.txtBuscar)
        Me.GroupBox1.Controls.Add(Me.txtTipoBusqueda)
        Me.GroupBox1.Controls.Add(Me.opNombre)
        Me.GroupBox1.Controls.Add(Me.opCif)
        Me.GroupBox1.Controls.Add(Me.opNumero)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1311, 94)
        Me.GroupBox1.TabIndex = 61
        Me.GroupBox1.TabStop = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 20
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Num."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cliente / Nombre comercial"
        Me.ColumnHeader4.Width = 300
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Obra"
        Me.ColumnHeader12.Width = 200
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Base imp."
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 70
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "IVA"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 70
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "R.E."
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 70
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Total"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 70
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Situación"
        Me.ColumnHeader8.Width = 90
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "F. de cobro"
        Me.ColumnHeader10.Width = 70
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Forma cobro"
        Me.ColumnHeader11.Width = 150
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader12, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader9, Me.ColumnHeader8, Me.ColumnHeader10, Me.ColumnHeader11})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(5, 152)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(1311, 505)
        Me.lvListado.SmallImageList = Me.ilImagenes
        Me.lvListado.TabIndex = 62
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'chTodos
        '
        Me.chTodos.AutoSize = True
        Me.chTodos.Location = New System.Drawing.Point(10, 659)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(56, 17)
        Me.chTodos.TabIndex = 63
        Me.chTodos.Text = "Todos"
        Me.chTodos.UseVisualStyleBackColor = True
        '
        'txtTotalTotales
        '
        Me.txtTotalTotales.BackColor = System.Drawing.Color.White
        Me.txtTotalTotales.Location = New System.Drawing.Point(918, 659)
        Me.txtTotalTotales.Name = "txtTotalTotales"
        Me.txtTotalTotales.Size = New System.Drawing.Size(68, 18)
        Me.txtTotalTotales.TabIndex = 68
        Me.txtTotalTotales.Text = "0"
        Me.txtTotalTotales.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbRegistros
        '
        Me.lbRegistros.ForeColor = System.Drawing.Color.Blue
        Me.lbRegistros.Location = New System.Drawing.Point(441, 662)
        Me.lbRegistros.Name = "lbRegistros"
        Me.lbRegistros.Size = New System.Drawing.Size(43, 13)
        Me.lbRegistros.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(290, 662)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(146, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Numero de registros:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTotalRecargos
        '
        Me.txtTotalRecargos.BackColor = System.Drawing.Color.White
        Me.txtTotalRecargos.Location = New System.Drawing.Point(849, 659)
        Me.txtTotalRecargos.Name = "txtTotalRecargos"
        Me.txtTotalRecargos.Size = New System.Drawing.Size(68, 18)
        Me.txtTotalRecargos.TabIndex = 66
        Me.txtTotalRecargos.Text = "0"
        Me.txtTotalRecargos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalIvas
        '
        Me.txtTotalIvas.BackColor = System.Drawing.Color.White
        Me.txtTotalIvas.Location = New System.Drawing.Point(782, 659)
        Me.txtTotalIvas.Name = "txtTotalIvas"
        Me.txtTotalIvas.Size = New System.Drawing.Size(68, 18)
        Me.txtTotalIvas.TabIndex = 65
        Me.txtTotalIvas.Text = "0"
        Me.txtTotalIvas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalBases
        '
        Me.txtTotalBases.BackColor = System.Drawing.Color.White
        Me.txtTotalBases.Location = New System.Drawing.Point(703, 659)
        Me.txtTotalBases.Name = "txtTotalBases"
        Me.txtTotalBases.Size = New System.Drawing.Size(77, 18)
        Me.txtTotalBases.TabIndex = 64
        Me.txtTotalBases.Text = "0"
        Me.txtTotalBases.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Green
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(4, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(1312, 16)
        Me.Label7.TabIndex = 69
        Me.Label7.Text = "Listado de Albaranes"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(1284, 646)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(32, 31)
        Me.btnAceptar.TabIndex = 119
        Me.btnAceptar.UseVisualStyleBackColor = False
        Me.btnAceptar.Visible = False
        '
        'frmListadoAlbaranes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1320, 682)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTotalBases)
        Me.Controls.Add(Me.txtTotalIvas)
        Me.Controls.Add(Me.txtTotalRecargos)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbRegistros)
        Me.Controls.Add(Me.txtTotalTotales)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmListadoAlbaranes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Listado Albaranes"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sfdPdf As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tmBusqueda As System.Windows.Forms.Timer
    Friend WithEvents ilImagenes As System.Windows.Forms.ImageList
    Friend WithEvents btnAñadir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnModificar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btmImpListado As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnFacturacionAlbaranes As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents opNumero As System.Windows.Forms.RadioButton
    Friend WithEvents opCif As System.Windows.Forms.RadioButton
    Friend WithEvents opNombre As System.Windows.Forms.RadioButton
    Friend WithEvents txtTipoBusqueda As System.Windows.Forms.ComboBox
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents txtObra As System.Windows.Forms.TextBox
    Friend WithEvents udEjercicio As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbHastaEjercicio As System.Windows.Forms.Label
    Friend WithEvents txtHastaFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbDesdeEjercicio As System.Windows.Forms.Label
    Friend WithEvents txtDesdeFecha As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents lbOrden As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMes As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbTiempoBusqueda As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbDestino As System.Windows.Forms.Label
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCaja As System.Windows.Forms.Button
    Friend WithEvents txtFormaPago As System.Windows.Forms.ComboBox
    Friend WithEvents txtSituacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbPtesFacturar As System.Windows.Forms.RadioButton
    Friend WithEvents rbFacturados As System.Windows.Forms.RadioButton
    Friend WithEvents rbTodos As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents chTodos As System.Windows.Forms.CheckBox
    Friend WithEvents txtTotalTotales As System.Windows.Forms.Label
    Friend WithEvents lbRegistros As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTotalRecargos As System.Windows.Forms.Label
    Friend WithEvents txtTotalIvas As System.Windows.Forms.Label
    Friend WithEvents txtTotalBases As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
End Class
