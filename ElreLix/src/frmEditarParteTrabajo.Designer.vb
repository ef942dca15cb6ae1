<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarParteTrabajo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditarParteTrabajo))
        Me.lbid = New System.Windows.Forms.Label()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.gb4 = New System.Windows.Forms.GroupBox()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.txtNombreComercial = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.tcPartida = New System.Windows.Forms.TabControl()
        Me.tpServicios = New System.Windows.Forms.TabPage()
        Me.txtTotalServicio = New System.Windows.Forms.TextBox()
        Me.txtPrecioServicio = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtHoraFin = New System.Windows.Forms.TextBox()
        Me.txtHoraInicio = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtHorasServicio = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tpMateriales = New System.Windows.Forms.TabPage()
        Me.txtTotalMateriales = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnEditarMaterial = New System.Windows.Forms.GroupBox()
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnEliminarMaterial = New System.Windows.Forms.Button()
        Me.btnModificarMaterial = New System.Windows.Forms.Button()
        Me.btnAñadirMaterial = New System.Windows.Forms.Button()
        Me.lvListadoMaterial = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.chSolicitudDevolucionMaquina = New System.Windows.Forms.CheckBox()
        Me.chAutorizaReciclajeMaquina = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbIdMaquina = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtModeloMaquina = New System.Windows.Forms.TextBox()
        Me.btnBuscaMaquina = New System.Windows.Forms.Button()
        Me.txtDetalleMaquina = New System.Windows.Forms.TextBox()
        Me.txtMarcaMaquina = New System.Windows.Forms.TextBox()
        Me.txtDescripcionMaquina = New System.Windows.Forms.TextBox()
        Me.txtAntiguedadMaquina = New System.Windows.Forms.TextBox()
        Me.txtFinGarantiaMaquina = New System.Windows.Forms.TextBox()
        Me.txtReferenciaMaquina = New System.Windows.Forms.TextBox()
        Me.gb7 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarObrero = New System.Windows.Forms.Button()
        Me.txtNombreObrero = New System.Windows.Forms.TextBox()
        Me.txtCifObrero = New System.Windows.Forms.TextBox()
        Me.lbIdObrero = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.gb4.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tcPartida.SuspendLayout()
        Me.tpServicios.SuspendLayout()
        Me.tpMateriales.SuspendLayout()
        Me.pnEditarMaterial.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.gb3.SuspendLayout()
        Me.gb7.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(572, 33)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(27, 15)
        Me.lbid.TabIndex = 55
        Me.lbid.Visible = False
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(16, 589)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 60
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        '
        'gb4
        '
        Me.gb4.Controls.Add(Me.txtObservaciones)
        Me.gb4.Location = New System.Drawing.Point(0, 0)
        Me.gb4.Name = "gb4"
        Me.gb4.Size = New System.Drawing.Size(826, 239)
        Me.gb4.TabIndex = 57
        Me.gb4.TabStop = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(1, 10)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(822, 223)
        Me.txtObservaciones.TabIndex = 0
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label22)
        Me.gb1.Controls.Add(Me.txtSerie)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Controls.Add(Me.txtNumero)
        Me.gb1.Controls.Add(Me.txtFecha)
        Me.gb1.Controls.Add(Me.lbejercicio)
        Me.gb1.Location = New System.Drawing.Point(12, 48)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(834, 40)
        Me.gb1.TabIndex = 59
        Me.gb1.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(62, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(422, 21)
        Me.txtActividad.TabIndex = 97
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(8, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 96
        Me.Label22.Text = "Actividad:"
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(666, 14)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(43, 20)
        Me.txtSerie.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(516, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Numero/Serie:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(715, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(596, 14)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(67, 20)
        Me.txtNumero.TabIndex = 8
        Me.txtNumero.Text = "1"
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(755, 14)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 8
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(788, 17)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(852, 25)
        Me.ToolStrip1.TabIndex = 58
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
        Me.btnEliminar.Image = My.Resources.Resources.document_quick_restart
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
        Me.btmImprimir.Image = My.Resources.Resources.document_print_4
        Me.btmImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImprimir.Name = "btmImprimir"
        Me.btmImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btmImprimir.Text = "Imprimir factura"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Green
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(9, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(837, 16)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Parte de trabajo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.txtNombreComercial)
        Me.gb2.Controls.Add(Me.GroupBox4)
        Me.gb2.Controls.Add(Me.btnBuscarCliente)
        Me.gb2.Controls.Add(Me.txtCif)
        Me.gb2.Location = New System.Drawing.Point(0, 0)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(821, 122)
        Me.gb2.TabIndex = 62
        Me.gb2.TabStop = False
        '
        'txtNombreComercial
        '
        Me.txtNombreComercial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtNombreComercial.FormattingEnabled = True
        Me.txtNombreComercial.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE"})
        Me.txtNombreComercial.Location = New System.Drawing.Point(119, 17)
        Me.txtNombreComercial.Name = "txtNombreComercial"
        Me.txtNombreComercial.Size = New System.Drawing.Size(421, 21)
        Me.txtNombreComercial.TabIndex = 51
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lbidcliente)
        Me.GroupBox4.Controls.Add(Me.lbCif)
        Me.GroupBox4.Controls.Add(Me.lbPoblacion)
        Me.GroupBox4.Controls.Add(Me.lbdireccion)
        Me.GroupBox4.Controls.Add(Me.lbCliente)
        Me.GroupBox4.Location = New System.Drawing.Point(549, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 107)
        Me.GroupBox4.TabIndex = 49
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Datos de Cliente"
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(226, 81)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(27, 15)
        Me.lbidcliente.TabIndex = 2
        Me.lbidcliente.Visible = False
        '
        'lbCif
        '
        Me.lbCif.Location = New System.Drawing.Point(13, 71)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(240, 15)
        Me.lbCif.TabIndex = 2
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(13, 56)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacion.TabIndex = 2
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(13, 41)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(240, 15)
        Me.lbdireccion.TabIndex = 2
        '
        'lbCliente
        '
        Me.lbCliente.Location = New System.Drawing.Point(13, 26)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(240, 15)
        Me.lbCliente.TabIndex = 2
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(93, 17)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 48
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(7, 18)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 47
        '
        'tcPartida
        '
        Me.tcPartida.Controls.Add(Me.tpServicios)
        Me.tcPartida.Controls.Add(Me.tpMateriales)
        Me.tcPartida.Location = New System.Drawing.Point(12, 303)
        Me.tcPartida.Name = "tcPartida"
        Me.tcPartida.SelectedIndex = 0
        Me.tcPartida.Size = New System.Drawing.Size(834, 307)
        Me.tcPartida.TabIndex = 1
        '
        'tpServicios
        '
        Me.tpServicios.BackColor = System.Drawing.Color.White
        Me.tpServicios.Controls.Add(Me.gb4)
        Me.tpServicios.Controls.Add(Me.txtTotalServicio)
        Me.tpServicios.Controls.Add(Me.txtPrecioServicio)
        Me.tpServicios.Controls.Add(Me.Label20)
        Me.tpServicios.Controls.Add(Me.txtHoraFin)
        Me.tpServicios.Controls.Add(Me.txtHoraInicio)
        Me.tpServicios.Controls.Add(Me.Label19)
        Me.tpServicios.Controls.Add(Me.Label16)
        Me.tpServicios.Controls.Add(Me.txtHorasServicio)
        Me.tpServicios.Controls.Add(Me.Label11)
        Me.tpServicios.Controls.Add(Me.Label21)
        Me.tpServicios.Controls.Add(Me.Label18)
        Me.tpServicios.Location = New System.Drawing.Point(4, 22)
        Me.tpServicios.Name = "tpServicios"
        Me.tpServicios.Padding = New System.Windows.Forms.Padding(3)
        Me.tpServicios.Size = New System.Drawing.Size(826, 281)
        Me.tpServicios.TabIndex = 0
        Me.tpServicios.Text = "Descripción de servicios"
        '
        'txtTotalServicio
        '
        Me.txtTotalServicio.Location = New System.Drawing.Point(731, 258)
        Me.txtTotalServicio.Name = "txtTotalServicio"
        Me.txtTotalServicio.ReadOnly = True
        Me.txtTotalServicio.Size = New System.Drawing.Size(88, 20)
        Me.txtTotalServicio.TabIndex = 4
        Me.txtTotalServicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioServicio
        '
        Me.txtPrecioServicio.Location = New System.Drawing.Point(633, 258)
        Me.txtPrecioServicio.Name = "txtPrecioServicio"
        Me.txtPrecioServicio.Size = New System.Drawing.Size(92, 20)
        Me.txtPrecioServicio.TabIndex = 3
        Me.txtPrecioServicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(634, 242)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 13)
        Me.Label20.TabIndex = 22
        Me.Label20.Text = "Precio/hora:"
        '
        'txtHoraFin
        '
        Me.txtHoraFin.Location = New System.Drawing.Point(452, 258)
        Me.txtHoraFin.Name = "txtHoraFin"
        Me.txtHoraFin.Size = New System.Drawing.Size(74, 20)
        Me.txtHoraFin.TabIndex = 1
        Me.txtHoraFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHoraInicio
        '
        Me.txtHoraInicio.Location = New System.Drawing.Point(372, 258)
        Me.txtHoraInicio.Name = "txtHoraInicio"
        Me.txtHoraInicio.Size = New System.Drawing.Size(74, 20)
        Me.txtHoraInicio.TabIndex = 0
        Me.txtHoraInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(532, 261)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(13, 13)
        Me.Label19.TabIndex = 22
        Me.Label19.Text = "="
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(452, 241)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(47, 13)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "Hora fin:"
        '
        'txtHorasServicio
        '
        Me.txtHorasServicio.Location = New System.Drawing.Point(553, 258)
        Me.txtHorasServicio.Name = "txtHorasServicio"
        Me.txtHorasServicio.Size = New System.Drawing.Size(74, 20)
        Me.txtHorasServicio.TabIndex = 2
        Me.txtHorasServicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(372, 241)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Hora Inicio:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(731, 241)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 13)
        Me.Label21.TabIndex = 22
        Me.Label21.Text = "Total servicio"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(553, 241)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(35, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Horas"
        '
        'tpMateriales
        '
        Me.tpMateriales.BackColor = System.Drawing.Color.White
        Me.tpMateriales.Controls.Add(Me.txtTotalMateriales)
        Me.tpMateriales.Controls.Add(Me.Label10)
        Me.tpMateriales.Controls.Add(Me.pnEditarMaterial)
        Me.tpMateriales.Controls.Add(Me.btnEliminarMaterial)
        Me.tpMateriales.Controls.Add(Me.btnModificarMaterial)
        Me.tpMateriales.Controls.Add(Me.btnAñadirMaterial)
        Me.tpMateriales.Controls.Add(Me.lvListadoMaterial)
        Me.tpMateriales.Location = New System.Drawing.Point(4, 22)
        Me.tpMateriales.Name = "tpMateriales"
        Me.tpMateriales.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMateriales.Size = New System.Drawing.Size(826, 281)
        Me.tpMateriales.TabIndex = 1
        Me.tpMateriales.Text = "Materiales empleados"
        '
        'txtTotalMateriales
        '
        Me.txtTotalMateriales.Location = New System.Drawing.Point(706, 261)
        Me.txtTotalMateriales.Name = "txtTotalMateriales"
        Me.txtTotalMateriales.ReadOnly = True
        Me.txtTotalMateriales.Size = New System.Drawing.Size(95, 20)
        Me.txtTotalMateriales.TabIndex = 24
        Me.txtTotalMateriales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(703, 247)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(81, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Total materiales"
        '
        'pnEditarMaterial
        '
        Me.pnEditarMaterial.Controls.Add(Me.txtCantidadMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.Label13)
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
        Me.pnEditarMaterial.Controls.Add(Me.Label7)
        Me.pnEditarMaterial.Controls.Add(Me.Label12)
        Me.pnEditarMaterial.Controls.Add(Me.Label14)
        Me.pnEditarMaterial.Controls.Add(Me.Label15)
        Me.pnEditarMaterial.Location = New System.Drawing.Point(3, 92)
        Me.pnEditarMaterial.Name = "pnEditarMaterial"
        Me.pnEditarMaterial.Size = New System.Drawing.Size(821, 55)
        Me.pnEditarMaterial.TabIndex = 17
        Me.pnEditarMaterial.TabStop = False
        Me.pnEditarMaterial.Visible = False
        '
        'txtCantidadMaterial
        '
        Me.txtCantidadMaterial.Location = New System.Drawing.Point(507, 29)
        Me.txtCantidadMaterial.Name = "txtCantidadMaterial"
        Me.txtCantidadMaterial.Size = New System.Drawing.Size(73, 20)
        Me.txtCantidadMaterial.TabIndex = 0
        Me.txtCantidadMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(505, 12)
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
        Me.btnBuscarMaterial.Location = New System.Drawing.Point(481, 28)
        Me.btnBuscarMaterial.Name = "btnBuscarMaterial"
        Me.btnBuscarMaterial.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarMaterial.TabIndex = 3
        Me.btnBuscarMaterial.UseVisualStyleBackColor = False
        '
        'txtImporteMaterial
        '
        Me.txtImporteMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtImporteMaterial.Enabled = False
        Me.txtImporteMaterial.Location = New System.Drawing.Point(671, 29)
        Me.txtImporteMaterial.Name = "txtImporteMaterial"
        Me.txtImporteMaterial.Size = New System.Drawing.Size(89, 20)
        Me.txtImporteMaterial.TabIndex = 8
        Me.txtImporteMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioMaterial
        '
        Me.txtPrecioMaterial.Location = New System.Drawing.Point(586, 29)
        Me.txtPrecioMaterial.Name = "txtPrecioMaterial"
        Me.txtPrecioMaterial.Size = New System.Drawing.Size(79, 20)
        Me.txtPrecioMaterial.TabIndex = 7
        Me.txtPrecioMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConceptoMaterial
        '
        Me.txtConceptoMaterial.Location = New System.Drawing.Point(113, 29)
        Me.txtConceptoMaterial.Name = "txtConceptoMaterial"
        Me.txtConceptoMaterial.ReadOnly = True
        Me.txtConceptoMaterial.Size = New System.Drawing.Size(374, 20)
        Me.txtConceptoMaterial.TabIndex = 2
        '
        'txtReferenciaMaterial
        '
        Me.txtReferenciaMaterial.Location = New System.Drawing.Point(7, 29)
        Me.txtReferenciaMaterial.Name = "txtReferenciaMaterial"
        Me.txtReferenciaMaterial.Size = New System.Drawing.Size(100, 20)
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
        Me.lbFilaMaterial.Location = New System.Drawing.Point(288, 11)
        Me.lbFilaMaterial.Name = "lbFilaMaterial"
        Me.lbFilaMaterial.Size = New System.Drawing.Size(54, 13)
        Me.lbFilaMaterial.TabIndex = 17
        Me.lbFilaMaterial.Visible = False
        '
        'lbidMaterial
        '
        Me.lbidMaterial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidMaterial.Location = New System.Drawing.Point(234, 11)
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
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(668, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Total:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(583, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Precio:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(113, 13)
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
        'btnEliminarMaterial
        '
        Me.btnEliminarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarMaterial.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarMaterial.Location = New System.Drawing.Point(745, 5)
        Me.btnEliminarMaterial.Name = "btnEliminarMaterial"
        Me.btnEliminarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarMaterial.TabIndex = 19
        Me.btnEliminarMaterial.UseVisualStyleBackColor = False
        '
        'btnModificarMaterial
        '
        Me.btnModificarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarMaterial.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarMaterial.Location = New System.Drawing.Point(770, 5)
        Me.btnModificarMaterial.Name = "btnModificarMaterial"
        Me.btnModificarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarMaterial.TabIndex = 18
        Me.btnModificarMaterial.UseVisualStyleBackColor = False
        '
        'btnAñadirMaterial
        '
        Me.btnAñadirMaterial.AccessibleRole = System.Windows.Forms.AccessibleRole.WhiteSpace
        Me.btnAñadirMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirMaterial.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirMaterial.Location = New System.Drawing.Point(794, 5)
        Me.btnAñadirMaterial.Name = "btnAñadirMaterial"
        Me.btnAñadirMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirMaterial.TabIndex = 16
        Me.btnAñadirMaterial.UseVisualStyleBackColor = False
        '
        'lvListadoMaterial
        '
        Me.lvListadoMaterial.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lvListadoMaterial.FullRowSelect = True
        Me.lvListadoMaterial.GridLines = True
        Me.lvListadoMaterial.HideSelection = False
        Me.lvListadoMaterial.Location = New System.Drawing.Point(9, 38)
        Me.lvListadoMaterial.Name = "lvListadoMaterial"
        Me.lvListadoMaterial.Size = New System.Drawing.Size(809, 207)
        Me.lvListadoMaterial.TabIndex = 15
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
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 390
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Cant."
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Precio"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 100
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Total"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 100
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Location = New System.Drawing.Point(12, 145)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(834, 154)
        Me.TabControl2.TabIndex = 63
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.gb2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(826, 128)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Datos cliente"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.gb3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(826, 128)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Datos aparato/maquina"
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.chSolicitudDevolucionMaquina)
        Me.gb3.Controls.Add(Me.chAutorizaReciclajeMaquina)
        Me.gb3.Controls.Add(Me.Label5)
        Me.gb3.Controls.Add(Me.lbIdMaquina)
        Me.gb3.Controls.Add(Me.Label6)
        Me.gb3.Controls.Add(Me.Label9)
        Me.gb3.Controls.Add(Me.Label8)
        Me.gb3.Controls.Add(Me.Label4)
        Me.gb3.Controls.Add(Me.txtModeloMaquina)
        Me.gb3.Controls.Add(Me.btnBuscaMaquina)
        Me.gb3.Controls.Add(Me.txtDetalleMaquina)
        Me.gb3.Controls.Add(Me.txtMarcaMaquina)
        Me.gb3.Controls.Add(Me.txtDescripcionMaquina)
        Me.gb3.Controls.Add(Me.txtAntiguedadMaquina)
        Me.gb3.Controls.Add(Me.txtFinGarantiaMaquina)
        Me.gb3.Controls.Add(Me.txtReferenciaMaquina)
        Me.gb3.Location = New System.Drawing.Point(0, 0)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(823, 125)
        Me.gb3.TabIndex = 0
        Me.gb3.TabStop = False
        '
        'chSolicitudDevolucionMaquina
        '
        Me.chSolicitudDevolucionMaquina.AutoSize = True
        Me.chSolicitudDevolucionMaquina.Location = New System.Drawing.Point(663, 97)
        Me.chSolicitudDevolucionMaquina.Name = "chSolicitudDevolucionMaquina"
        Me.chSolicitudDevolucionMaquina.Size = New System.Drawing.Size(121, 17)
        Me.chSolicitudDevolucionMaquina.TabIndex = 52
        Me.chSolicitudDevolucionMaquina.Text = "Solicitud devolución"
        Me.chSolicitudDevolucionMaquina.UseVisualStyleBackColor = True
        '
        'chAutorizaReciclajeMaquina
        '
        Me.chAutorizaReciclajeMaquina.AutoSize = True
        Me.chAutorizaReciclajeMaquina.Location = New System.Drawing.Point(663, 74)
        Me.chAutorizaReciclajeMaquina.Name = "chAutorizaReciclajeMaquina"
        Me.chAutorizaReciclajeMaquina.Size = New System.Drawing.Size(118, 17)
        Me.chAutorizaReciclajeMaquina.TabIndex = 52
        Me.chAutorizaReciclajeMaquina.Text = "Autorizado reciclaje"
        Me.chAutorizaReciclajeMaquina.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(79, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "Detalle:"
        '
        'lbIdMaquina
        '
        Me.lbIdMaquina.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdMaquina.Location = New System.Drawing.Point(88, 97)
        Me.lbIdMaquina.Name = "lbIdMaquina"
        Me.lbIdMaquina.Size = New System.Drawing.Size(27, 15)
        Me.lbIdMaquina.TabIndex = 55
        Me.lbIdMaquina.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(43, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "Marca/modelo:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(661, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 13)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "Antiguedad:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(661, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Fin garantia:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 13)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Referencia/Descripción:"
        '
        'txtModeloMaquina
        '
        Me.txtModeloMaquina.Location = New System.Drawing.Point(375, 42)
        Me.txtModeloMaquina.Name = "txtModeloMaquina"
        Me.txtModeloMaquina.ReadOnly = True
        Me.txtModeloMaquina.Size = New System.Drawing.Size(268, 20)
        Me.txtModeloMaquina.TabIndex = 49
        '
        'btnBuscaMaquina
        '
        Me.btnBuscaMaquina.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscaMaquina.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscaMaquina.Location = New System.Drawing.Point(241, 15)
        Me.btnBuscaMaquina.Name = "btnBuscaMaquina"
        Me.btnBuscaMaquina.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscaMaquina.TabIndex = 50
        Me.btnBuscaMaquina.UseVisualStyleBackColor = False
        '
        'txtDetalleMaquina
        '
        Me.txtDetalleMaquina.Location = New System.Drawing.Point(128, 68)
        Me.txtDetalleMaquina.Multiline = True
        Me.txtDetalleMaquina.Name = "txtDetalleMaquina"
        Me.txtDetalleMaquina.ReadOnly = True
        Me.txtDetalleMaquina.Size = New System.Drawing.Size(515, 51)
        Me.txtDetalleMaquina.TabIndex = 49
        '
        'txtMarcaMaquina
        '
        Me.txtMarcaMaquina.Location = New System.Drawing.Point(128, 42)
        Me.txtMarcaMaquina.Name = "txtMarcaMaquina"
        Me.txtMarcaMaquina.ReadOnly = True
        Me.txtMarcaMaquina.Size = New System.Drawing.Size(241, 20)
        Me.txtMarcaMaquina.TabIndex = 49
        '
        'txtDescripcionMaquina
        '
        Me.txtDescripcionMaquina.Location = New System.Drawing.Point(269, 15)
        Me.txtDescripcionMaquina.Name = "txtDescripcionMaquina"
        Me.txtDescripcionMaquina.ReadOnly = True
        Me.txtDescripcionMaquina.Size = New System.Drawing.Size(374, 20)
        Me.txtDescripcionMaquina.TabIndex = 49
        '
        'txtAntiguedadMaquina
        '
        Me.txtAntiguedadMaquina.Location = New System.Drawing.Point(732, 19)
        Me.txtAntiguedadMaquina.Name = "txtAntiguedadMaquina"
        Me.txtAntiguedadMaquina.Size = New System.Drawing.Size(85, 20)
        Me.txtAntiguedadMaquina.TabIndex = 49
        '
        'txtFinGarantiaMaquina
        '
        Me.txtFinGarantiaMaquina.Location = New System.Drawing.Point(732, 45)
        Me.txtFinGarantiaMaquina.Name = "txtFinGarantiaMaquina"
        Me.txtFinGarantiaMaquina.Size = New System.Drawing.Size(85, 20)
        Me.txtFinGarantiaMaquina.TabIndex = 49
        '
        'txtReferenciaMaquina
        '
        Me.txtReferenciaMaquina.Location = New System.Drawing.Point(128, 16)
        Me.txtReferenciaMaquina.Name = "txtReferenciaMaquina"
        Me.txtReferenciaMaquina.Size = New System.Drawing.Size(122, 20)
        Me.txtReferenciaMaquina.TabIndex = 49
        '
        'gb7
        '
        Me.gb7.Controls.Add(Me.btnBuscarObrero)
        Me.gb7.Controls.Add(Me.txtNombreObrero)
        Me.gb7.Controls.Add(Me.txtCifObrero)
        Me.gb7.Controls.Add(Me.lbIdObrero)
        Me.gb7.Controls.Add(Me.Label17)
        Me.gb7.Location = New System.Drawing.Point(12, 89)
        Me.gb7.Name = "gb7"
        Me.gb7.Size = New System.Drawing.Size(834, 55)
        Me.gb7.TabIndex = 64
        Me.gb7.TabStop = False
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
        Me.txtNombreObrero.Size = New System.Drawing.Size(711, 20)
        Me.txtNombreObrero.TabIndex = 30
        '
        'txtCifObrero
        '
        Me.txtCifObrero.Location = New System.Drawing.Point(6, 28)
        Me.txtCifObrero.Name = "txtCifObrero"
        Me.txtCifObrero.Size = New System.Drawing.Size(95, 20)
        Me.txtCifObrero.TabIndex = 29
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
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(42, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Obrero:"
        '
        'frmEditarParteTrabajo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(852, 620)
        Me.Controls.Add(Me.gb7)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.tcPartida)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarParteTrabajo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Parte de Trabajo"
        Me.gb4.ResumeLayout(False)
        Me.gb4.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.tcPartida.ResumeLayout(False)
        Me.tpServicios.ResumeLayout(False)
        Me.tpServicios.PerformLayout()
        Me.tpMateriales.ResumeLayout(False)
        Me.tpMateriales.PerformLayout()
        Me.pnEditarMaterial.ResumeLayout(False)
        Me.pnEditarMaterial.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.gb7.ResumeLayout(False)
        Me.gb7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbid As Label
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents gb4 As GroupBox
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents Label2 As Label
    Friend WithEvents gb2 As GroupBox
    Friend WithEvents txtNombreComercial As ComboBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lbidcliente As Label
    Friend WithEvents lbCif As Label
    Friend WithEvents lbPoblacion As Label
    Friend WithEvents lbdireccion As Label
    Friend WithEvents lbCliente As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents txtCif As TextBox
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents tcPartida As TabControl
    Friend WithEvents tpServicios As TabPage
    Friend WithEvents tpMateriales As TabPage
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents gb3 As GroupBox
    Friend WithEvents chSolicitudDevolucionMaquina As CheckBox
    Friend WithEvents chAutorizaReciclajeMaquina As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtModeloMaquina As TextBox
    Friend WithEvents btnBuscaMaquina As Button
    Friend WithEvents txtDetalleMaquina As TextBox
    Friend WithEvents txtMarcaMaquina As TextBox
    Friend WithEvents txtDescripcionMaquina As TextBox
    Friend WithEvents txtAntiguedadMaquina As TextBox
    Friend WithEvents txtFinGarantiaMaquina As TextBox
    Friend WithEvents txtReferenciaMaquina As TextBox
    Friend WithEvents pnEditarMaterial As GroupBox
    Friend WithEvents txtCantidadMaterial As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents lbTiempoBusquedaMaterial As Label
    Friend WithEvents btnBuscarMaterial As Button
    Friend WithEvents txtImporteMaterial As TextBox
    Friend WithEvents txtPrecioMaterial As TextBox
    Friend WithEvents txtConceptoMaterial As TextBox
    Friend WithEvents txtReferenciaMaterial As TextBox
    Friend WithEvents lbUnidad As Label
    Friend WithEvents lbFilaMaterial As Label
    Friend WithEvents lbidMaterial As Label
    Friend WithEvents btnCancelarMaterial As Button
    Friend WithEvents btnAceptarMaterial As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents btnEliminarMaterial As Button
    Friend WithEvents btnModificarMaterial As Button
    Friend WithEvents btnAñadirMaterial As Button
    Friend WithEvents lvListadoMaterial As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents lbIdMaquina As Label
    Friend WithEvents txtTotalServicio As TextBox
    Friend WithEvents txtPrecioServicio As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtHorasServicio As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents gb7 As GroupBox
    Friend WithEvents btnBuscarObrero As Button
    Friend WithEvents txtNombreObrero As TextBox
    Friend WithEvents txtCifObrero As TextBox
    Friend WithEvents lbIdObrero As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents tmBusqueda As Timer
    Friend WithEvents Label10 As Label
    Friend WithEvents txtTotalMateriales As TextBox
    Friend WithEvents txtHoraFin As TextBox
    Friend WithEvents txtHoraInicio As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label22 As Label
End Class
