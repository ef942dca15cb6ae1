<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarCompraProductos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditarCompraProductos))
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.gb0 = New System.Windows.Forms.GroupBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.pnControlesFactura = New System.Windows.Forms.Panel()
        Me.btnAñadirProducto = New System.Windows.Forms.Button()
        Me.btnModificarProducto = New System.Windows.Forms.Button()
        Me.btnEliminarProducto = New System.Windows.Forms.Button()
        Me.pnTotales = New System.Windows.Forms.Panel()
        Me.lvTotales = New System.Windows.Forms.ListView()
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsPartidas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EliminarTodasLasReferenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.pnFecha = New System.Windows.Forms.Panel()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.pnNumero = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.btnBuscarProveedor = New System.Windows.Forms.Button()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbIdProveedor = New System.Windows.Forms.Label()
        Me.lbIdOcr = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.lbId = New System.Windows.Forms.Label()
        Me.lbTitulo = New System.Windows.Forms.Label()
        Me.ofdBuscar = New System.Windows.Forms.OpenFileDialog()
        Me.lbInterprete = New System.Windows.Forms.Label()
        Me.tcInterprete = New System.Windows.Forms.TabControl()
        Me.tpDocumentos = New System.Windows.Forms.TabPage()
        Me.lvBuzon = New System.Windows.Forms.ListView()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsInterprete = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EliminarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpInterprete = New System.Windows.Forms.TabPage()
        Me.pnControlesInterprete = New System.Windows.Forms.GroupBox()
        Me.btnGravar = New System.Windows.Forms.Button()
        Me.lbFoco = New System.Windows.Forms.Label()
        Me.lbLineaMarcador = New System.Windows.Forms.Label()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.btnEliminarDocumento = New System.Windows.Forms.Button()
        Me.btnInterpretar = New System.Windows.Forms.Button()
        Me.pnPaginas = New System.Windows.Forms.Panel()
        Me.lbPagina = New System.Windows.Forms.Label()
        Me.btnMaginaMas = New System.Windows.Forms.Button()
        Me.btnPaginaMenos = New System.Windows.Forms.Button()
        Me.pbInterprete = New System.Windows.Forms.PictureBox()
        Me.gb0.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.pnControlesFactura.SuspendLayout()
        Me.pnTotales.SuspendLayout()
        Me.cmsPartidas.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.pnFecha.SuspendLayout()
        Me.pnNumero.SuspendLayout()
        Me.tcInterprete.SuspendLayout()
        Me.tpDocumentos.SuspendLayout()
        Me.cmsInterprete.SuspendLayout()
        Me.tpInterprete.SuspendLayout()
        Me.pnControlesInterprete.SuspendLayout()
        Me.pnPaginas.SuspendLayout()
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(57, 21)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(832, 21)
        Me.txtActividad.TabIndex = 103
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 102
        Me.Label15.Text = "Actividad:"
        '
        'gb0
        '
        Me.gb0.Controls.Add(Me.gb1)
        Me.gb0.Controls.Add(Me.gb2)
        Me.gb0.Location = New System.Drawing.Point(6, 42)
        Me.gb0.Name = "gb0"
        Me.gb0.Size = New System.Drawing.Size(883, 597)
        Me.gb0.TabIndex = 0
        Me.gb0.TabStop = False
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.pnControlesFactura)
        Me.gb1.Controls.Add(Me.pnTotales)
        Me.gb1.Controls.Add(Me.lvListado)
        Me.gb1.Location = New System.Drawing.Point(6, 62)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(868, 525)
        Me.gb1.TabIndex = 1
        Me.gb1.TabStop = False
        '
        'pnControlesFactura
        '
        Me.pnControlesFactura.Controls.Add(Me.btnAñadirProducto)
        Me.pnControlesFactura.Controls.Add(Me.btnModificarProducto)
        Me.pnControlesFactura.Controls.Add(Me.btnEliminarProducto)
        Me.pnControlesFactura.Location = New System.Drawing.Point(785, 10)
        Me.pnControlesFactura.Name = "pnControlesFactura"
        Me.pnControlesFactura.Size = New System.Drawing.Size(74, 23)
        Me.pnControlesFactura.TabIndex = 0
        '
        'btnAñadirProducto
        '
        Me.btnAñadirProducto.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirProducto.Image = CType(resources.GetObject("btnAñadirProducto.Image"), System.Drawing.Image)
        Me.btnAñadirProducto.Location = New System.Drawing.Point(51, 0)
        Me.btnAñadirProducto.Name = "btnAñadirProducto"
        Me.btnAñadirProducto.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirProducto.TabIndex = 1
        Me.btnAñadirProducto.UseVisualStyleBackColor = False
        '
        'btnModificarProducto
        '
        Me.btnModificarProducto.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarProducto.Image = CType(resources.GetObject("btnModificarProducto.Image"), System.Drawing.Image)
        Me.btnModificarProducto.Location = New System.Drawing.Point(27, 0)
        Me.btnModificarProducto.Name = "btnModificarProducto"
        Me.btnModificarProducto.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarProducto.TabIndex = 2
        Me.btnModificarProducto.UseVisualStyleBackColor = False
        '
        'btnEliminarProducto
        '
        Me.btnEliminarProducto.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarProducto.Image = CType(resources.GetObject("btnEliminarProducto.Image"), System.Drawing.Image)
        Me.btnEliminarProducto.Location = New System.Drawing.Point(2, 0)
        Me.btnEliminarProducto.Name = "btnEliminarProducto"
        Me.btnEliminarProducto.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarProducto.TabIndex = 3
        Me.btnEliminarProducto.UseVisualStyleBackColor = False
        '
        'pnTotales
        '
        Me.pnTotales.Controls.Add(Me.lvTotales)
        Me.pnTotales.Controls.Add(Me.txtTotal)
        Me.pnTotales.Controls.Add(Me.Label18)
        Me.pnTotales.Location = New System.Drawing.Point(341, 414)
        Me.pnTotales.Name = "pnTotales"
        Me.pnTotales.Size = New System.Drawing.Size(518, 106)
        Me.pnTotales.TabIndex = 105
        '
        'lvTotales
        '
        Me.lvTotales.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvTotales.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29})
        Me.lvTotales.FullRowSelect = True
        Me.lvTotales.GridLines = True
        Me.lvTotales.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTotales.HideSelection = False
        Me.lvTotales.Location = New System.Drawing.Point(5, 2)
        Me.lvTotales.Name = "lvTotales"
        Me.lvTotales.Size = New System.Drawing.Size(510, 76)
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
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "%"
        Me.ColumnHeader25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader25.Width = 45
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
        Me.ColumnHeader27.Width = 45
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
        Me.ColumnHeader29.Width = 80
        '
        'txtTotal
        '
        Me.txtTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(401, 80)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(114, 22)
        Me.txtTotal.TabIndex = 59
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(4, 84)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(396, 16)
        Me.Label18.TabIndex = 60
        Me.Label18.Text = "Total compra.........................................................................." &
    ""
        '
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2, Me.ColumnHeader12, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader17})
        Me.lvListado.ContextMenuStrip = Me.cmsPartidas
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 36)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(854, 374)
        Me.lvListado.TabIndex = 2
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "referencia"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 250
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Caducidad"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Lote"
        Me.ColumnHeader12.Width = 110
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cant."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 75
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
        Me.ColumnHeader10.Text = "idproducto"
        Me.ColumnHeader10.Width = 0
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "YxH"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "udsConversion"
        Me.ColumnHeader17.Width = 0
        '
        'cmsPartidas
        '
        Me.cmsPartidas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EliminarTodasLasReferenciasToolStripMenuItem})
        Me.cmsPartidas.Name = "cmsPartidas"
        Me.cmsPartidas.Size = New System.Drawing.Size(227, 26)
        '
        'EliminarTodasLasReferenciasToolStripMenuItem
        '
        Me.EliminarTodasLasReferenciasToolStripMenuItem.Name = "EliminarTodasLasReferenciasToolStripMenuItem"
        Me.EliminarTodasLasReferenciasToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.EliminarTodasLasReferenciasToolStripMenuItem.Text = "Eliminar todas las referencias"
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.pnFecha)
        Me.gb2.Controls.Add(Me.pnNumero)
        Me.gb2.Controls.Add(Me.btnBuscarProveedor)
        Me.gb2.Controls.Add(Me.txtCif)
        Me.gb2.Controls.Add(Me.Label12)
        Me.gb2.Controls.Add(Me.lbIdProveedor)
        Me.gb2.Controls.Add(Me.lbIdOcr)
        Me.gb2.Controls.Add(Me.txtNombre)
        Me.gb2.Location = New System.Drawing.Point(6, 9)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(868, 54)
        Me.gb2.TabIndex = 0
        Me.gb2.TabStop = False
        '
        'pnFecha
        '
        Me.pnFecha.Controls.Add(Me.txtFecha)
        Me.pnFecha.Controls.Add(Me.Label1)
        Me.pnFecha.Controls.Add(Me.lbejercicio)
        Me.pnFecha.Location = New System.Drawing.Point(675, 11)
        Me.pnFecha.Name = "pnFecha"
        Me.pnFecha.Size = New System.Drawing.Size(71, 37)
        Me.pnFecha.TabIndex = 3
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(3, 16)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Fecha"
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(36, 19)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 9
        '
        'pnNumero
        '
        Me.pnNumero.Controls.Add(Me.Label2)
        Me.pnNumero.Controls.Add(Me.txtNumero)
        Me.pnNumero.Location = New System.Drawing.Point(750, 11)
        Me.pnNumero.Name = "pnNumero"
        Me.pnNumero.Size = New System.Drawing.Size(114, 37)
        Me.pnNumero.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Numero"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(2, 16)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(110, 20)
        Me.txtNumero.TabIndex = 0
        '
        'btnBuscarProveedor
        '
        Me.btnBuscarProveedor.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarProveedor.Image = CType(resources.GetObject("btnBuscarProveedor.Image"), System.Drawing.Image)
        Me.btnBuscarProveedor.Location = New System.Drawing.Point(99, 25)
        Me.btnBuscarProveedor.Name = "btnBuscarProveedor"
        Me.btnBuscarProveedor.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarProveedor.TabIndex = 1
        Me.btnBuscarProveedor.UseVisualStyleBackColor = False
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(11, 27)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(117, 11)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Nombre:"
        '
        'lbIdProveedor
        '
        Me.lbIdProveedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdProveedor.Location = New System.Drawing.Point(211, 10)
        Me.lbIdProveedor.Name = "lbIdProveedor"
        Me.lbIdProveedor.Size = New System.Drawing.Size(47, 13)
        Me.lbIdProveedor.TabIndex = 1
        Me.lbIdProveedor.Visible = False
        '
        'lbIdOcr
        '
        Me.lbIdOcr.AutoSize = True
        Me.lbIdOcr.Location = New System.Drawing.Point(10, 11)
        Me.lbIdOcr.Name = "lbIdOcr"
        Me.lbIdOcr.Size = New System.Drawing.Size(48, 13)
        Me.lbIdOcr.TabIndex = 1
        Me.lbIdOcr.Text = "CIF/NIF:"
        '
        'txtNombre
        '
        Me.txtNombre.Enabled = False
        Me.txtNombre.Location = New System.Drawing.Point(121, 27)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ReadOnly = True
        Me.txtNombre.Size = New System.Drawing.Size(548, 20)
        Me.txtNombre.TabIndex = 2
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(11, 618)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 104
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(241, 3)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(47, 13)
        Me.lbId.TabIndex = 96
        Me.lbId.Visible = False
        '
        'lbTitulo
        '
        Me.lbTitulo.BackColor = System.Drawing.Color.Red
        Me.lbTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitulo.ForeColor = System.Drawing.Color.White
        Me.lbTitulo.Location = New System.Drawing.Point(4, 2)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(885, 16)
        Me.lbTitulo.TabIndex = 101
        Me.lbTitulo.Text = "Compra de productos"
        Me.lbTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ofdBuscar
        '
        Me.ofdBuscar.FileName = "OpenFileDialog1"
        '
        'lbInterprete
        '
        Me.lbInterprete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbInterprete.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInterprete.Location = New System.Drawing.Point(67, 0)
        Me.lbInterprete.Name = "lbInterprete"
        Me.lbInterprete.Size = New System.Drawing.Size(270, 18)
        Me.lbInterprete.TabIndex = 1
        Me.lbInterprete.Visible = False
        '
        'tcInterprete
        '
        Me.tcInterprete.Controls.Add(Me.tpDocumentos)
        Me.tcInterprete.Controls.Add(Me.tpInterprete)
        Me.tcInterprete.Location = New System.Drawing.Point(893, 1)
        Me.tcInterprete.Name = "tcInterprete"
        Me.tcInterprete.SelectedIndex = 0
        Me.tcInterprete.Size = New System.Drawing.Size(524, 638)
        Me.tcInterprete.TabIndex = 107
        Me.tcInterprete.Visible = False
        '
        'tpDocumentos
        '
        Me.tpDocumentos.BackColor = System.Drawing.Color.White
        Me.tpDocumentos.Controls.Add(Me.lvBuzon)
        Me.tpDocumentos.Location = New System.Drawing.Point(4, 22)
        Me.tpDocumentos.Name = "tpDocumentos"
        Me.tpDocumentos.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDocumentos.Size = New System.Drawing.Size(516, 612)
        Me.tpDocumentos.TabIndex = 0
        Me.tpDocumentos.Text = "Lista"
        '
        'lvBuzon
        '
        Me.lvBuzon.AllowDrop = True
        Me.lvBuzon.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader18})
        Me.lvBuzon.ContextMenuStrip = Me.cmsInterprete
        Me.lvBuzon.FullRowSelect = True
        Me.lvBuzon.GridLines = True
        Me.lvBuzon.HideSelection = False
        Me.lvBuzon.Location = New System.Drawing.Point(8, 6)
        Me.lvBuzon.Name = "lvBuzon"
        Me.lvBuzon.Size = New System.Drawing.Size(502, 598)
        Me.lvBuzon.TabIndex = 63
        Me.lvBuzon.UseCompatibleStateImageBehavior = False
        Me.lvBuzon.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = ""
        Me.ColumnHeader13.Width = 0
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Fecha"
        Me.ColumnHeader14.Width = 70
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Documento"
        Me.ColumnHeader15.Width = 170
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Incidencia"
        Me.ColumnHeader16.Width = 240
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "idDuplicado"
        Me.ColumnHeader18.Width = 0
        '
        'cmsInterprete
        '
        Me.cmsInterprete.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EliminarToolStripMenuItem})
        Me.cmsInterprete.Name = "cmsInterprete"
        Me.cmsInterprete.Size = New System.Drawing.Size(118, 26)
        '
        'EliminarToolStripMenuItem
        '
        Me.EliminarToolStripMenuItem.Name = "EliminarToolStripMenuItem"
        Me.EliminarToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.EliminarToolStripMenuItem.Text = "Eliminar"
        '
        'tpInterprete
        '
        Me.tpInterprete.BackColor = System.Drawing.Color.White
        Me.tpInterprete.Controls.Add(Me.pnControlesInterprete)
        Me.tpInterprete.Controls.Add(Me.lbInterprete)
        Me.tpInterprete.Controls.Add(Me.pnPaginas)
        Me.tpInterprete.Controls.Add(Me.pbInterprete)
        Me.tpInterprete.Location = New System.Drawing.Point(4, 22)
        Me.tpInterprete.Name = "tpInterprete"
        Me.tpInterprete.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterprete.Size = New System.Drawing.Size(516, 612)
        Me.tpInterprete.TabIndex = 1
        Me.tpInterprete.Text = "Interprete"
        '
        'pnControlesInterprete
        '
        Me.pnControlesInterprete.Controls.Add(Me.btnGravar)
        Me.pnControlesInterprete.Controls.Add(Me.lbFoco)
        Me.pnControlesInterprete.Controls.Add(Me.lbLineaMarcador)
        Me.pnControlesInterprete.Controls.Add(Me.lbFila)
        Me.pnControlesInterprete.Controls.Add(Me.btnEliminarDocumento)
        Me.pnControlesInterprete.Controls.Add(Me.btnInterpretar)
        Me.pnControlesInterprete.Location = New System.Drawing.Point(5, 0)
        Me.pnControlesInterprete.Name = "pnControlesInterprete"
        Me.pnControlesInterprete.Size = New System.Drawing.Size(46, 604)
        Me.pnControlesInterprete.TabIndex = 111
        Me.pnControlesInterprete.TabStop = False
        '
        'btnGravar
        '
        Me.btnGravar.Image = My.Resources.Resources.dialog_accept
        Me.btnGravar.Location = New System.Drawing.Point(4, 567)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(38, 31)
        Me.btnGravar.TabIndex = 107
        Me.btnGravar.UseVisualStyleBackColor = True
        '
        'lbFoco
        '
        Me.lbFoco.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFoco.Location = New System.Drawing.Point(4, 200)
        Me.lbFoco.Name = "lbFoco"
        Me.lbFoco.Size = New System.Drawing.Size(36, 18)
        Me.lbFoco.TabIndex = 110
        Me.lbFoco.Visible = False
        '
        'lbLineaMarcador
        '
        Me.lbLineaMarcador.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbLineaMarcador.Location = New System.Drawing.Point(4, 171)
        Me.lbLineaMarcador.Name = "lbLineaMarcador"
        Me.lbLineaMarcador.Size = New System.Drawing.Size(36, 18)
        Me.lbLineaMarcador.TabIndex = 110
        Me.lbLineaMarcador.Visible = False
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(4, 145)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(36, 20)
        Me.lbFila.TabIndex = 2
        Me.lbFila.Visible = False
        '
        'btnEliminarDocumento
        '
        Me.btnEliminarDocumento.Image = My.Resources.Resources.edit_delete_21
        Me.btnEliminarDocumento.Location = New System.Drawing.Point(5, 47)
        Me.btnEliminarDocumento.Name = "btnEliminarDocumento"
        Me.btnEliminarDocumento.Size = New System.Drawing.Size(37, 30)
        Me.btnEliminarDocumento.TabIndex = 108
        Me.btnEliminarDocumento.UseVisualStyleBackColor = True
        '
        'btnInterpretar
        '
        Me.btnInterpretar.Image = CType(resources.GetObject("btnInterpretar.Image"), System.Drawing.Image)
        Me.btnInterpretar.Location = New System.Drawing.Point(4, 11)
        Me.btnInterpretar.Name = "btnInterpretar"
        Me.btnInterpretar.Size = New System.Drawing.Size(38, 31)
        Me.btnInterpretar.TabIndex = 107
        Me.btnInterpretar.UseVisualStyleBackColor = True
        '
        'pnPaginas
        '
        Me.pnPaginas.Controls.Add(Me.lbPagina)
        Me.pnPaginas.Controls.Add(Me.btnMaginaMas)
        Me.pnPaginas.Controls.Add(Me.btnPaginaMenos)
        Me.pnPaginas.Location = New System.Drawing.Point(366, 39)
        Me.pnPaginas.Name = "pnPaginas"
        Me.pnPaginas.Size = New System.Drawing.Size(68, 23)
        Me.pnPaginas.TabIndex = 109
        '
        'lbPagina
        '
        Me.lbPagina.Location = New System.Drawing.Point(26, 5)
        Me.lbPagina.Name = "lbPagina"
        Me.lbPagina.Size = New System.Drawing.Size(16, 13)
        Me.lbPagina.TabIndex = 1
        Me.lbPagina.Text = "1"
        Me.lbPagina.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMaginaMas
        '
        Me.btnMaginaMas.Image = My.Resources.Resources.arrow_right
        Me.btnMaginaMas.Location = New System.Drawing.Point(45, 0)
        Me.btnMaginaMas.Name = "btnMaginaMas"
        Me.btnMaginaMas.Size = New System.Drawing.Size(23, 23)
        Me.btnMaginaMas.TabIndex = 0
        Me.btnMaginaMas.UseVisualStyleBackColor = True
        '
        'btnPaginaMenos
        '
        Me.btnPaginaMenos.Image = My.Resources.Resources._1leftarrow
        Me.btnPaginaMenos.Location = New System.Drawing.Point(0, 0)
        Me.btnPaginaMenos.Name = "btnPaginaMenos"
        Me.btnPaginaMenos.Size = New System.Drawing.Size(23, 23)
        Me.btnPaginaMenos.TabIndex = 0
        Me.btnPaginaMenos.UseVisualStyleBackColor = True
        '
        'pbInterprete
        '
        Me.pbInterprete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbInterprete.Location = New System.Drawing.Point(57, 6)
        Me.pbInterprete.Name = "pbInterprete"
        Me.pbInterprete.Size = New System.Drawing.Size(452, 600)
        Me.pbInterprete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbInterprete.TabIndex = 104
        Me.pbInterprete.TabStop = False
        '
        'frmEditarCompraProductos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1421, 643)
        Me.Controls.Add(Me.tcInterprete)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.gb0)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.lbTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarCompraProductos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compra de Productos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.gb0.ResumeLayout(False)
        Me.gb1.ResumeLayout(False)
        Me.pnControlesFactura.ResumeLayout(False)
        Me.pnTotales.ResumeLayout(False)
        Me.pnTotales.PerformLayout()
        Me.cmsPartidas.ResumeLayout(False)
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.pnFecha.ResumeLayout(False)
        Me.pnFecha.PerformLayout()
        Me.pnNumero.ResumeLayout(False)
        Me.pnNumero.PerformLayout()
        Me.tcInterprete.ResumeLayout(False)
        Me.tpDocumentos.ResumeLayout(False)
        Me.cmsInterprete.ResumeLayout(False)
        Me.tpInterprete.ResumeLayout(False)
        Me.pnControlesInterprete.ResumeLayout(False)
        Me.pnPaginas.ResumeLayout(False)
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents gb0 As System.Windows.Forms.GroupBox
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnEliminarProducto As System.Windows.Forms.Button
    Friend WithEvents btnModificarProducto As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnAñadirProducto As System.Windows.Forms.Button
    Friend WithEvents lvTotales As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents gb2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbejercicio As System.Windows.Forms.Label
    Friend WithEvents btnBuscarProveedor As System.Windows.Forms.Button
    Friend WithEvents txtCif As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbIdProveedor As System.Windows.Forms.Label
    Friend WithEvents lbIdOcr As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents lbId As System.Windows.Forms.Label
    Friend WithEvents lbTitulo As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBloqueo As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pbInterprete As System.Windows.Forms.PictureBox
    Friend WithEvents ofdBuscar As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbInterprete As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnTotales As System.Windows.Forms.Panel
    Friend WithEvents tcInterprete As System.Windows.Forms.TabControl
    Friend WithEvents tpDocumentos As System.Windows.Forms.TabPage
    Friend WithEvents tpInterprete As System.Windows.Forms.TabPage
    Friend WithEvents lvBuzon As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnInterpretar As System.Windows.Forms.Button
    Friend WithEvents btnGravar As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnControlesFactura As System.Windows.Forms.Panel
    Friend WithEvents pnNumero As System.Windows.Forms.Panel
    Friend WithEvents pnFecha As System.Windows.Forms.Panel
    Friend WithEvents cmsInterprete As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EliminarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmsPartidas As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EliminarTodasLasReferenciasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnPaginas As System.Windows.Forms.Panel
    Friend WithEvents btnPaginaMenos As System.Windows.Forms.Button
    Friend WithEvents lbPagina As System.Windows.Forms.Label
    Friend WithEvents btnMaginaMas As System.Windows.Forms.Button
    Friend WithEvents lbLineaMarcador As System.Windows.Forms.Label
    Friend WithEvents btnEliminarDocumento As System.Windows.Forms.Button
    Friend WithEvents pnControlesInterprete As System.Windows.Forms.GroupBox
    Friend WithEvents lbFila As Label
    Friend WithEvents lbFoco As Label
    Friend WithEvents ColumnHeader18 As ColumnHeader
End Class
