<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarTpv
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        pnCuenta = New Panel()
        GroupBox1 = New GroupBox()
        btnAñadirPartida = New Button()
        txtLecturaCodigo = New TextBox()
        lvNota = New ListView()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader11 = New ColumnHeader()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        lbHora = New Label()
        Label7 = New Label()
        lbNumero = New Label()
        lbFecha = New Label()
        pnProductos = New Panel()
        pnDatos = New Panel()
        tsControles = New ToolStrip()
        btnAlbaranes = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btnReset = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        btnAbrirCajon = New ToolStripButton()
        btnCobrar = New Button()
        lbid = New Label()
        Label12 = New Label()
        txtTotal = New TextBox()
        lvTotales = New ListView()
        ColumnHeader21 = New ColumnHeader()
        ColumnHeader22 = New ColumnHeader()
        ColumnHeader23 = New ColumnHeader()
        ColumnHeader24 = New ColumnHeader()
        ColumnHeader25 = New ColumnHeader()
        ColumnHeader26 = New ColumnHeader()
        ColumnHeader29 = New ColumnHeader()
        GroupBox4 = New GroupBox()
        btnBuscarCliente = New Button()
        chRecargo = New CheckBox()
        lbIdclientelocal = New Label()
        lbTarifaCliente = New Label()
        lbidcliente = New Label()
        LbClienteLocal = New Label()
        lbCif = New Label()
        lbPoblacion = New Label()
        lbdireccion = New Label()
        lbCliente = New Label()
        Panel4 = New Panel()
        lbAlmacen = New Label()
        tmReloj = New Timer(components)
        btnBuscarProducto = New Button()
        pnCuenta.SuspendLayout()
        GroupBox1.SuspendLayout()
        pnDatos.SuspendLayout()
        tsControles.SuspendLayout()
        GroupBox4.SuspendLayout()
        SuspendLayout()
        ' 
        ' pnCuenta
        ' 
        pnCuenta.BackColor = Color.White
        pnCuenta.Controls.Add(GroupBox1)
        pnCuenta.Controls.Add(lvNota)
        pnCuenta.Location = New Point(397, 0)
        pnCuenta.Name = "pnCuenta"
        pnCuenta.Size = New Size(600, 702)
        pnCuenta.TabIndex = 0
        ' 
        ' GroupBox1
        ' 
        GroupBox1.BackColor = Color.White
        GroupBox1.Controls.Add(btnAñadirPartida)
        GroupBox1.Controls.Add(txtLecturaCodigo)
        GroupBox1.Location = New Point(4, -3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(593, 34)
        GroupBox1.TabIndex = 51
        GroupBox1.TabStop = False
        ' 
        ' btnAñadirPartida
        ' 
        btnAñadirPartida.BackColor = SystemColors.Control
        btnAñadirPartida.Image = My.Resources.Resources.list_add_5
        btnAñadirPartida.Location = New Point(565, 9)
        btnAñadirPartida.Name = "btnAñadirPartida"
        btnAñadirPartida.Size = New Size(23, 23)
        btnAñadirPartida.TabIndex = 4
        btnAñadirPartida.UseVisualStyleBackColor = False
        ' 
        ' txtLecturaCodigo
        ' 
        txtLecturaCodigo.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtLecturaCodigo.Location = New Point(6, 10)
        txtLecturaCodigo.Name = "txtLecturaCodigo"
        txtLecturaCodigo.Size = New Size(554, 22)
        txtLecturaCodigo.TabIndex = 0
        ' 
        ' lvNota
        ' 
        lvNota.Columns.AddRange(New ColumnHeader() {ColumnHeader3, ColumnHeader4, ColumnHeader9, ColumnHeader5, ColumnHeader6, ColumnHeader8, ColumnHeader11, ColumnHeader1, ColumnHeader7, ColumnHeader10, ColumnHeader2})
        lvNota.Font = New Font("Microsoft Sans Serif", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lvNota.FullRowSelect = True
        lvNota.GridLines = True
        lvNota.HideSelection = False
        lvNota.Location = New Point(0, 34)
        lvNota.Name = "lvNota"
        lvNota.Size = New Size(600, 519)
        lvNota.TabIndex = 15
        lvNota.UseCompatibleStateImageBehavior = False
        lvNota.View = View.Details
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "idProducto"
        ColumnHeader3.Width = 0
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Cant."
        ColumnHeader4.TextAlign = HorizontalAlignment.Right
        ColumnHeader4.Width = 50
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "referencia"
        ColumnHeader9.Width = 0
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Concepto"
        ColumnHeader5.Width = 370
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "precio"
        ColumnHeader6.Width = 0
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "subtotal"
        ColumnHeader8.Width = 0
        ' 
        ' ColumnHeader11
        ' 
        ColumnHeader11.Text = "Dto"
        ColumnHeader11.TextAlign = HorizontalAlignment.Right
        ColumnHeader11.Width = 50
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "total"
        ColumnHeader1.TextAlign = HorizontalAlignment.Right
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "iva"
        ColumnHeader7.Width = 0
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "CuotaIva"
        ColumnHeader10.Width = 0
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Total"
        ColumnHeader2.TextAlign = HorizontalAlignment.Right
        ColumnHeader2.Width = 100
        ' 
        ' lbHora
        ' 
        lbHora.AutoSize = True
        lbHora.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbHora.ForeColor = Color.Blue
        lbHora.Location = New Point(248, 71)
        lbHora.Name = "lbHora"
        lbHora.Size = New Size(54, 20)
        lbHora.TabIndex = 16
        lbHora.Text = "14:30"
        ' 
        ' Label7
        ' 
        Label7.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.Location = New Point(6, 50)
        Label7.Name = "Label7"
        Label7.Size = New Size(33, 20)
        Label7.TabIndex = 16
        Label7.Text = "Nº:"
        Label7.TextAlign = ContentAlignment.TopRight
        ' 
        ' lbNumero
        ' 
        lbNumero.AutoSize = True
        lbNumero.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbNumero.ForeColor = Color.Blue
        lbNumero.Location = New Point(45, 50)
        lbNumero.Name = "lbNumero"
        lbNumero.Size = New Size(39, 20)
        lbNumero.TabIndex = 16
        lbNumero.Text = "100"
        ' 
        ' lbFecha
        ' 
        lbFecha.AutoSize = True
        lbFecha.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbFecha.ForeColor = Color.Blue
        lbFecha.Location = New Point(203, 50)
        lbFecha.Name = "lbFecha"
        lbFecha.Size = New Size(99, 20)
        lbFecha.TabIndex = 16
        lbFecha.Text = "31/12/2021"
        ' 
        ' pnProductos
        ' 
        pnProductos.AutoScroll = True
        pnProductos.BackColor = Color.White
        pnProductos.Location = New Point(0, 26)
        pnProductos.Name = "pnProductos"
        pnProductos.Size = New Size(397, 676)
        pnProductos.TabIndex = 60
        ' 
        ' pnDatos
        ' 
        pnDatos.BackColor = Color.White
        pnDatos.Controls.Add(tsControles)
        pnDatos.Controls.Add(btnCobrar)
        pnDatos.Controls.Add(lbid)
        pnDatos.Controls.Add(Label12)
        pnDatos.Controls.Add(txtTotal)
        pnDatos.Controls.Add(lvTotales)
        pnDatos.Controls.Add(GroupBox4)
        pnDatos.Controls.Add(Panel4)
        pnDatos.Controls.Add(Label7)
        pnDatos.Controls.Add(lbNumero)
        pnDatos.Controls.Add(lbHora)
        pnDatos.Controls.Add(lbFecha)
        pnDatos.Location = New Point(1003, 0)
        pnDatos.Name = "pnDatos"
        pnDatos.Size = New Size(310, 702)
        pnDatos.TabIndex = 61
        ' 
        ' tsControles
        ' 
        tsControles.ImageScalingSize = New Size(24, 24)
        tsControles.Items.AddRange(New ToolStripItem() {btnAlbaranes, ToolStripSeparator1, btnReset, btnEliminar, ToolStripSeparator2, btnAbrirCajon})
        tsControles.Location = New Point(0, 0)
        tsControles.Name = "tsControles"
        tsControles.RenderMode = ToolStripRenderMode.Professional
        tsControles.Size = New Size(310, 31)
        tsControles.TabIndex = 56
        tsControles.Text = "ToolStrip1"
        ' 
        ' btnAlbaranes
        ' 
        btnAlbaranes.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnAlbaranes.Image = My.Resources.Resources.document_open_5
        btnAlbaranes.ImageTransparentColor = Color.Magenta
        btnAlbaranes.Name = "btnAlbaranes"
        btnAlbaranes.Size = New Size(28, 28)
        btnAlbaranes.Text = "Abrir albaran"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 31)
        ' 
        ' btnReset
        ' 
        btnReset.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnReset.Image = My.Resources.Resources.system_log_out_2
        btnReset.ImageTransparentColor = Color.Magenta
        btnReset.Name = "btnReset"
        btnReset.Size = New Size(28, 28)
        btnReset.Text = "Resetear"
        ' 
        ' btnEliminar
        ' 
        btnEliminar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnEliminar.Image = My.Resources.Resources.edit_delete_2
        btnEliminar.ImageTransparentColor = Color.Magenta
        btnEliminar.Name = "btnEliminar"
        btnEliminar.Size = New Size(28, 28)
        btnEliminar.Text = "Eliminar"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 31)
        ' 
        ' btnAbrirCajon
        ' 
        btnAbrirCajon.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnAbrirCajon.Image = My.Resources.Resources.caja_fuerte_32
        btnAbrirCajon.ImageTransparentColor = Color.Magenta
        btnAbrirCajon.Name = "btnAbrirCajon"
        btnAbrirCajon.Size = New Size(28, 28)
        btnAbrirCajon.Text = "Abrir cajón portamonedas"
        ' 
        ' btnCobrar
        ' 
        btnCobrar.BackColor = Color.FromArgb(CByte(0), CByte(64), CByte(0))
        btnCobrar.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnCobrar.ForeColor = Color.White
        btnCobrar.Image = My.Resources.Resources.caja_fuerte_32
        btnCobrar.ImageAlign = ContentAlignment.MiddleLeft
        btnCobrar.Location = New Point(6, 376)
        btnCobrar.Name = "btnCobrar"
        btnCobrar.Padding = New Padding(10)
        btnCobrar.Size = New Size(296, 45)
        btnCobrar.TabIndex = 55
        btnCobrar.Text = "Cobrar"
        btnCobrar.UseVisualStyleBackColor = False
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(10, 77)
        lbid.Name = "lbid"
        lbid.Size = New Size(74, 15)
        lbid.TabIndex = 2
        lbid.Visible = False
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label12.ForeColor = Color.Blue
        Label12.Location = New Point(7, 340)
        Label12.Name = "Label12"
        Label12.Size = New Size(126, 20)
        Label12.TabIndex = 54
        Label12.Text = "Total Albaran.."
        ' 
        ' txtTotal
        ' 
        txtTotal.BorderStyle = BorderStyle.None
        txtTotal.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        txtTotal.Location = New Point(207, 340)
        txtTotal.Name = "txtTotal"
        txtTotal.Size = New Size(95, 19)
        txtTotal.TabIndex = 53
        txtTotal.TextAlign = HorizontalAlignment.Right
        ' 
        ' lvTotales
        ' 
        lvTotales.BorderStyle = BorderStyle.None
        lvTotales.Columns.AddRange(New ColumnHeader() {ColumnHeader21, ColumnHeader22, ColumnHeader23, ColumnHeader24, ColumnHeader25, ColumnHeader26, ColumnHeader29})
        lvTotales.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lvTotales.FullRowSelect = True
        lvTotales.GridLines = True
        lvTotales.HeaderStyle = ColumnHeaderStyle.Nonclickable
        lvTotales.HideSelection = False
        lvTotales.Location = New Point(6, 239)
        lvTotales.Name = "lvTotales"
        lvTotales.Size = New Size(296, 95)
        lvTotales.TabIndex = 51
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
        ColumnHeader23.Width = 40
        ' 
        ' ColumnHeader24
        ' 
        ColumnHeader24.Text = "IVA"
        ColumnHeader24.TextAlign = HorizontalAlignment.Right
        ColumnHeader24.Width = 65
        ' 
        ' ColumnHeader25
        ' 
        ColumnHeader25.Text = "%"
        ColumnHeader25.TextAlign = HorizontalAlignment.Right
        ColumnHeader25.Width = 40
        ' 
        ' ColumnHeader26
        ' 
        ColumnHeader26.Text = "R.E."
        ColumnHeader26.TextAlign = HorizontalAlignment.Right
        ColumnHeader26.Width = 65
        ' 
        ' ColumnHeader29
        ' 
        ColumnHeader29.Text = "Total"
        ColumnHeader29.TextAlign = HorizontalAlignment.Right
        ColumnHeader29.Width = 0
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(btnBuscarCliente)
        GroupBox4.Controls.Add(chRecargo)
        GroupBox4.Controls.Add(lbIdclientelocal)
        GroupBox4.Controls.Add(lbTarifaCliente)
        GroupBox4.Controls.Add(lbidcliente)
        GroupBox4.Controls.Add(LbClienteLocal)
        GroupBox4.Controls.Add(lbCif)
        GroupBox4.Controls.Add(lbPoblacion)
        GroupBox4.Controls.Add(lbdireccion)
        GroupBox4.Controls.Add(lbCliente)
        GroupBox4.Location = New Point(6, 103)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(296, 132)
        GroupBox4.TabIndex = 30
        GroupBox4.TabStop = False
        GroupBox4.Text = "Datos de Cliente"
        ' 
        ' btnBuscarCliente
        ' 
        btnBuscarCliente.BackColor = SystemColors.Control
        btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        btnBuscarCliente.Location = New Point(267, 2)
        btnBuscarCliente.Name = "btnBuscarCliente"
        btnBuscarCliente.Size = New Size(29, 29)
        btnBuscarCliente.TabIndex = 59
        btnBuscarCliente.UseVisualStyleBackColor = False
        ' 
        ' chRecargo
        ' 
        chRecargo.AutoSize = True
        chRecargo.Location = New Point(177, 109)
        chRecargo.Name = "chRecargo"
        chRecargo.Size = New Size(113, 17)
        chRecargo.TabIndex = 1
        chRecargo.Text = "Rec. Equivalencia"
        chRecargo.UseVisualStyleBackColor = True
        ' 
        ' lbIdclientelocal
        ' 
        lbIdclientelocal.BorderStyle = BorderStyle.FixedSingle
        lbIdclientelocal.Location = New Point(190, 9)
        lbIdclientelocal.Name = "lbIdclientelocal"
        lbIdclientelocal.Size = New Size(50, 15)
        lbIdclientelocal.TabIndex = 2
        lbIdclientelocal.Visible = False
        ' 
        ' lbTarifaCliente
        ' 
        lbTarifaCliente.BorderStyle = BorderStyle.FixedSingle
        lbTarifaCliente.Location = New Point(13, 107)
        lbTarifaCliente.Name = "lbTarifaCliente"
        lbTarifaCliente.Size = New Size(20, 15)
        lbTarifaCliente.TabIndex = 2
        lbTarifaCliente.Text = "0"
        lbTarifaCliente.Visible = False
        ' 
        ' lbidcliente
        ' 
        lbidcliente.BorderStyle = BorderStyle.FixedSingle
        lbidcliente.Location = New Point(140, 9)
        lbidcliente.Name = "lbidcliente"
        lbidcliente.Size = New Size(44, 15)
        lbidcliente.TabIndex = 2
        lbidcliente.Visible = False
        ' 
        ' LbClienteLocal
        ' 
        LbClienteLocal.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        LbClienteLocal.Location = New Point(10, 23)
        LbClienteLocal.Name = "LbClienteLocal"
        LbClienteLocal.Size = New Size(277, 24)
        LbClienteLocal.TabIndex = 2
        ' 
        ' lbCif
        ' 
        lbCif.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbCif.Location = New Point(10, 92)
        lbCif.Name = "lbCif"
        lbCif.Size = New Size(277, 15)
        lbCif.TabIndex = 2
        ' 
        ' lbPoblacion
        ' 
        lbPoblacion.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbPoblacion.Location = New Point(10, 77)
        lbPoblacion.Name = "lbPoblacion"
        lbPoblacion.Size = New Size(277, 15)
        lbPoblacion.TabIndex = 2
        ' 
        ' lbdireccion
        ' 
        lbdireccion.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbdireccion.Location = New Point(10, 62)
        lbdireccion.Name = "lbdireccion"
        lbdireccion.Size = New Size(277, 15)
        lbdireccion.TabIndex = 2
        ' 
        ' lbCliente
        ' 
        lbCliente.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbCliente.Location = New Point(10, 47)
        lbCliente.Name = "lbCliente"
        lbCliente.Size = New Size(277, 15)
        lbCliente.TabIndex = 2
        ' 
        ' Panel4
        ' 
        Panel4.BackColor = Color.Blue
        Panel4.Location = New Point(6, 95)
        Panel4.Name = "Panel4"
        Panel4.Size = New Size(296, 2)
        Panel4.TabIndex = 17
        ' 
        ' lbAlmacen
        ' 
        lbAlmacen.BackColor = Color.Blue
        lbAlmacen.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbAlmacen.ForeColor = Color.White
        lbAlmacen.Location = New Point(-3, 0)
        lbAlmacen.Name = "lbAlmacen"
        lbAlmacen.Size = New Size(400, 23)
        lbAlmacen.TabIndex = 62
        lbAlmacen.Text = "Almacen"
        lbAlmacen.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnBuscarProducto
        ' 
        btnBuscarProducto.BackColor = SystemColors.Control
        btnBuscarProducto.Image = My.Resources.Resources.edit_find_51
        btnBuscarProducto.Location = New Point(367, 2)
        btnBuscarProducto.Name = "btnBuscarProducto"
        btnBuscarProducto.Size = New Size(29, 29)
        btnBuscarProducto.TabIndex = 59
        btnBuscarProducto.UseVisualStyleBackColor = False
        btnBuscarProducto.Visible = False
        ' 
        ' frmEditarTpv
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(1314, 714)
        Controls.Add(btnBuscarProducto)
        Controls.Add(lbAlmacen)
        Controls.Add(pnDatos)
        Controls.Add(pnProductos)
        Controls.Add(pnCuenta)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Name = "frmEditarTpv"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Tpv"
        pnCuenta.ResumeLayout(False)
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        pnDatos.ResumeLayout(False)
        pnDatos.PerformLayout()
        tsControles.ResumeLayout(False)
        tsControles.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents pnCuenta As Panel
    Friend WithEvents lbHora As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lbNumero As Label
    Friend WithEvents lbFecha As Label
    Friend WithEvents lvNota As ListView
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents txtLecturaCodigo As TextBox
    Friend WithEvents pnProductos As Panel
    Friend WithEvents pnDatos As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents lbAlmacen As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents chRecargo As CheckBox
    Friend WithEvents lbidcliente As Label
    Friend WithEvents lbCif As Label
    Friend WithEvents lbPoblacion As Label
    Friend WithEvents lbdireccion As Label
    Friend WithEvents lbCliente As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents btnBuscarProducto As Button
    Friend WithEvents lvTotales As ListView
    Friend WithEvents ColumnHeader21 As ColumnHeader
    Friend WithEvents ColumnHeader22 As ColumnHeader
    Friend WithEvents ColumnHeader23 As ColumnHeader
    Friend WithEvents ColumnHeader24 As ColumnHeader
    Friend WithEvents ColumnHeader25 As ColumnHeader
    Friend WithEvents ColumnHeader26 As ColumnHeader
    Friend WithEvents ColumnHeader29 As ColumnHeader
    Friend WithEvents Label12 As Label
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents btnCobrar As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnAñadirPartida As Button
    Friend WithEvents tmReloj As Timer
    Friend WithEvents LbClienteLocal As Label
    Friend WithEvents lbid As Label
    Friend WithEvents lbIdclientelocal As Label
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents tsControles As ToolStrip
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents btnAlbaranes As ToolStripButton
    Friend WithEvents btnReset As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnAbrirCajon As ToolStripButton
    Friend WithEvents lbTarifaCliente As Label
End Class
