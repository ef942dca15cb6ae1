<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarFacturaComercial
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
        Me.btnAnterior = New System.Windows.Forms.Button()
        Me.btnPosterior = New System.Windows.Forms.Button()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.pnMencion = New System.Windows.Forms.Panel()
        Me.lbMencion = New System.Windows.Forms.Label()
        Me.lbIdMencion = New System.Windows.Forms.Label()
        Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
        Me.lbTipoRetencionPartida = New System.Windows.Forms.Label()
        Me.lbFilaPartida = New System.Windows.Forms.Label()
        Me.lbtipoIvaPartida = New System.Windows.Forms.Label()
        Me.btnCancelarPartida = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRetPartida = New System.Windows.Forms.ComboBox()
        Me.txtIvaPartida = New System.Windows.Forms.ComboBox()
        Me.txtTotalPartida = New System.Windows.Forms.TextBox()
        Me.txtDtoPartida = New System.Windows.Forms.TextBox()
        Me.txtSubTotalPartida = New System.Windows.Forms.TextBox()
        Me.txtPrecioPartida = New System.Windows.Forms.TextBox()
        Me.txtCantidadPartida = New System.Windows.Forms.TextBox()
        Me.txtConceptoPartida = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnEliminarPartida = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnModificarPartida = New System.Windows.Forms.Button()
        Me.btnAñadirPartida = New System.Windows.Forms.Button()
        Me.txtTotalFactura = New System.Windows.Forms.TextBox()
        Me.lvVencimientos = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvTotales = New System.Windows.Forms.ListView()
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvPartidas = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chIgic = New System.Windows.Forms.CheckBox()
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
        Me.lbidComercial = New System.Windows.Forms.Label()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbComerical = New System.Windows.Forms.Label()
        Me.btnBuscarComercial = New System.Windows.Forms.Button()
        Me.txtNombreComercial = New System.Windows.Forms.TextBox()
        Me.txtCifComercial = New System.Windows.Forms.TextBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.lbidfactura = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.gb3.SuspendLayout()
        Me.pnMencion.SuspendLayout()
        Me.pnEditarPartida.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.pnIbam.SuspendLayout()
        Me.pnPlazos.SuspendLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAnterior
        '
        Me.btnAnterior.Image = My.Resources.Resources._1leftarrow
        Me.btnAnterior.Location = New System.Drawing.Point(2, 29)
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.Size = New System.Drawing.Size(23, 23)
        Me.btnAnterior.TabIndex = 86
        Me.btnAnterior.UseVisualStyleBackColor = True
        Me.btnAnterior.Visible = False
        '
        'btnPosterior
        '
        Me.btnPosterior.Image = My.Resources.Resources.arrow_right
        Me.btnPosterior.Location = New System.Drawing.Point(1033, 29)
        Me.btnPosterior.Name = "btnPosterior"
        Me.btnPosterior.Size = New System.Drawing.Size(23, 23)
        Me.btnPosterior.TabIndex = 87
        Me.btnPosterior.UseVisualStyleBackColor = True
        Me.btnPosterior.Visible = False
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(7, 582)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 83
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1053, 16)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Factura"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.pnMencion)
        Me.gb3.Controls.Add(Me.pnEditarPartida)
        Me.gb3.Controls.Add(Me.Label13)
        Me.gb3.Controls.Add(Me.btnEliminarPartida)
        Me.gb3.Controls.Add(Me.Label12)
        Me.gb3.Controls.Add(Me.btnModificarPartida)
        Me.gb3.Controls.Add(Me.btnAñadirPartida)
        Me.gb3.Controls.Add(Me.txtTotalFactura)
        Me.gb3.Controls.Add(Me.lvVencimientos)
        Me.gb3.Controls.Add(Me.lvTotales)
        Me.gb3.Controls.Add(Me.lvPartidas)
        Me.gb3.Location = New System.Drawing.Point(3, 214)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(1053, 389)
        Me.gb3.TabIndex = 80
        Me.gb3.TabStop = False
        '
        'pnMencion
        '
        Me.pnMencion.Controls.Add(Me.lbMencion)
        Me.pnMencion.Controls.Add(Me.lbIdMencion)
        Me.pnMencion.Location = New System.Drawing.Point(6, 269)
        Me.pnMencion.Name = "pnMencion"
        Me.pnMencion.Size = New System.Drawing.Size(1041, 16)
        Me.pnMencion.TabIndex = 67
        '
        'lbMencion
        '
        Me.lbMencion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMencion.ForeColor = System.Drawing.Color.Blue
        Me.lbMencion.Location = New System.Drawing.Point(24, 0)
        Me.lbMencion.Name = "lbMencion"
        Me.lbMencion.Size = New System.Drawing.Size(994, 15)
        Me.lbMencion.TabIndex = 17
        Me.lbMencion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbIdMencion
        '
        Me.lbIdMencion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdMencion.Location = New System.Drawing.Point(0, 1)
        Me.lbIdMencion.Name = "lbIdMencion"
        Me.lbIdMencion.Size = New System.Drawing.Size(27, 15)
        Me.lbIdMencion.TabIndex = 17
        Me.lbIdMencion.Text = "0"
        Me.lbIdMencion.Visible = False
        '
        'pnEditarPartida
        '
        Me.pnEditarPartida.Controls.Add(Me.lbTipoRetencionPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbFilaPartida)
        Me.pnEditarPartida.Controls.Add(Me.lbtipoIvaPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnCancelarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarPartida.Controls.Add(Me.Label11)
        Me.pnEditarPartida.Controls.Add(Me.Label10)
        Me.pnEditarPartida.Controls.Add(Me.Label9)
        Me.pnEditarPartida.Controls.Add(Me.Label8)
        Me.pnEditarPartida.Controls.Add(Me.Label7)
        Me.pnEditarPartida.Controls.Add(Me.Label6)
        Me.pnEditarPartida.Controls.Add(Me.Label5)
        Me.pnEditarPartida.Controls.Add(Me.Label4)
        Me.pnEditarPartida.Controls.Add(Me.txtRetPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtIvaPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtTotalPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtDtoPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtSubTotalPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtPrecioPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtCantidadPartida)
        Me.pnEditarPartida.Controls.Add(Me.txtConceptoPartida)
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 70)
        Me.pnEditarPartida.Name = "pnEditarPartida"
        Me.pnEditarPartida.Size = New System.Drawing.Size(1053, 55)
        Me.pnEditarPartida.TabIndex = 11
        Me.pnEditarPartida.TabStop = False
        Me.pnEditarPartida.Visible = False
        '
        'lbTipoRetencionPartida
        '
        Me.lbTipoRetencionPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoRetencionPartida.Location = New System.Drawing.Point(951, 1)
        Me.lbTipoRetencionPartida.Name = "lbTipoRetencionPartida"
        Me.lbTipoRetencionPartida.Size = New System.Drawing.Size(60, 13)
        Me.lbTipoRetencionPartida.TabIndex = 18
        Me.lbTipoRetencionPartida.Visible = False
        '
        'lbFilaPartida
        '
        Me.lbFilaPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaPartida.Location = New System.Drawing.Point(239, 11)
        Me.lbFilaPartida.Name = "lbFilaPartida"
        Me.lbFilaPartida.Size = New System.Drawing.Size(30, 13)
        Me.lbFilaPartida.TabIndex = 17
        Me.lbFilaPartida.Visible = False
        '
        'lbtipoIvaPartida
        '
        Me.lbtipoIvaPartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIvaPartida.Location = New System.Drawing.Point(870, 1)
        Me.lbtipoIvaPartida.Name = "lbtipoIvaPartida"
        Me.lbtipoIvaPartida.Size = New System.Drawing.Size(69, 13)
        Me.lbtipoIvaPartida.TabIndex = 17
        Me.lbtipoIvaPartida.Visible = False
        '
        'btnCancelarPartida
        '
        Me.btnCancelarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPartida.Location = New System.Drawing.Point(1024, 27)
        Me.btnCancelarPartida.Name = "btnCancelarPartida"
        Me.btnCancelarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarPartida.TabIndex = 16
        Me.btnCancelarPartida.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarPartida.Location = New System.Drawing.Point(1001, 27)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarPartida.TabIndex = 15
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(948, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Ret.:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(902, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "IVA:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(825, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Total:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(777, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Dto:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(703, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Subtotal:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(629, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Precio:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(570, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Cant."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Concepto:"
        '
        'txtRetPartida
        '
        Me.txtRetPartida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRetPartida.FormattingEnabled = True
        Me.txtRetPartida.Location = New System.Drawing.Point(954, 29)
        Me.txtRetPartida.Name = "txtRetPartida"
        Me.txtRetPartida.Size = New System.Drawing.Size(45, 21)
        Me.txtRetPartida.TabIndex = 14
        '
        'txtIvaPartida
        '
        Me.txtIvaPartida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIvaPartida.FormattingEnabled = True
        Me.txtIvaPartida.Location = New System.Drawing.Point(907, 29)
        Me.txtIvaPartida.Name = "txtIvaPartida"
        Me.txtIvaPartida.Size = New System.Drawing.Size(45, 21)
        Me.txtIvaPartida.TabIndex = 13
        '
        'txtTotalPartida
        '
        Me.txtTotalPartida.Location = New System.Drawing.Point(828, 30)
        Me.txtTotalPartida.Name = "txtTotalPartida"
        Me.txtTotalPartida.ReadOnly = True
        Me.txtTotalPartida.Size = New System.Drawing.Size(77, 20)
        Me.txtTotalPartida.TabIndex = 12
        Me.txtTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDtoPartida
        '
        Me.txtDtoPartida.Location = New System.Drawing.Point(780, 30)
        Me.txtDtoPartida.Name = "txtDtoPartida"
        Me.txtDtoPartida.Size = New System.Drawing.Size(46, 20)
        Me.txtDtoPartida.TabIndex = 11
        Me.txtDtoPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSubTotalPartida
        '
        Me.txtSubTotalPartida.Location = New System.Drawing.Point(706, 30)
        Me.txtSubTotalPartida.Name = "txtSubTotalPartida"
        Me.txtSubTotalPartida.ReadOnly = True
        Me.txtSubTotalPartida.Size = New System.Drawing.Size(72, 20)
        Me.txtSubTotalPartida.TabIndex = 10
        Me.txtSubTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioPartida
        '
        Me.txtPrecioPartida.Location = New System.Drawing.Point(632, 30)
        Me.txtPrecioPartida.Name = "txtPrecioPartida"
        Me.txtPrecioPartida.Size = New System.Drawing.Size(72, 20)
        Me.txtPrecioPartida.TabIndex = 9
        Me.txtPrecioPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCantidadPartida
        '
        Me.txtCantidadPartida.Location = New System.Drawing.Point(569, 30)
        Me.txtCantidadPartida.Name = "txtCantidadPartida"
        Me.txtCantidadPartida.Size = New System.Drawing.Size(61, 20)
        Me.txtCantidadPartida.TabIndex = 8
        Me.txtCantidadPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConceptoPartida
        '
        Me.txtConceptoPartida.Location = New System.Drawing.Point(9, 30)
        Me.txtConceptoPartida.Name = "txtConceptoPartida"
        Me.txtConceptoPartida.Size = New System.Drawing.Size(554, 20)
        Me.txtConceptoPartida.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(155, 294)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(73, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Vencimientos:"
        '
        'btnEliminarPartida
        '
        Me.btnEliminarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarPartida.Location = New System.Drawing.Point(975, 12)
        Me.btnEliminarPartida.Name = "btnEliminarPartida"
        Me.btnEliminarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarPartida.TabIndex = 5
        Me.btnEliminarPartida.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(629, 366)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(227, 16)
        Me.Label12.TabIndex = 52
        Me.Label12.Text = "Total factura................................."
        '
        'btnModificarPartida
        '
        Me.btnModificarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarPartida.Location = New System.Drawing.Point(1000, 12)
        Me.btnModificarPartida.Name = "btnModificarPartida"
        Me.btnModificarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarPartida.TabIndex = 4
        Me.btnModificarPartida.UseVisualStyleBackColor = False
        '
        'btnAñadirPartida
        '
        Me.btnAñadirPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirPartida.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirPartida.Location = New System.Drawing.Point(1024, 12)
        Me.btnAñadirPartida.Name = "btnAñadirPartida"
        Me.btnAñadirPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirPartida.TabIndex = 3
        Me.btnAñadirPartida.UseVisualStyleBackColor = False
        '
        'txtTotalFactura
        '
        Me.txtTotalFactura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotalFactura.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalFactura.Location = New System.Drawing.Point(912, 368)
        Me.txtTotalFactura.Name = "txtTotalFactura"
        Me.txtTotalFactura.Size = New System.Drawing.Size(114, 15)
        Me.txtTotalFactura.TabIndex = 51
        Me.txtTotalFactura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lvVencimientos
        '
        Me.lvVencimientos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvVencimientos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader20, Me.ColumnHeader30})
        Me.lvVencimientos.FullRowSelect = True
        Me.lvVencimientos.GridLines = True
        Me.lvVencimientos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvVencimientos.HideSelection = False
        Me.lvVencimientos.Location = New System.Drawing.Point(234, 291)
        Me.lvVencimientos.Name = "lvVencimientos"
        Me.lvVencimientos.Size = New System.Drawing.Size(194, 76)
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
        Me.lvTotales.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29})
        Me.lvTotales.FullRowSelect = True
        Me.lvTotales.GridLines = True
        Me.lvTotales.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTotales.HideSelection = False
        Me.lvTotales.Location = New System.Drawing.Point(632, 287)
        Me.lvTotales.Name = "lvTotales"
        Me.lvTotales.Size = New System.Drawing.Size(415, 76)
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
        'lvPartidas
        '
        Me.lvPartidas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lvPartidas.FullRowSelect = True
        Me.lvPartidas.GridLines = True
        Me.lvPartidas.HideSelection = False
        Me.lvPartidas.Location = New System.Drawing.Point(6, 41)
        Me.lvPartidas.Name = "lvPartidas"
        Me.lvPartidas.Size = New System.Drawing.Size(1041, 229)
        Me.lvPartidas.TabIndex = 10
        Me.lvPartidas.UseCompatibleStateImageBehavior = False
        Me.lvPartidas.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 550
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
        'gb2
        '
        Me.gb2.Controls.Add(Me.GroupBox6)
        Me.gb2.Controls.Add(Me.GroupBox4)
        Me.gb2.Controls.Add(Me.btnBuscarComercial)
        Me.gb2.Controls.Add(Me.txtNombreComercial)
        Me.gb2.Controls.Add(Me.txtCifComercial)
        Me.gb2.Location = New System.Drawing.Point(3, 91)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(1053, 123)
        Me.gb2.TabIndex = 79
        Me.gb2.TabStop = False
        Me.gb2.Text = "Comercial"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chIgic)
        Me.GroupBox6.Controls.Add(Me.txtFormaPago)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.pnIbam)
        Me.GroupBox6.Controls.Add(Me.pnPlazos)
        Me.GroupBox6.Location = New System.Drawing.Point(30, 44)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(722, 72)
        Me.GroupBox6.TabIndex = 30
        Me.GroupBox6.TabStop = False
        '
        'chIgic
        '
        Me.chIgic.AutoSize = True
        Me.chIgic.Location = New System.Drawing.Point(665, 15)
        Me.chIgic.Name = "chIgic"
        Me.chIgic.Size = New System.Drawing.Size(47, 17)
        Me.chIgic.TabIndex = 1
        Me.chIgic.Text = "IGIC"
        Me.chIgic.UseVisualStyleBackColor = True
        Me.chIgic.Visible = False
        '
        'txtFormaPago
        '
        Me.txtFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtFormaPago.FormattingEnabled = True
        Me.txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE", "TARJETA BCO", "GIRO BANCARIO", "CONFIRMING"})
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
        Me.GroupBox4.Controls.Add(Me.lbidComercial)
        Me.GroupBox4.Controls.Add(Me.lbCif)
        Me.GroupBox4.Controls.Add(Me.lbPoblacion)
        Me.GroupBox4.Controls.Add(Me.lbdireccion)
        Me.GroupBox4.Controls.Add(Me.lbComerical)
        Me.GroupBox4.Location = New System.Drawing.Point(758, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(286, 107)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.TabStop = False
        '
        'lbidComercial
        '
        Me.lbidComercial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidComercial.Location = New System.Drawing.Point(237, 5)
        Me.lbidComercial.Name = "lbidComercial"
        Me.lbidComercial.Size = New System.Drawing.Size(27, 15)
        Me.lbidComercial.TabIndex = 2
        Me.lbidComercial.Visible = False
        '
        'lbCif
        '
        Me.lbCif.Location = New System.Drawing.Point(13, 76)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(240, 15)
        Me.lbCif.TabIndex = 2
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(13, 61)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacion.TabIndex = 2
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(13, 46)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(240, 15)
        Me.lbdireccion.TabIndex = 2
        '
        'lbComerical
        '
        Me.lbComerical.Location = New System.Drawing.Point(13, 31)
        Me.lbComerical.Name = "lbComerical"
        Me.lbComerical.Size = New System.Drawing.Size(240, 15)
        Me.lbComerical.TabIndex = 2
        '
        'btnBuscarComercial
        '
        Me.btnBuscarComercial.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarComercial.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarComercial.Location = New System.Drawing.Point(114, 18)
        Me.btnBuscarComercial.Name = "btnBuscarComercial"
        Me.btnBuscarComercial.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarComercial.TabIndex = 28
        Me.btnBuscarComercial.UseVisualStyleBackColor = False
        '
        'txtNombreComercial
        '
        Me.txtNombreComercial.Enabled = False
        Me.txtNombreComercial.Location = New System.Drawing.Point(140, 19)
        Me.txtNombreComercial.Name = "txtNombreComercial"
        Me.txtNombreComercial.Size = New System.Drawing.Size(612, 20)
        Me.txtNombreComercial.TabIndex = 1
        '
        'txtCifComercial
        '
        Me.txtCifComercial.Location = New System.Drawing.Point(28, 19)
        Me.txtCifComercial.Name = "txtCifComercial"
        Me.txtCifComercial.Size = New System.Drawing.Size(95, 20)
        Me.txtCifComercial.TabIndex = 0
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.lbidfactura)
        Me.gb1.Controls.Add(Me.txtSerie)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Controls.Add(Me.txtNumero)
        Me.gb1.Controls.Add(Me.txtFecha)
        Me.gb1.Controls.Add(Me.lbejercicio)
        Me.gb1.Location = New System.Drawing.Point(3, 50)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(1053, 40)
        Me.gb1.TabIndex = 82
        Me.gb1.TabStop = False
        '
        'lbidfactura
        '
        Me.lbidfactura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidfactura.Location = New System.Drawing.Point(371, -2)
        Me.lbidfactura.Name = "lbidfactura"
        Me.lbidfactura.Size = New System.Drawing.Size(27, 15)
        Me.lbidfactura.TabIndex = 2
        Me.lbidfactura.Visible = False
        '
        'txtSerie
        '
        Me.txtSerie.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtSerie.FormattingEnabled = True
        Me.txtSerie.Location = New System.Drawing.Point(805, 13)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(60, 21)
        Me.txtSerie.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(695, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Numero:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(936, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(745, 13)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(60, 20)
        Me.txtNumero.TabIndex = 8
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(976, 13)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 8
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(1009, 16)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImprimir, Me.btnGuardarPdf})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1066, 25)
        Me.ToolStrip1.TabIndex = 81
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = My.Resources.Resources.document_print_4
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimir.Text = "Imprimir factura"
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
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'frmEditarFacturaComercial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1066, 610)
        Me.Controls.Add(Me.btnAnterior)
        Me.Controls.Add(Me.btnPosterior)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarFacturaComercial"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Factura Comercial"
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.pnMencion.ResumeLayout(False)
        Me.pnEditarPartida.ResumeLayout(False)
        Me.pnEditarPartida.PerformLayout()
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.pnIbam.ResumeLayout(False)
        Me.pnIbam.PerformLayout()
        Me.pnPlazos.ResumeLayout(False)
        Me.pnPlazos.PerformLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnAnterior As Button
    Friend WithEvents btnPosterior As Button
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents gb3 As GroupBox
    Friend WithEvents pnMencion As Panel
    Friend WithEvents lbMencion As Label
    Friend WithEvents lbIdMencion As Label
    Friend WithEvents pnEditarPartida As GroupBox
    Friend WithEvents lbTipoRetencionPartida As Label
    Friend WithEvents lbtipoIvaPartida As Label
    Friend WithEvents btnCancelarPartida As Button
    Friend WithEvents btnAceptarPartida As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtRetPartida As ComboBox
    Friend WithEvents txtIvaPartida As ComboBox
    Friend WithEvents txtTotalPartida As TextBox
    Friend WithEvents txtDtoPartida As TextBox
    Friend WithEvents txtSubTotalPartida As TextBox
    Friend WithEvents txtPrecioPartida As TextBox
    Friend WithEvents txtCantidadPartida As TextBox
    Friend WithEvents txtConceptoPartida As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents btnEliminarPartida As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents btnModificarPartida As Button
    Friend WithEvents btnAñadirPartida As Button
    Friend WithEvents txtTotalFactura As TextBox
    Friend WithEvents lvVencimientos As ListView
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader30 As ColumnHeader
    Friend WithEvents lvTotales As ListView
    Friend WithEvents ColumnHeader21 As ColumnHeader
    Friend WithEvents ColumnHeader22 As ColumnHeader
    Friend WithEvents ColumnHeader23 As ColumnHeader
    Friend WithEvents ColumnHeader24 As ColumnHeader
    Friend WithEvents ColumnHeader27 As ColumnHeader
    Friend WithEvents ColumnHeader28 As ColumnHeader
    Friend WithEvents ColumnHeader29 As ColumnHeader
    Friend WithEvents lvPartidas As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents gb2 As GroupBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents txtFormaPago As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents pnIbam As Panel
    Friend WithEvents Label17 As Label
    Friend WithEvents txtCcc6 As TextBox
    Friend WithEvents txtCcc1 As TextBox
    Friend WithEvents txtCcc5 As TextBox
    Friend WithEvents txtCcc2 As TextBox
    Friend WithEvents txtCcc4 As TextBox
    Friend WithEvents txtCcc3 As TextBox
    Friend WithEvents pnPlazos As Panel
    Friend WithEvents txtPlazos As NumericUpDown
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents txtPlazo4 As TextBox
    Friend WithEvents txtPlazo3 As TextBox
    Friend WithEvents txtPlazo2 As TextBox
    Friend WithEvents txtPlazo1 As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents chIgic As CheckBox
    Friend WithEvents lbidComercial As Label
    Friend WithEvents lbCif As Label
    Friend WithEvents lbPoblacion As Label
    Friend WithEvents lbdireccion As Label
    Friend WithEvents lbComerical As Label
    Friend WithEvents btnBuscarComercial As Button
    Friend WithEvents txtNombreComercial As TextBox
    Friend WithEvents txtCifComercial As TextBox
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents lbidfactura As Label
    Friend WithEvents txtSerie As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents lbFilaPartida As Label
    Friend WithEvents sfdPdf As SaveFileDialog
End Class
