<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarCurso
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
        Me.Label2 = New System.Windows.Forms.Label
        Me.gb1 = New System.Windows.Forms.GroupBox
        Me.txtActividad = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.lbid = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnEnviarEmail = New System.Windows.Forms.ToolStripButton
        Me.gb2 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtTardeHasta = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtTardeDesde = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtNocheHasta = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtNocheDesde = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtMañanaHasta = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtMañandaDesde = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.udAforo = New System.Windows.Forms.NumericUpDown
        Me.txtModalidad = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtHorasPractica = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtHorasTeoria = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtLugarPracticas = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnEliminarDocente = New System.Windows.Forms.Button
        Me.btnAñadirDocente = New System.Windows.Forms.Button
        Me.lvDocentes = New System.Windows.Forms.ListView
        Me.id = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.pnEditarMaterial = New System.Windows.Forms.GroupBox
        Me.btnCancelarMaterial = New System.Windows.Forms.Button
        Me.btnAceptarMaterial = New System.Windows.Forms.Button
        Me.txtMaterial = New System.Windows.Forms.TextBox
        Me.btnEliminarMaterial = New System.Windows.Forms.Button
        Me.lbFilaMaterial = New System.Windows.Forms.Label
        Me.lvMaterial = New System.Windows.Forms.ListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.btnAñadirMaterial = New System.Windows.Forms.Button
        Me.btnModificarMaterial = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpTemario = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.pnEditarTemario = New System.Windows.Forms.GroupBox
        Me.BtnCancelarTemario = New System.Windows.Forms.Button
        Me.btnAceptarTemario = New System.Windows.Forms.Button
        Me.txtDescripcionTemario = New System.Windows.Forms.TextBox
        Me.txtModuloTemario = New System.Windows.Forms.TextBox
        Me.btnEliminarTemario = New System.Windows.Forms.Button
        Me.lbFilaTemario = New System.Windows.Forms.Label
        Me.lvTemario = New System.Windows.Forms.ListView
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.btnAñadirTemario = New System.Windows.Forms.Button
        Me.btnModificarTemario = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chBloqueo = New System.Windows.Forms.CheckBox
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.udAforo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnEditarMaterial.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpTemario.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnEditarTemario.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(3, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(651, 16)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Curso"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Location = New System.Drawing.Point(6, 49)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(648, 40)
        Me.gb1.TabIndex = 56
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
        Me.txtActividad.Size = New System.Drawing.Size(576, 21)
        Me.txtActividad.TabIndex = 93
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 92
        Me.Label15.Text = "Actividad:"
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(522, 32)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(27, 15)
        Me.lbid.TabIndex = 2
        Me.lbid.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.ToolStripSeparator2, Me.btnEnviarEmail})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(661, 25)
        Me.ToolStrip1.TabIndex = 55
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
        'btnEnviarEmail
        '
        Me.btnEnviarEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarEmail.Image = My.Resources.Resources.email_go
        Me.btnEnviarEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnviarEmail.Name = "btnEnviarEmail"
        Me.btnEnviarEmail.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarEmail.Text = "Enviar por email"
        Me.btnEnviarEmail.Visible = False
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.GroupBox6)
        Me.gb2.Controls.Add(Me.GroupBox5)
        Me.gb2.Controls.Add(Me.GroupBox1)
        Me.gb2.Controls.Add(Me.Panel2)
        Me.gb2.Controls.Add(Me.Panel1)
        Me.gb2.Controls.Add(Me.udAforo)
        Me.gb2.Controls.Add(Me.txtModalidad)
        Me.gb2.Controls.Add(Me.Label9)
        Me.gb2.Controls.Add(Me.Label8)
        Me.gb2.Controls.Add(Me.txtHorasPractica)
        Me.gb2.Controls.Add(Me.Label3)
        Me.gb2.Controls.Add(Me.txtHorasTeoria)
        Me.gb2.Controls.Add(Me.Label7)
        Me.gb2.Controls.Add(Me.txtLugarPracticas)
        Me.gb2.Controls.Add(Me.Label4)
        Me.gb2.Controls.Add(Me.txtNombre)
        Me.gb2.Controls.Add(Me.Label1)
        Me.gb2.Location = New System.Drawing.Point(6, 89)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(648, 160)
        Me.gb2.TabIndex = 58
        Me.gb2.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtTardeHasta)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.txtTardeDesde)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Location = New System.Drawing.Point(217, 104)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(209, 49)
        Me.GroupBox6.TabIndex = 7
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Tarde (horas)"
        '
        'txtTardeHasta
        '
        Me.txtTardeHasta.Location = New System.Drawing.Point(151, 19)
        Me.txtTardeHasta.Name = "txtTardeHasta"
        Me.txtTardeHasta.Size = New System.Drawing.Size(40, 20)
        Me.txtTardeHasta.TabIndex = 1
        Me.txtTardeHasta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(109, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(36, 13)
        Me.Label12.TabIndex = 92
        Me.Label12.Text = "hasta:"
        '
        'txtTardeDesde
        '
        Me.txtTardeDesde.Location = New System.Drawing.Point(58, 19)
        Me.txtTardeDesde.Name = "txtTardeDesde"
        Me.txtTardeDesde.Size = New System.Drawing.Size(40, 20)
        Me.txtTardeDesde.TabIndex = 0
        Me.txtTardeDesde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(11, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 13)
        Me.Label13.TabIndex = 92
        Me.Label13.Text = "Desde:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtNocheHasta)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.txtNocheDesde)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Location = New System.Drawing.Point(432, 104)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(206, 49)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Noche (horas)"
        '
        'txtNocheHasta
        '
        Me.txtNocheHasta.Location = New System.Drawing.Point(151, 19)
        Me.txtNocheHasta.Name = "txtNocheHasta"
        Me.txtNocheHasta.Size = New System.Drawing.Size(40, 20)
        Me.txtNocheHasta.TabIndex = 1
        Me.txtNocheHasta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(109, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 92
        Me.Label10.Text = "hasta:"
        '
        'txtNocheDesde
        '
        Me.txtNocheDesde.Location = New System.Drawing.Point(58, 19)
        Me.txtNocheDesde.Name = "txtNocheDesde"
        Me.txtNocheDesde.Size = New System.Drawing.Size(40, 20)
        Me.txtNocheDesde.TabIndex = 0
        Me.txtNocheDesde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 92
        Me.Label11.Text = "Desde:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtMañanaHasta)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtMañandaDesde)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(204, 49)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mañana (horas)"
        '
        'txtMañanaHasta
        '
        Me.txtMañanaHasta.Location = New System.Drawing.Point(151, 19)
        Me.txtMañanaHasta.Name = "txtMañanaHasta"
        Me.txtMañanaHasta.Size = New System.Drawing.Size(40, 20)
        Me.txtMañanaHasta.TabIndex = 1
        Me.txtMañanaHasta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(109, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 92
        Me.Label6.Text = "hasta:"
        '
        'txtMañandaDesde
        '
        Me.txtMañandaDesde.Location = New System.Drawing.Point(59, 19)
        Me.txtMañandaDesde.Name = "txtMañandaDesde"
        Me.txtMañandaDesde.Size = New System.Drawing.Size(40, 20)
        Me.txtMañandaDesde.TabIndex = 0
        Me.txtMañandaDesde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "Desde:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Blue
        Me.Panel2.Location = New System.Drawing.Point(7, 100)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(631, 2)
        Me.Panel2.TabIndex = 96
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(7, 66)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(631, 2)
        Me.Panel1.TabIndex = 96
        '
        'udAforo
        '
        Me.udAforo.Location = New System.Drawing.Point(63, 41)
        Me.udAforo.Name = "udAforo"
        Me.udAforo.Size = New System.Drawing.Size(53, 20)
        Me.udAforo.TabIndex = 2
        Me.udAforo.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'txtModalidad
        '
        Me.txtModalidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtModalidad.FormattingEnabled = True
        Me.txtModalidad.Items.AddRange(New Object() {"Presencial", "Online"})
        Me.txtModalidad.Location = New System.Drawing.Point(313, 40)
        Me.txtModalidad.Name = "txtModalidad"
        Me.txtModalidad.Size = New System.Drawing.Size(137, 21)
        Me.txtModalidad.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(248, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 92
        Me.Label9.Text = "Modalidad:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(21, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 92
        Me.Label8.Text = "Aforo:"
        '
        'txtHorasPractica
        '
        Me.txtHorasPractica.Location = New System.Drawing.Point(583, 74)
        Me.txtHorasPractica.Name = "txtHorasPractica"
        Me.txtHorasPractica.Size = New System.Drawing.Size(55, 20)
        Me.txtHorasPractica.TabIndex = 5
        Me.txtHorasPractica.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(499, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 92
        Me.Label3.Text = "Horas practica:"
        '
        'txtHorasTeoria
        '
        Me.txtHorasTeoria.Location = New System.Drawing.Point(584, 13)
        Me.txtHorasTeoria.Name = "txtHorasTeoria"
        Me.txtHorasTeoria.Size = New System.Drawing.Size(55, 20)
        Me.txtHorasTeoria.TabIndex = 1
        Me.txtHorasTeoria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(511, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.TabIndex = 92
        Me.Label7.Text = "Horas teoria:"
        '
        'txtLugarPracticas
        '
        Me.txtLugarPracticas.Location = New System.Drawing.Point(113, 74)
        Me.txtLugarPracticas.Name = "txtLugarPracticas"
        Me.txtLugarPracticas.Size = New System.Drawing.Size(329, 20)
        Me.txtLugarPracticas.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 92
        Me.Label4.Text = "Lugar de practicas:"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(63, 13)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(387, 20)
        Me.txtNombre.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 92
        Me.Label1.Text = "Nombre:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnEliminarDocente)
        Me.GroupBox2.Controls.Add(Me.btnAñadirDocente)
        Me.GroupBox2.Controls.Add(Me.lvDocentes)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(358, 280)
        Me.GroupBox2.TabIndex = 59
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Docentes"
        '
        'btnEliminarDocente
        '
        Me.btnEliminarDocente.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarDocente.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarDocente.Location = New System.Drawing.Point(306, 13)
        Me.btnEliminarDocente.Name = "btnEliminarDocente"
        Me.btnEliminarDocente.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarDocente.TabIndex = 17
        Me.btnEliminarDocente.UseVisualStyleBackColor = False
        '
        'btnAñadirDocente
        '
        Me.btnAñadirDocente.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirDocente.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirDocente.Location = New System.Drawing.Point(329, 13)
        Me.btnAñadirDocente.Name = "btnAñadirDocente"
        Me.btnAñadirDocente.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirDocente.TabIndex = 15
        Me.btnAñadirDocente.UseVisualStyleBackColor = False
        '
        'lvDocentes
        '
        Me.lvDocentes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.id, Me.ColumnHeader1})
        Me.lvDocentes.FullRowSelect = True
        Me.lvDocentes.GridLines = True
        Me.lvDocentes.HideSelection = False
        Me.lvDocentes.Location = New System.Drawing.Point(5, 42)
        Me.lvDocentes.Name = "lvDocentes"
        Me.lvDocentes.Size = New System.Drawing.Size(347, 232)
        Me.lvDocentes.TabIndex = 14
        Me.lvDocentes.UseCompatibleStateImageBehavior = False
        Me.lvDocentes.View = System.Windows.Forms.View.Details
        '
        'id
        '
        Me.id.Text = "id"
        Me.id.Width = 1
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Nombre"
        Me.ColumnHeader1.Width = 320
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pnEditarMaterial)
        Me.GroupBox3.Controls.Add(Me.btnEliminarMaterial)
        Me.GroupBox3.Controls.Add(Me.lbFilaMaterial)
        Me.GroupBox3.Controls.Add(Me.lvMaterial)
        Me.GroupBox3.Controls.Add(Me.btnAñadirMaterial)
        Me.GroupBox3.Controls.Add(Me.btnModificarMaterial)
        Me.GroupBox3.Location = New System.Drawing.Point(367, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(270, 280)
        Me.GroupBox3.TabIndex = 59
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Material necesario"
        '
        'pnEditarMaterial
        '
        Me.pnEditarMaterial.Controls.Add(Me.btnCancelarMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.btnAceptarMaterial)
        Me.pnEditarMaterial.Controls.Add(Me.txtMaterial)
        Me.pnEditarMaterial.Location = New System.Drawing.Point(0, 73)
        Me.pnEditarMaterial.Name = "pnEditarMaterial"
        Me.pnEditarMaterial.Size = New System.Drawing.Size(270, 37)
        Me.pnEditarMaterial.TabIndex = 49
        Me.pnEditarMaterial.TabStop = False
        Me.pnEditarMaterial.Visible = False
        '
        'btnCancelarMaterial
        '
        Me.btnCancelarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarMaterial.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarMaterial.Location = New System.Drawing.Point(242, 9)
        Me.btnCancelarMaterial.Name = "btnCancelarMaterial"
        Me.btnCancelarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarMaterial.TabIndex = 55
        Me.btnCancelarMaterial.UseVisualStyleBackColor = False
        '
        'btnAceptarMaterial
        '
        Me.btnAceptarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarMaterial.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarMaterial.Location = New System.Drawing.Point(220, 9)
        Me.btnAceptarMaterial.Name = "btnAceptarMaterial"
        Me.btnAceptarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarMaterial.TabIndex = 54
        Me.btnAceptarMaterial.UseVisualStyleBackColor = False
        '
        'txtMaterial
        '
        Me.txtMaterial.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtMaterial.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtMaterial.Location = New System.Drawing.Point(6, 11)
        Me.txtMaterial.MaxLength = 255
        Me.txtMaterial.Name = "txtMaterial"
        Me.txtMaterial.Size = New System.Drawing.Size(209, 20)
        Me.txtMaterial.TabIndex = 45
        '
        'btnEliminarMaterial
        '
        Me.btnEliminarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarMaterial.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarMaterial.Location = New System.Drawing.Point(197, 13)
        Me.btnEliminarMaterial.Name = "btnEliminarMaterial"
        Me.btnEliminarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarMaterial.TabIndex = 17
        Me.btnEliminarMaterial.UseVisualStyleBackColor = False
        '
        'lbFilaMaterial
        '
        Me.lbFilaMaterial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaMaterial.Location = New System.Drawing.Point(6, 17)
        Me.lbFilaMaterial.Name = "lbFilaMaterial"
        Me.lbFilaMaterial.Size = New System.Drawing.Size(42, 15)
        Me.lbFilaMaterial.TabIndex = 2
        Me.lbFilaMaterial.Visible = False
        '
        'lvMaterial
        '
        Me.lvMaterial.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvMaterial.FullRowSelect = True
        Me.lvMaterial.GridLines = True
        Me.lvMaterial.HideSelection = False
        Me.lvMaterial.Location = New System.Drawing.Point(5, 42)
        Me.lvMaterial.Name = "lvMaterial"
        Me.lvMaterial.Size = New System.Drawing.Size(259, 232)
        Me.lvMaterial.TabIndex = 14
        Me.lvMaterial.UseCompatibleStateImageBehavior = False
        Me.lvMaterial.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Nombre"
        Me.ColumnHeader3.Width = 230
        '
        'btnAñadirMaterial
        '
        Me.btnAñadirMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirMaterial.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirMaterial.Location = New System.Drawing.Point(241, 13)
        Me.btnAñadirMaterial.Name = "btnAñadirMaterial"
        Me.btnAñadirMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirMaterial.TabIndex = 15
        Me.btnAñadirMaterial.UseVisualStyleBackColor = False
        '
        'btnModificarMaterial
        '
        Me.btnModificarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarMaterial.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarMaterial.Location = New System.Drawing.Point(219, 13)
        Me.btnModificarMaterial.Name = "btnModificarMaterial"
        Me.btnModificarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarMaterial.TabIndex = 16
        Me.btnModificarMaterial.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpTemario)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(6, 253)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(648, 315)
        Me.TabControl1.TabIndex = 60
        '
        'tpTemario
        '
        Me.tpTemario.BackColor = System.Drawing.Color.White
        Me.tpTemario.Controls.Add(Me.GroupBox4)
        Me.tpTemario.Location = New System.Drawing.Point(4, 22)
        Me.tpTemario.Name = "tpTemario"
        Me.tpTemario.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTemario.Size = New System.Drawing.Size(640, 289)
        Me.tpTemario.TabIndex = 0
        Me.tpTemario.Text = "Temario"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.pnEditarTemario)
        Me.GroupBox4.Controls.Add(Me.btnEliminarTemario)
        Me.GroupBox4.Controls.Add(Me.lbFilaTemario)
        Me.GroupBox4.Controls.Add(Me.lvTemario)
        Me.GroupBox4.Controls.Add(Me.btnAñadirTemario)
        Me.GroupBox4.Controls.Add(Me.btnModificarTemario)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(631, 282)
        Me.GroupBox4.TabIndex = 60
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Material necesario"
        '
        'pnEditarTemario
        '
        Me.pnEditarTemario.Controls.Add(Me.BtnCancelarTemario)
        Me.pnEditarTemario.Controls.Add(Me.btnAceptarTemario)
        Me.pnEditarTemario.Controls.Add(Me.txtDescripcionTemario)
        Me.pnEditarTemario.Controls.Add(Me.txtModuloTemario)
        Me.pnEditarTemario.Location = New System.Drawing.Point(0, 73)
        Me.pnEditarTemario.Name = "pnEditarTemario"
        Me.pnEditarTemario.Size = New System.Drawing.Size(631, 37)
        Me.pnEditarTemario.TabIndex = 49
        Me.pnEditarTemario.TabStop = False
        Me.pnEditarTemario.Visible = False
        '
        'BtnCancelarTemario
        '
        Me.BtnCancelarTemario.BackColor = System.Drawing.SystemColors.Control
        Me.BtnCancelarTemario.Image = My.Resources.Resources.dialog_cancel_5
        Me.BtnCancelarTemario.Location = New System.Drawing.Point(602, 9)
        Me.BtnCancelarTemario.Name = "BtnCancelarTemario"
        Me.BtnCancelarTemario.Size = New System.Drawing.Size(23, 23)
        Me.BtnCancelarTemario.TabIndex = 3
        Me.BtnCancelarTemario.UseVisualStyleBackColor = False
        '
        'btnAceptarTemario
        '
        Me.btnAceptarTemario.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarTemario.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarTemario.Location = New System.Drawing.Point(580, 9)
        Me.btnAceptarTemario.Name = "btnAceptarTemario"
        Me.btnAceptarTemario.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarTemario.TabIndex = 2
        Me.btnAceptarTemario.UseVisualStyleBackColor = False
        '
        'txtDescripcionTemario
        '
        Me.txtDescripcionTemario.Location = New System.Drawing.Point(186, 11)
        Me.txtDescripcionTemario.MaxLength = 255
        Me.txtDescripcionTemario.Name = "txtDescripcionTemario"
        Me.txtDescripcionTemario.Size = New System.Drawing.Size(388, 20)
        Me.txtDescripcionTemario.TabIndex = 1
        '
        'txtModuloTemario
        '
        Me.txtModuloTemario.Location = New System.Drawing.Point(6, 11)
        Me.txtModuloTemario.MaxLength = 255
        Me.txtModuloTemario.Name = "txtModuloTemario"
        Me.txtModuloTemario.Size = New System.Drawing.Size(174, 20)
        Me.txtModuloTemario.TabIndex = 0
        '
        'btnEliminarTemario
        '
        Me.btnEliminarTemario.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarTemario.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarTemario.Location = New System.Drawing.Point(558, 13)
        Me.btnEliminarTemario.Name = "btnEliminarTemario"
        Me.btnEliminarTemario.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarTemario.TabIndex = 17
        Me.btnEliminarTemario.UseVisualStyleBackColor = False
        '
        'lbFilaTemario
        '
        Me.lbFilaTemario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaTemario.Location = New System.Drawing.Point(6, 17)
        Me.lbFilaTemario.Name = "lbFilaTemario"
        Me.lbFilaTemario.Size = New System.Drawing.Size(42, 15)
        Me.lbFilaTemario.TabIndex = 2
        Me.lbFilaTemario.Visible = False
        '
        'lvTemario
        '
        Me.lvTemario.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvTemario.FullRowSelect = True
        Me.lvTemario.GridLines = True
        Me.lvTemario.HideSelection = False
        Me.lvTemario.Location = New System.Drawing.Point(5, 42)
        Me.lvTemario.Name = "lvTemario"
        Me.lvTemario.Size = New System.Drawing.Size(622, 237)
        Me.lvTemario.TabIndex = 14
        Me.lvTemario.UseCompatibleStateImageBehavior = False
        Me.lvTemario.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = ""
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Modulo"
        Me.ColumnHeader5.Width = 180
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Descripción"
        Me.ColumnHeader6.Width = 420
        '
        'btnAñadirTemario
        '
        Me.btnAñadirTemario.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirTemario.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirTemario.Location = New System.Drawing.Point(602, 13)
        Me.btnAñadirTemario.Name = "btnAñadirTemario"
        Me.btnAñadirTemario.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirTemario.TabIndex = 15
        Me.btnAñadirTemario.UseVisualStyleBackColor = False
        '
        'btnModificarTemario
        '
        Me.btnModificarTemario.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarTemario.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarTemario.Location = New System.Drawing.Point(580, 13)
        Me.btnModificarTemario.Name = "btnModificarTemario"
        Me.btnModificarTemario.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarTemario.TabIndex = 16
        Me.btnModificarTemario.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(640, 289)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Docentes/Material"
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(10, 560)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 65
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        '
        'frmEditarCurso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(661, 589)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarCurso"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Curso"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.udAforo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.pnEditarMaterial.ResumeLayout(False)
        Me.pnEditarMaterial.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpTemario.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.pnEditarTemario.ResumeLayout(False)
        Me.pnEditarTemario.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAñadir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btmImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEnviarEmail As System.Windows.Forms.ToolStripButton
    Friend WithEvents gb2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtHorasTeoria As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents udAforo As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lvDocentes As System.Windows.Forms.ListView
    Friend WithEvents id As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lvMaterial As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnEliminarDocente As System.Windows.Forms.Button
    Friend WithEvents btnAñadirDocente As System.Windows.Forms.Button
    Friend WithEvents btnEliminarMaterial As System.Windows.Forms.Button
    Friend WithEvents btnAñadirMaterial As System.Windows.Forms.Button
    Friend WithEvents btnModificarMaterial As System.Windows.Forms.Button
    Friend WithEvents pnEditarMaterial As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelarMaterial As System.Windows.Forms.Button
    Friend WithEvents btnAceptarMaterial As System.Windows.Forms.Button
    Friend WithEvents txtMaterial As System.Windows.Forms.TextBox
    Friend WithEvents lbFilaMaterial As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtModalidad As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpTemario As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents pnEditarTemario As System.Windows.Forms.GroupBox
    Friend WithEvents BtnCancelarTemario As System.Windows.Forms.Button
    Friend WithEvents btnAceptarTemario As System.Windows.Forms.Button
    Friend WithEvents txtModuloTemario As System.Windows.Forms.TextBox
    Friend WithEvents btnEliminarTemario As System.Windows.Forms.Button
    Friend WithEvents lbFilaTemario As System.Windows.Forms.Label
    Friend WithEvents lvTemario As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAñadirTemario As System.Windows.Forms.Button
    Friend WithEvents btnModificarTemario As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtDescripcionTemario As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtHorasPractica As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chBloqueo As System.Windows.Forms.CheckBox
    Friend WithEvents txtLugarPracticas As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTardeHasta As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTardeDesde As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNocheHasta As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNocheDesde As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMañanaHasta As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMañandaDesde As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
