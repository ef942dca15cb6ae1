<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarParteTrabajoPiezas
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditarParteTrabajoPiezas))
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarObrero = New System.Windows.Forms.Button()
        Me.txtNombreObrero = New System.Windows.Forms.TextBox()
        Me.txtCifObrero = New System.Windows.Forms.TextBox()
        Me.lbIdObrero = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbid = New System.Windows.Forms.Label()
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
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.lbTotalHoras = New System.Windows.Forms.Label()
        Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
        Me.btnBuscarPartida = New System.Windows.Forms.Button()
        Me.lbFilaPartida = New System.Windows.Forms.Label()
        Me.lbidpieza = New System.Windows.Forms.Label()
        Me.btnCancelarPartida = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtTotalHoras = New System.Windows.Forms.TextBox()
        Me.txtHoraFin = New System.Windows.Forms.TextBox()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.txtHoraInicio = New System.Windows.Forms.TextBox()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.btnEliminarPartida = New System.Windows.Forms.Button()
        Me.btnModificarPartida = New System.Windows.Forms.Button()
        Me.btnAñadirPartida = New System.Windows.Forms.Button()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.tmBusquedaPieza = New System.Windows.Forms.Timer(Me.components)
        Me.bgwPiezas = New System.ComponentModel.BackgroundWorker()
        Me.gb2.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb3.SuspendLayout()
        Me.pnEditarPartida.SuspendLayout()
        Me.SuspendLayout()
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.btnBuscarObrero)
        Me.gb2.Controls.Add(Me.txtNombreObrero)
        Me.gb2.Controls.Add(Me.txtCifObrero)
        Me.gb2.Controls.Add(Me.lbIdObrero)
        Me.gb2.Controls.Add(Me.Label17)
        Me.gb2.Location = New System.Drawing.Point(8, 86)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(821, 55)
        Me.gb2.TabIndex = 71
        Me.gb2.TabStop = False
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
        Me.txtNombreObrero.Size = New System.Drawing.Size(697, 20)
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
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(568, 30)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(27, 15)
        Me.lbid.TabIndex = 66
        Me.lbid.Visible = False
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
        Me.gb1.Location = New System.Drawing.Point(8, 45)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(821, 40)
        Me.gb1.TabIndex = 68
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
        Me.txtSerie.Location = New System.Drawing.Point(652, 14)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(43, 20)
        Me.txtSerie.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(502, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Numero/Serie:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(701, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(582, 14)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(67, 20)
        Me.txtNumero.TabIndex = 8
        Me.txtNumero.Text = "1"
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(741, 14)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 8
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(774, 17)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(835, 25)
        Me.ToolStrip1.TabIndex = 67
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
        Me.ToolStripSeparator2.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Green
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(5, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(824, 16)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Parte de trabajo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.lbTotalHoras)
        Me.gb3.Controls.Add(Me.pnEditarPartida)
        Me.gb3.Controls.Add(Me.btnEliminarPartida)
        Me.gb3.Controls.Add(Me.btnModificarPartida)
        Me.gb3.Controls.Add(Me.btnAñadirPartida)
        Me.gb3.Controls.Add(Me.lvListado)
        Me.gb3.Location = New System.Drawing.Point(8, 141)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(821, 350)
        Me.gb3.TabIndex = 72
        Me.gb3.TabStop = False
        '
        'lbTotalHoras
        '
        Me.lbTotalHoras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalHoras.Location = New System.Drawing.Point(714, 328)
        Me.lbTotalHoras.Name = "lbTotalHoras"
        Me.lbTotalHoras.Size = New System.Drawing.Size(62, 15)
        Me.lbTotalHoras.TabIndex = 18
        Me.lbTotalHoras.Text = "0,00"
        Me.lbTotalHoras.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnEditarPartida
        '
        Me.pnEditarPartida.Controls.Add(Me.btnBuscarPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbFilaPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbidpieza)
        Me.pnEditarPartida.Controls.Add(Me.btnCancelarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarPartida.Controls.Add(Me.Label14)
        Me.pnEditarPartida.Controls.Add(Me.Label15)
        Me.pnEditarPartida.Controls.Add(Me.Label5)
        Me.pnEditarPartida.Controls.Add(Me.Label18)
        Me.pnEditarPartida.Controls.Add(Me.Label19)
        Me.pnEditarPartida.Controls.Add(Me.txtTotalHoras)
        Me.pnEditarPartida.Controls.Add(Me.txtHoraFin)
        Me.pnEditarPartida.Controls.Add(Me.txtCantidad)
        Me.pnEditarPartida.Controls.Add(Me.txtHoraInicio)
        Me.pnEditarPartida.Controls.Add(Me.txtConcepto)
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 70)
        Me.pnEditarPartida.Name = "pnEditarPartida"
        Me.pnEditarPartida.Size = New System.Drawing.Size(821, 55)
        Me.pnEditarPartida.TabIndex = 11
        Me.pnEditarPartida.TabStop = False
        Me.pnEditarPartida.Visible = False
        '
        'btnBuscarPartida
        '
        Me.btnBuscarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarPartida.Location = New System.Drawing.Point(526, 29)
        Me.btnBuscarPartida.Name = "btnBuscarPartida"
        Me.btnBuscarPartida.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarPartida.TabIndex = 20
        Me.btnBuscarPartida.UseVisualStyleBackColor = False
        '
        'lbFilaPartida
        '
        Me.lbFilaPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaPartida.Location = New System.Drawing.Point(287, 8)
        Me.lbFilaPartida.Name = "lbFilaPartida"
        Me.lbFilaPartida.Size = New System.Drawing.Size(30, 13)
        Me.lbFilaPartida.TabIndex = 17
        Me.lbFilaPartida.Visible = False
        '
        'lbidpieza
        '
        Me.lbidpieza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidpieza.Location = New System.Drawing.Point(42, 13)
        Me.lbidpieza.Name = "lbidpieza"
        Me.lbidpieza.Size = New System.Drawing.Size(30, 13)
        Me.lbidpieza.TabIndex = 17
        Me.lbidpieza.Visible = False
        '
        'btnCancelarPartida
        '
        Me.btnCancelarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPartida.Location = New System.Drawing.Point(792, 26)
        Me.btnCancelarPartida.Name = "btnCancelarPartida"
        Me.btnCancelarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarPartida.TabIndex = 6
        Me.btnCancelarPartida.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarPartida.Location = New System.Drawing.Point(769, 26)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarPartida.TabIndex = 5
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(711, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Horas"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(655, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "H. Fin"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(551, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Cant."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(602, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 13)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "H. Inicio"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(11, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(36, 13)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Pieza:"
        '
        'txtTotalHoras
        '
        Me.txtTotalHoras.Location = New System.Drawing.Point(711, 28)
        Me.txtTotalHoras.Name = "txtTotalHoras"
        Me.txtTotalHoras.ReadOnly = True
        Me.txtTotalHoras.Size = New System.Drawing.Size(54, 20)
        Me.txtTotalHoras.TabIndex = 10
        Me.txtTotalHoras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHoraFin
        '
        Me.txtHoraFin.Location = New System.Drawing.Point(658, 28)
        Me.txtHoraFin.Name = "txtHoraFin"
        Me.txtHoraFin.Size = New System.Drawing.Size(49, 20)
        Me.txtHoraFin.TabIndex = 4
        Me.txtHoraFin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(550, 28)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(49, 20)
        Me.txtCantidad.TabIndex = 2
        Me.txtCantidad.Text = "1"
        Me.txtCantidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHoraInicio
        '
        Me.txtHoraInicio.Location = New System.Drawing.Point(605, 28)
        Me.txtHoraInicio.Name = "txtHoraInicio"
        Me.txtHoraInicio.Size = New System.Drawing.Size(49, 20)
        Me.txtHoraInicio.TabIndex = 3
        Me.txtHoraInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConcepto
        '
        Me.txtConcepto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtConcepto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtConcepto.Location = New System.Drawing.Point(11, 29)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(526, 20)
        Me.txtConcepto.TabIndex = 1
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
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 41)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(809, 284)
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
        Me.ColumnHeader3.Width = 520
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cant."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "H. Inicio"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "H. Fin"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Horas"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(14, 469)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 73
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'tmBusquedaPieza
        '
        Me.tmBusquedaPieza.Interval = 1000
        '
        'frmEditarParteTrabajoPiezas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(835, 497)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarParteTrabajoPiezas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Parte Trabajo"
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb3.ResumeLayout(False)
        Me.pnEditarPartida.ResumeLayout(False)
        Me.pnEditarPartida.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents gb2 As GroupBox
    Friend WithEvents btnBuscarObrero As Button
    Friend WithEvents txtNombreObrero As TextBox
    Friend WithEvents txtCifObrero As TextBox
    Friend WithEvents lbIdObrero As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents lbid As Label
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txtSerie As TextBox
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
    Friend WithEvents gb3 As GroupBox
    Friend WithEvents pnEditarPartida As GroupBox
    Friend WithEvents btnBuscarPartida As Button
    Friend WithEvents lbidpieza As Label
    Friend WithEvents btnCancelarPartida As Button
    Friend WithEvents btnAceptarPartida As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents txtTotalHoras As TextBox
    Friend WithEvents txtHoraFin As TextBox
    Friend WithEvents txtHoraInicio As TextBox
    Friend WithEvents txtConcepto As TextBox
    Friend WithEvents btnEliminarPartida As Button
    Friend WithEvents btnModificarPartida As Button
    Friend WithEvents btnAñadirPartida As Button
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents Label5 As Label
    Friend WithEvents txtCantidad As TextBox
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents lbFilaPartida As Label
    Friend WithEvents tmBusquedaPieza As Timer
    Friend WithEvents lbTotalHoras As Label
    Friend WithEvents bgwPiezas As System.ComponentModel.BackgroundWorker
End Class
