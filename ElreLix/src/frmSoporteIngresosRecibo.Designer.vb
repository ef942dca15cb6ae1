<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSoporteIngresosRecibo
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnCobros = New System.Windows.Forms.GroupBox()
        Me.btnEliminarCobro = New System.Windows.Forms.Button()
        Me.btnAñadirCobro = New System.Windows.Forms.Button()
        Me.btnModificarCobro = New System.Windows.Forms.Button()
        Me.pnEditarCobro = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancelarCobro = New System.Windows.Forms.Button()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.btnAceptarCobro = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtImporteCobro = New System.Windows.Forms.TextBox()
        Me.txtFuenteCobro = New System.Windows.Forms.TextBox()
        Me.txtFechaCobro = New System.Windows.Forms.TextBox()
        Me.lvCobros = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbpte = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtImportePendiente = New System.Windows.Forms.TextBox()
        Me.txtTotalCobrado = New System.Windows.Forms.TextBox()
        Me.lbIdActividad = New System.Windows.Forms.Label()
        Me.pn1 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtImporte = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtVencimiento = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtLocalidad = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtFechaEspedicion = New System.Windows.Forms.TextBox()
        Me.pn3 = New System.Windows.Forms.Panel()
        Me.pnCuenta = New System.Windows.Forms.GroupBox()
        Me.txtCcc6 = New System.Windows.Forms.TextBox()
        Me.txtCcc1 = New System.Windows.Forms.TextBox()
        Me.txtCcc5 = New System.Windows.Forms.TextBox()
        Me.txtCcc2 = New System.Windows.Forms.TextBox()
        Me.txtCcc4 = New System.Windows.Forms.TextBox()
        Me.txtCcc3 = New System.Windows.Forms.TextBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.lbFormaPago = New System.Windows.Forms.Label()
        Me.pn4 = New System.Windows.Forms.Panel()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbIdSubcuenta = New System.Windows.Forms.Label()
        Me.txtCif = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.pn2 = New System.Windows.Forms.Panel()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.lbid = New System.Windows.Forms.Label()
        Me.btnAceptarRecibo = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip1.SuspendLayout()
        Me.pnCobros.SuspendLayout()
        Me.pnEditarCobro.SuspendLayout()
        Me.pn1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.pn3.SuspendLayout()
        Me.pnCuenta.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.pn4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.pn2.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btmImprimir, Me.btnGuardarPdf, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(970, 25)
        Me.ToolStrip1.TabIndex = 61
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btmImprimir
        '
        Me.btmImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImprimir.Image = My.Resources.Resources.document_print_4
        Me.btmImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImprimir.Name = "btmImprimir"
        Me.btmImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btmImprimir.Text = "Imprimir factura"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Green
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(5, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(959, 16)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "Recibo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnCobros
        '
        Me.pnCobros.Controls.Add(Me.btnEliminarCobro)
        Me.pnCobros.Controls.Add(Me.btnAñadirCobro)
        Me.pnCobros.Controls.Add(Me.btnModificarCobro)
        Me.pnCobros.Controls.Add(Me.pnEditarCobro)
        Me.pnCobros.Controls.Add(Me.lvCobros)
        Me.pnCobros.Controls.Add(Me.lbpte)
        Me.pnCobros.Controls.Add(Me.Label1)
        Me.pnCobros.Controls.Add(Me.txtImportePendiente)
        Me.pnCobros.Controls.Add(Me.txtTotalCobrado)
        Me.pnCobros.Location = New System.Drawing.Point(508, 45)
        Me.pnCobros.Name = "pnCobros"
        Me.pnCobros.Size = New System.Drawing.Size(456, 360)
        Me.pnCobros.TabIndex = 59
        Me.pnCobros.TabStop = False
        Me.pnCobros.Text = "Pagos"
        '
        'btnEliminarCobro
        '
        Me.btnEliminarCobro.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarCobro.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarCobro.Location = New System.Drawing.Point(374, 9)
        Me.btnEliminarCobro.Name = "btnEliminarCobro"
        Me.btnEliminarCobro.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarCobro.TabIndex = 8
        Me.btnEliminarCobro.UseVisualStyleBackColor = False
        '
        'btnAñadirCobro
        '
        Me.btnAñadirCobro.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirCobro.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirCobro.Location = New System.Drawing.Point(426, 9)
        Me.btnAñadirCobro.Name = "btnAñadirCobro"
        Me.btnAñadirCobro.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirCobro.TabIndex = 6
        Me.btnAñadirCobro.UseVisualStyleBackColor = False
        '
        'btnModificarCobro
        '
        Me.btnModificarCobro.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarCobro.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarCobro.Location = New System.Drawing.Point(400, 9)
        Me.btnModificarCobro.Name = "btnModificarCobro"
        Me.btnModificarCobro.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarCobro.TabIndex = 7
        Me.btnModificarCobro.UseVisualStyleBackColor = False
        '
        'pnEditarCobro
        '
        Me.pnEditarCobro.Controls.Add(Me.Label3)
        Me.pnEditarCobro.Controls.Add(Me.btnCancelarCobro)
        Me.pnEditarCobro.Controls.Add(Me.lbFila)
        Me.pnEditarCobro.Controls.Add(Me.btnAceptarCobro)
        Me.pnEditarCobro.Controls.Add(Me.Label4)
        Me.pnEditarCobro.Controls.Add(Me.Label2)
        Me.pnEditarCobro.Controls.Add(Me.txtImporteCobro)
        Me.pnEditarCobro.Controls.Add(Me.txtFuenteCobro)
        Me.pnEditarCobro.Controls.Add(Me.txtFechaCobro)
        Me.pnEditarCobro.Location = New System.Drawing.Point(0, 98)
        Me.pnEditarCobro.Name = "pnEditarCobro"
        Me.pnEditarCobro.Size = New System.Drawing.Size(450, 53)
        Me.pnEditarCobro.TabIndex = 12
        Me.pnEditarCobro.TabStop = False
        Me.pnEditarCobro.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Forma de cobro:"
        '
        'btnCancelarCobro
        '
        Me.btnCancelarCobro.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarCobro.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarCobro.Location = New System.Drawing.Point(423, 25)
        Me.btnCancelarCobro.Name = "btnCancelarCobro"
        Me.btnCancelarCobro.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarCobro.TabIndex = 16
        Me.btnCancelarCobro.UseVisualStyleBackColor = False
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(400, 11)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(44, 13)
        Me.lbFila.TabIndex = 17
        Me.lbFila.Visible = False
        '
        'btnAceptarCobro
        '
        Me.btnAceptarCobro.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarCobro.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarCobro.Location = New System.Drawing.Point(400, 25)
        Me.btnAceptarCobro.Name = "btnAceptarCobro"
        Me.btnAceptarCobro.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarCobro.TabIndex = 15
        Me.btnAceptarCobro.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(319, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Importe:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(247, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "F. cobro:"
        '
        'txtImporteCobro
        '
        Me.txtImporteCobro.Location = New System.Drawing.Point(320, 27)
        Me.txtImporteCobro.Name = "txtImporteCobro"
        Me.txtImporteCobro.Size = New System.Drawing.Size(76, 20)
        Me.txtImporteCobro.TabIndex = 7
        Me.txtImporteCobro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFuenteCobro
        '
        Me.txtFuenteCobro.Location = New System.Drawing.Point(9, 27)
        Me.txtFuenteCobro.Name = "txtFuenteCobro"
        Me.txtFuenteCobro.ReadOnly = True
        Me.txtFuenteCobro.Size = New System.Drawing.Size(231, 20)
        Me.txtFuenteCobro.TabIndex = 6
        '
        'txtFechaCobro
        '
        Me.txtFechaCobro.Location = New System.Drawing.Point(246, 27)
        Me.txtFechaCobro.Name = "txtFechaCobro"
        Me.txtFechaCobro.Size = New System.Drawing.Size(70, 20)
        Me.txtFechaCobro.TabIndex = 6
        '
        'lvCobros
        '
        Me.lvCobros.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvCobros.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader1, Me.ColumnHeader20, Me.ColumnHeader30})
        Me.lvCobros.FullRowSelect = True
        Me.lvCobros.GridLines = True
        Me.lvCobros.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvCobros.HideSelection = False
        Me.lvCobros.Location = New System.Drawing.Point(6, 37)
        Me.lvCobros.Name = "lvCobros"
        Me.lvCobros.Size = New System.Drawing.Size(441, 258)
        Me.lvCobros.TabIndex = 11
        Me.lvCobros.UseCompatibleStateImageBehavior = False
        Me.lvCobros.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "id"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Forma"
        Me.ColumnHeader1.Width = 230
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Fecha"
        Me.ColumnHeader20.Width = 100
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Importe"
        Me.ColumnHeader30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader30.Width = 90
        '
        'lbpte
        '
        Me.lbpte.BackColor = System.Drawing.Color.Red
        Me.lbpte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbpte.ForeColor = System.Drawing.Color.White
        Me.lbpte.Location = New System.Drawing.Point(6, 329)
        Me.lbpte.Name = "lbpte"
        Me.lbpte.Size = New System.Drawing.Size(322, 20)
        Me.lbpte.TabIndex = 10
        Me.lbpte.Text = "Importe Pendiente:"
        Me.lbpte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 304)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Total pagado:"
        '
        'txtImportePendiente
        '
        Me.txtImportePendiente.Enabled = False
        Me.txtImportePendiente.Location = New System.Drawing.Point(334, 329)
        Me.txtImportePendiente.Name = "txtImportePendiente"
        Me.txtImportePendiente.Size = New System.Drawing.Size(97, 20)
        Me.txtImportePendiente.TabIndex = 6
        Me.txtImportePendiente.Text = "0,00"
        Me.txtImportePendiente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalCobrado
        '
        Me.txtTotalCobrado.Enabled = False
        Me.txtTotalCobrado.Location = New System.Drawing.Point(333, 301)
        Me.txtTotalCobrado.Name = "txtTotalCobrado"
        Me.txtTotalCobrado.Size = New System.Drawing.Size(97, 20)
        Me.txtTotalCobrado.TabIndex = 6
        Me.txtTotalCobrado.Text = "0,00"
        Me.txtTotalCobrado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbIdActividad
        '
        Me.lbIdActividad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdActividad.Location = New System.Drawing.Point(782, 32)
        Me.lbIdActividad.Name = "lbIdActividad"
        Me.lbIdActividad.Size = New System.Drawing.Size(42, 12)
        Me.lbIdActividad.TabIndex = 36
        Me.lbIdActividad.Visible = False
        '
        'pn1
        '
        Me.pn1.BackColor = System.Drawing.Color.White
        Me.pn1.Controls.Add(Me.GroupBox3)
        Me.pn1.Controls.Add(Me.GroupBox1)
        Me.pn1.Controls.Add(Me.GroupBox2)
        Me.pn1.Controls.Add(Me.GroupBox4)
        Me.pn1.Controls.Add(Me.GroupBox5)
        Me.pn1.Location = New System.Drawing.Point(5, 5)
        Me.pn1.Name = "pn1"
        Me.pn1.Size = New System.Drawing.Size(482, 93)
        Me.pn1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtImporte)
        Me.GroupBox3.Location = New System.Drawing.Point(350, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(125, 42)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Euros"
        '
        'txtImporte
        '
        Me.txtImporte.BackColor = System.Drawing.Color.White
        Me.txtImporte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtImporte.Location = New System.Drawing.Point(6, 16)
        Me.txtImporte.Name = "txtImporte"
        Me.txtImporte.ReadOnly = True
        Me.txtImporte.Size = New System.Drawing.Size(106, 13)
        Me.txtImporte.TabIndex = 0
        Me.txtImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSerie)
        Me.GroupBox1.Controls.Add(Me.txtNumero)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(103, 42)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Recibo Numero"
        '
        'txtSerie
        '
        Me.txtSerie.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSerie.Location = New System.Drawing.Point(59, 16)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(41, 13)
        Me.txtSerie.TabIndex = 0
        '
        'txtNumero
        '
        Me.txtNumero.BackColor = System.Drawing.Color.White
        Me.txtNumero.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNumero.Location = New System.Drawing.Point(6, 16)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.ReadOnly = True
        Me.txtNumero.Size = New System.Drawing.Size(91, 13)
        Me.txtNumero.TabIndex = 0
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtVencimiento)
        Me.GroupBox2.Location = New System.Drawing.Point(247, 47)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(228, 42)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Fecha de Vencimiento"
        '
        'txtVencimiento
        '
        Me.txtVencimiento.BackColor = System.Drawing.Color.White
        Me.txtVencimiento.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVencimiento.Location = New System.Drawing.Point(10, 15)
        Me.txtVencimiento.Name = "txtVencimiento"
        Me.txtVencimiento.ReadOnly = True
        Me.txtVencimiento.Size = New System.Drawing.Size(211, 13)
        Me.txtVencimiento.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtLocalidad)
        Me.GroupBox4.Location = New System.Drawing.Point(114, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(230, 42)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Localidad de expedición"
        '
        'txtLocalidad
        '
        Me.txtLocalidad.BackColor = System.Drawing.Color.White
        Me.txtLocalidad.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocalidad.Location = New System.Drawing.Point(10, 15)
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.ReadOnly = True
        Me.txtLocalidad.Size = New System.Drawing.Size(214, 13)
        Me.txtLocalidad.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtFechaEspedicion)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 47)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(236, 42)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Fecha de expedición"
        '
        'txtFechaEspedicion
        '
        Me.txtFechaEspedicion.BackColor = System.Drawing.Color.White
        Me.txtFechaEspedicion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFechaEspedicion.Location = New System.Drawing.Point(10, 15)
        Me.txtFechaEspedicion.Name = "txtFechaEspedicion"
        Me.txtFechaEspedicion.ReadOnly = True
        Me.txtFechaEspedicion.Size = New System.Drawing.Size(220, 13)
        Me.txtFechaEspedicion.TabIndex = 0
        '
        'pn3
        '
        Me.pn3.BackColor = System.Drawing.Color.White
        Me.pn3.Controls.Add(Me.pnCuenta)
        Me.pn3.Controls.Add(Me.GroupBox11)
        Me.pn3.Location = New System.Drawing.Point(5, 195)
        Me.pn3.Name = "pn3"
        Me.pn3.Size = New System.Drawing.Size(482, 51)
        Me.pn3.TabIndex = 0
        '
        'pnCuenta
        '
        Me.pnCuenta.Controls.Add(Me.txtCcc6)
        Me.pnCuenta.Controls.Add(Me.txtCcc1)
        Me.pnCuenta.Controls.Add(Me.txtCcc5)
        Me.pnCuenta.Controls.Add(Me.txtCcc2)
        Me.pnCuenta.Controls.Add(Me.txtCcc4)
        Me.pnCuenta.Controls.Add(Me.txtCcc3)
        Me.pnCuenta.Location = New System.Drawing.Point(255, 3)
        Me.pnCuenta.Name = "pnCuenta"
        Me.pnCuenta.Size = New System.Drawing.Size(220, 42)
        Me.pnCuenta.TabIndex = 0
        Me.pnCuenta.TabStop = False
        Me.pnCuenta.Text = "Numero de cuenta"
        Me.pnCuenta.Visible = False
        '
        'txtCcc6
        '
        Me.txtCcc6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc6.Location = New System.Drawing.Point(181, 20)
        Me.txtCcc6.MaxLength = 4
        Me.txtCcc6.Name = "txtCcc6"
        Me.txtCcc6.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc6.TabIndex = 48
        '
        'txtCcc1
        '
        Me.txtCcc1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc1.Location = New System.Drawing.Point(7, 20)
        Me.txtCcc1.MaxLength = 4
        Me.txtCcc1.Name = "txtCcc1"
        Me.txtCcc1.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc1.TabIndex = 43
        Me.txtCcc1.Text = "ES"
        '
        'txtCcc5
        '
        Me.txtCcc5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc5.Location = New System.Drawing.Point(146, 20)
        Me.txtCcc5.MaxLength = 4
        Me.txtCcc5.Name = "txtCcc5"
        Me.txtCcc5.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc5.TabIndex = 47
        '
        'txtCcc2
        '
        Me.txtCcc2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc2.Location = New System.Drawing.Point(41, 20)
        Me.txtCcc2.MaxLength = 4
        Me.txtCcc2.Name = "txtCcc2"
        Me.txtCcc2.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc2.TabIndex = 44
        '
        'txtCcc4
        '
        Me.txtCcc4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc4.Location = New System.Drawing.Point(111, 20)
        Me.txtCcc4.MaxLength = 4
        Me.txtCcc4.Name = "txtCcc4"
        Me.txtCcc4.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc4.TabIndex = 46
        '
        'txtCcc3
        '
        Me.txtCcc3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc3.Location = New System.Drawing.Point(76, 20)
        Me.txtCcc3.MaxLength = 4
        Me.txtCcc3.Name = "txtCcc3"
        Me.txtCcc3.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc3.TabIndex = 45
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.lbFormaPago)
        Me.GroupBox11.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(244, 42)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Forma de pago"
        '
        'lbFormaPago
        '
        Me.lbFormaPago.Location = New System.Drawing.Point(7, 20)
        Me.lbFormaPago.Name = "lbFormaPago"
        Me.lbFormaPago.Size = New System.Drawing.Size(223, 15)
        Me.lbFormaPago.TabIndex = 34
        '
        'pn4
        '
        Me.pn4.BackColor = System.Drawing.Color.White
        Me.pn4.Controls.Add(Me.GroupBox8)
        Me.pn4.Location = New System.Drawing.Point(5, 249)
        Me.pn4.Name = "pn4"
        Me.pn4.Size = New System.Drawing.Size(296, 99)
        Me.pn4.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.lbPoblacion)
        Me.GroupBox8.Controls.Add(Me.lbdireccion)
        Me.GroupBox8.Controls.Add(Me.lbIdSubcuenta)
        Me.GroupBox8.Controls.Add(Me.txtCif)
        Me.GroupBox8.Controls.Add(Me.lbCliente)
        Me.GroupBox8.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(283, 90)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Nombre y domicilio del pagador"
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(25, 67)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(241, 15)
        Me.lbPoblacion.TabIndex = 32
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(25, 52)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(241, 15)
        Me.lbdireccion.TabIndex = 33
        '
        'lbIdSubcuenta
        '
        Me.lbIdSubcuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuenta.Location = New System.Drawing.Point(234, 16)
        Me.lbIdSubcuenta.Name = "lbIdSubcuenta"
        Me.lbIdSubcuenta.Size = New System.Drawing.Size(44, 13)
        Me.lbIdSubcuenta.TabIndex = 17
        Me.lbIdSubcuenta.Visible = False
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(25, 18)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(87, 18)
        Me.txtCif.TabIndex = 34
        '
        'lbCliente
        '
        Me.lbCliente.Location = New System.Drawing.Point(25, 37)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(241, 15)
        Me.lbCliente.TabIndex = 34
        '
        'pn2
        '
        Me.pn2.BackColor = System.Drawing.Color.White
        Me.pn2.Controls.Add(Me.GroupBox10)
        Me.pn2.Location = New System.Drawing.Point(5, 101)
        Me.pn2.Name = "pn2"
        Me.pn2.Size = New System.Drawing.Size(482, 91)
        Me.pn2.TabIndex = 0
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtConcepto)
        Me.GroupBox10.Location = New System.Drawing.Point(5, 1)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(470, 82)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Concepto"
        '
        'txtConcepto
        '
        Me.txtConcepto.BackColor = System.Drawing.Color.White
        Me.txtConcepto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtConcepto.Location = New System.Drawing.Point(10, 17)
        Me.txtConcepto.Multiline = True
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.ReadOnly = True
        Me.txtConcepto.Size = New System.Drawing.Size(453, 59)
        Me.txtConcepto.TabIndex = 0
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(307, 249)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(110, 17)
        Me.lbid.TabIndex = 1
        Me.lbid.Visible = False
        '
        'btnAceptarRecibo
        '
        Me.btnAceptarRecibo.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarRecibo.Location = New System.Drawing.Point(461, 323)
        Me.btnAceptarRecibo.Name = "btnAceptarRecibo"
        Me.btnAceptarRecibo.Size = New System.Drawing.Size(26, 25)
        Me.btnAceptarRecibo.TabIndex = 2
        Me.btnAceptarRecibo.UseVisualStyleBackColor = True
        Me.btnAceptarRecibo.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel1.Controls.Add(Me.btnAceptarRecibo)
        Me.Panel1.Controls.Add(Me.lbid)
        Me.Panel1.Controls.Add(Me.pn2)
        Me.Panel1.Controls.Add(Me.pn4)
        Me.Panel1.Controls.Add(Me.pn3)
        Me.Panel1.Controls.Add(Me.pn1)
        Me.Panel1.Location = New System.Drawing.Point(6, 51)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(496, 354)
        Me.Panel1.TabIndex = 58
        '
        'frmSoporteIngresosRecibo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(970, 409)
        Me.Controls.Add(Me.lbIdActividad)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.pnCobros)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSoporteIngresosRecibo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Recibo"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnCobros.ResumeLayout(False)
        Me.pnCobros.PerformLayout()
        Me.pnEditarCobro.ResumeLayout(False)
        Me.pnEditarCobro.PerformLayout()
        Me.pn1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.pn3.ResumeLayout(False)
        Me.pnCuenta.ResumeLayout(False)
        Me.pnCuenta.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.pn4.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.pn2.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btmImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnCobros As System.Windows.Forms.GroupBox
    Friend WithEvents btnEliminarCobro As System.Windows.Forms.Button
    Friend WithEvents btnAñadirCobro As System.Windows.Forms.Button
    Friend WithEvents btnModificarCobro As System.Windows.Forms.Button
    Friend WithEvents pnEditarCobro As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCancelarCobro As System.Windows.Forms.Button
    Friend WithEvents btnAceptarCobro As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtImporteCobro As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaCobro As System.Windows.Forms.TextBox
    Friend WithEvents lvCobros As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbpte As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtImportePendiente As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalCobrado As System.Windows.Forms.TextBox
    Friend WithEvents txtFuenteCobro As System.Windows.Forms.TextBox
    Friend WithEvents lbFila As System.Windows.Forms.Label
    Friend WithEvents lbIdActividad As System.Windows.Forms.Label
    Friend WithEvents pn1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtImporte As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSerie As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtVencimiento As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLocalidad As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFechaEspedicion As System.Windows.Forms.TextBox
    Friend WithEvents pn3 As System.Windows.Forms.Panel
    Friend WithEvents pnCuenta As System.Windows.Forms.GroupBox
    Friend WithEvents txtCcc6 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc5 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents lbFormaPago As System.Windows.Forms.Label
    Friend WithEvents pn4 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents lbPoblacion As System.Windows.Forms.Label
    Friend WithEvents lbdireccion As System.Windows.Forms.Label
    Friend WithEvents txtCif As System.Windows.Forms.Label
    Friend WithEvents lbCliente As System.Windows.Forms.Label
    Friend WithEvents pn2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents btnAceptarRecibo As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbIdSubcuenta As System.Windows.Forms.Label
End Class
