Partial Class frmEditarObrero
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnBuscarDato = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtApellido2 = New System.Windows.Forms.TextBox()
        Me.txtApellido1 = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtNss = New System.Windows.Forms.TextBox()
        Me.txtPais = New System.Windows.Forms.TextBox()
        Me.txtVia = New System.Windows.Forms.TextBox()
        Me.lbid = New System.Windows.Forms.Label()
        Me.txtTelefono2 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtPuerta = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtProvincia = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtMunicipio = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCp = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPiso = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEsc = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDireccion = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tpOtros = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtFechaFinContrato = New System.Windows.Forms.TextBox()
        Me.txtFechaInicioContrato = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbPermisosUsuario = New System.Windows.Forms.Label()
        Me.lbIdUsuario = New System.Windows.Forms.Label()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.pnIbam = New System.Windows.Forms.Panel()
        Me.txtNombreBanco = New System.Windows.Forms.TextBox()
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
        Me.txtFormaPago = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chUsuario = New System.Windows.Forms.CheckBox()
        Me.chVerNominasApp = New System.Windows.Forms.CheckBox()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.txtNacimiento = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tpEspecialidades = New System.Windows.Forms.TabPage()
        Me.btnModificarEspecialidad = New System.Windows.Forms.Button()
        Me.lvEspecialidades = New System.Windows.Forms.ListView()
        Me.id = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tbObrero = New System.Windows.Forms.TabControl()
        Me.tpJornada = New System.Windows.Forms.TabPage()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.pnEditarJornada = New System.Windows.Forms.GroupBox()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.txtJornada3 = New System.Windows.Forms.TextBox()
        Me.txtJornada2 = New System.Windows.Forms.TextBox()
        Me.txtJornada1 = New System.Windows.Forms.TextBox()
        Me.lbCantidadHoras = New System.Windows.Forms.Label()
        Me.lbHoras = New System.Windows.Forms.Label()
        Me.lbdia = New System.Windows.Forms.Label()
        Me.lvJornadas = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chRegistroJornada = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnLocalizacion = New System.Windows.Forms.Button()
        Me.txtCoordenadas = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtCosteMensual = New System.Windows.Forms.TextBox()
        Me.txtCosteServicio = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtPrecioServicio = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnRegistroJornada = New System.Windows.Forms.ToolStripButton()
        Me.gb1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tpOtros.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.pnIbam.SuspendLayout()
        Me.pnPlazos.SuspendLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb3.SuspendLayout()
        Me.tpEspecialidades.SuspendLayout()
        Me.tbObrero.SuspendLayout()
        Me.tpJornada.SuspendLayout()
        Me.pnEditarJornada.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.Panel2)
        Me.gb1.Controls.Add(Me.Panel1)
        Me.gb1.Controls.Add(Me.Label22)
        Me.gb1.Controls.Add(Me.Label51)
        Me.gb1.Controls.Add(Me.txtNss)
        Me.gb1.Controls.Add(Me.txtPais)
        Me.gb1.Controls.Add(Me.txtVia)
        Me.gb1.Controls.Add(Me.lbid)
        Me.gb1.Controls.Add(Me.txtTelefono2)
        Me.gb1.Controls.Add(Me.Label16)
        Me.gb1.Controls.Add(Me.txtFax)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Controls.Add(Me.txtEmail)
        Me.gb1.Controls.Add(Me.txtTelefono)
        Me.gb1.Controls.Add(Me.Label13)
        Me.gb1.Controls.Add(Me.txtPuerta)
        Me.gb1.Controls.Add(Me.Label12)
        Me.gb1.Controls.Add(Me.Label11)
        Me.gb1.Controls.Add(Me.txtProvincia)
        Me.gb1.Controls.Add(Me.Label10)
        Me.gb1.Controls.Add(Me.txtMunicipio)
        Me.gb1.Controls.Add(Me.Label9)
        Me.gb1.Controls.Add(Me.txtCp)
        Me.gb1.Controls.Add(Me.Label8)
        Me.gb1.Controls.Add(Me.Label7)
        Me.gb1.Controls.Add(Me.txtPiso)
        Me.gb1.Controls.Add(Me.Label6)
        Me.gb1.Controls.Add(Me.txtEsc)
        Me.gb1.Controls.Add(Me.Label5)
        Me.gb1.Controls.Add(Me.txtNumero)
        Me.gb1.Controls.Add(Me.Label4)
        Me.gb1.Controls.Add(Me.txtDireccion)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Location = New System.Drawing.Point(8, 32)
        Me.gb1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb1.Name = "gb1"
        Me.gb1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb1.Size = New System.Drawing.Size(567, 363)
        Me.gb1.TabIndex = 41
        Me.gb1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.btnBuscarDato)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtCif)
        Me.Panel2.Location = New System.Drawing.Point(6, 13)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(170, 50)
        Me.Panel2.TabIndex = 0
        '
        'btnBuscarDato
        '
        Me.btnBuscarDato.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarDato.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarDato.Location = New System.Drawing.Point(136, 18)
        Me.btnBuscarDato.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBuscarDato.Name = "btnBuscarDato"
        Me.btnBuscarDato.Size = New System.Drawing.Size(26, 25)
        Me.btnBuscarDato.TabIndex = 123
        Me.btnBuscarDato.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 2)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "N.I.F.:"
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(5, 21)
        Me.txtCif.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(136, 23)
        Me.txtCif.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.txtApellido2)
        Me.Panel1.Controls.Add(Me.txtApellido1)
        Me.Panel1.Controls.Add(Me.txtNombre)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(6, 61)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(556, 48)
        Me.Panel1.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(371, 2)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(63, 15)
        Me.Label28.TabIndex = 76
        Me.Label28.Text = "2º apellido"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(195, 1)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(63, 15)
        Me.Label29.TabIndex = 77
        Me.Label29.Text = "1º apellido"
        '
        'txtApellido2
        '
        Me.txtApellido2.Location = New System.Drawing.Point(374, 21)
        Me.txtApellido2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtApellido2.Name = "txtApellido2"
        Me.txtApellido2.Size = New System.Drawing.Size(174, 23)
        Me.txtApellido2.TabIndex = 2
        '
        'txtApellido1
        '
        Me.txtApellido1.Location = New System.Drawing.Point(198, 21)
        Me.txtApellido1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtApellido1.Name = "txtApellido1"
        Me.txtApellido1.Size = New System.Drawing.Size(168, 23)
        Me.txtApellido1.TabIndex = 1
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(5, 21)
        Me.txtNombre.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(188, 23)
        Me.txtNombre.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 2)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 15)
        Me.Label2.TabIndex = 78
        Me.Label2.Text = "Nombre:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(254, 248)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 15)
        Me.Label22.TabIndex = 126
        Me.Label22.Text = "Email:"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(405, 15)
        Me.Label51.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(37, 15)
        Me.Label51.TabIndex = 125
        Me.Label51.Text = "N.S.S."
        '
        'txtNss
        '
        Me.txtNss.Location = New System.Drawing.Point(404, 33)
        Me.txtNss.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtNss.Name = "txtNss"
        Me.txtNss.Size = New System.Drawing.Size(150, 23)
        Me.txtNss.TabIndex = 16
        '
        'txtPais
        '
        Me.txtPais.Location = New System.Drawing.Point(287, 222)
        Me.txtPais.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Size = New System.Drawing.Size(268, 23)
        Me.txtPais.TabIndex = 11
        '
        'txtVia
        '
        Me.txtVia.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtVia.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtVia.Location = New System.Drawing.Point(7, 130)
        Me.txtVia.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtVia.MaxLength = 5
        Me.txtVia.Name = "txtVia"
        Me.txtVia.Size = New System.Drawing.Size(74, 23)
        Me.txtVia.TabIndex = 2
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(234, 16)
        Me.lbid.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(45, 18)
        Me.lbid.TabIndex = 35
        Me.lbid.Visible = False
        '
        'txtTelefono2
        '
        Me.txtTelefono2.Location = New System.Drawing.Point(92, 267)
        Me.txtTelefono2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtTelefono2.MaxLength = 12
        Me.txtTelefono2.Name = "txtTelefono2"
        Me.txtTelefono2.Size = New System.Drawing.Size(75, 23)
        Me.txtTelefono2.TabIndex = 13
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(90, 248)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 15)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "Telefono 2:"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(175, 267)
        Me.txtFax.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtFax.MaxLength = 12
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(75, 23)
        Me.txtFax.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(173, 248)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 15)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "FAX:"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(258, 267)
        Me.txtEmail.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(297, 23)
        Me.txtEmail.TabIndex = 15
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(9, 267)
        Me.txtTelefono.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtTelefono.MaxLength = 12
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(75, 23)
        Me.txtTelefono.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(7, 248)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 15)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Telefono 1:"
        '
        'txtPuerta
        '
        Me.txtPuerta.Location = New System.Drawing.Point(512, 130)
        Me.txtPuerta.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPuerta.Name = "txtPuerta"
        Me.txtPuerta.Size = New System.Drawing.Size(42, 23)
        Me.txtPuerta.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(284, 203)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 15)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Pais:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 203)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 15)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Provincia:"
        '
        'txtProvincia
        '
        Me.txtProvincia.Location = New System.Drawing.Point(7, 222)
        Me.txtProvincia.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtProvincia.Name = "txtProvincia"
        Me.txtProvincia.Size = New System.Drawing.Size(272, 23)
        Me.txtProvincia.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(68, 158)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 15)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Municipio:"
        '
        'txtMunicipio
        '
        Me.txtMunicipio.Location = New System.Drawing.Point(71, 177)
        Me.txtMunicipio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Size = New System.Drawing.Size(483, 23)
        Me.txtMunicipio.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 158)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 15)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "C. Postal:"
        '
        'txtCp
        '
        Me.txtCp.Location = New System.Drawing.Point(7, 177)
        Me.txtCp.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCp.MaxLength = 5
        Me.txtCp.Name = "txtCp"
        Me.txtCp.Size = New System.Drawing.Size(56, 23)
        Me.txtCp.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(510, 112)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 15)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Puerta:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(461, 112)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 15)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Piso:"
        '
        'txtPiso
        '
        Me.txtPiso.Location = New System.Drawing.Point(464, 130)
        Me.txtPiso.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPiso.Name = "txtPiso"
        Me.txtPiso.Size = New System.Drawing.Size(40, 23)
        Me.txtPiso.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(413, 112)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 15)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Esc.:"
        '
        'txtEsc
        '
        Me.txtEsc.Location = New System.Drawing.Point(416, 130)
        Me.txtEsc.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtEsc.Name = "txtEsc"
        Me.txtEsc.Size = New System.Drawing.Size(40, 23)
        Me.txtEsc.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(369, 112)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 15)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Num.:"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(372, 130)
        Me.txtNumero.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(40, 23)
        Me.txtNumero.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(85, 112)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Dirección:"
        '
        'txtDireccion
        '
        Me.txtDireccion.Location = New System.Drawing.Point(89, 130)
        Me.txtDireccion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(276, 23)
        Me.txtDireccion.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 112)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Via:"
        '
        'tpOtros
        '
        Me.tpOtros.BackColor = System.Drawing.Color.White
        Me.tpOtros.Controls.Add(Me.GroupBox1)
        Me.tpOtros.Controls.Add(Me.lbPermisosUsuario)
        Me.tpOtros.Controls.Add(Me.lbIdUsuario)
        Me.tpOtros.Controls.Add(Me.gb2)
        Me.tpOtros.Controls.Add(Me.chUsuario)
        Me.tpOtros.Controls.Add(Me.chVerNominasApp)
        Me.tpOtros.Controls.Add(Me.gb3)
        Me.tpOtros.Location = New System.Drawing.Point(4, 24)
        Me.tpOtros.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpOtros.Name = "tpOtros"
        Me.tpOtros.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpOtros.Size = New System.Drawing.Size(531, 330)
        Me.tpOtros.TabIndex = 0
        Me.tpOtros.Text = "Otros datos"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtFechaFinContrato)
        Me.GroupBox1.Controls.Add(Me.txtFechaInicioContrato)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 47)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(510, 47)
        Me.GroupBox1.TabIndex = 45
        Me.GroupBox1.TabStop = False
        '
        'txtFechaFinContrato
        '
        Me.txtFechaFinContrato.Location = New System.Drawing.Point(422, 16)
        Me.txtFechaFinContrato.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtFechaFinContrato.Name = "txtFechaFinContrato"
        Me.txtFechaFinContrato.Size = New System.Drawing.Size(79, 23)
        Me.txtFechaFinContrato.TabIndex = 17
        '
        'txtFechaInicioContrato
        '
        Me.txtFechaInicioContrato.Location = New System.Drawing.Point(147, 16)
        Me.txtFechaInicioContrato.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtFechaInicioContrato.Name = "txtFechaInicioContrato"
        Me.txtFechaInicioContrato.Size = New System.Drawing.Size(79, 23)
        Me.txtFechaInicioContrato.TabIndex = 17
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(307, 20)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(106, 15)
        Me.Label24.TabIndex = 30
        Me.Label24.Text = "Fecha fin contrato:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 20)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(121, 15)
        Me.Label23.TabIndex = 30
        Me.Label23.Text = "Fecha inicio contrato:"
        '
        'lbPermisosUsuario
        '
        Me.lbPermisosUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPermisosUsuario.ForeColor = System.Drawing.Color.Blue
        Me.lbPermisosUsuario.Location = New System.Drawing.Point(208, 303)
        Me.lbPermisosUsuario.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbPermisosUsuario.Name = "lbPermisosUsuario"
        Me.lbPermisosUsuario.Size = New System.Drawing.Size(265, 18)
        Me.lbPermisosUsuario.TabIndex = 35
        '
        'lbIdUsuario
        '
        Me.lbIdUsuario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdUsuario.Location = New System.Drawing.Point(481, 285)
        Me.lbIdUsuario.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbIdUsuario.Name = "lbIdUsuario"
        Me.lbIdUsuario.Size = New System.Drawing.Size(45, 18)
        Me.lbIdUsuario.TabIndex = 35
        Me.lbIdUsuario.Text = "0"
        Me.lbIdUsuario.Visible = False
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.pnIbam)
        Me.gb2.Controls.Add(Me.pnPlazos)
        Me.gb2.Controls.Add(Me.txtFormaPago)
        Me.gb2.Controls.Add(Me.Label18)
        Me.gb2.Location = New System.Drawing.Point(12, 95)
        Me.gb2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb2.Name = "gb2"
        Me.gb2.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb2.Size = New System.Drawing.Size(511, 88)
        Me.gb2.TabIndex = 43
        Me.gb2.TabStop = False
        '
        'pnIbam
        '
        Me.pnIbam.Controls.Add(Me.txtNombreBanco)
        Me.pnIbam.Controls.Add(Me.Label17)
        Me.pnIbam.Controls.Add(Me.txtCcc6)
        Me.pnIbam.Controls.Add(Me.txtCcc1)
        Me.pnIbam.Controls.Add(Me.txtCcc5)
        Me.pnIbam.Controls.Add(Me.txtCcc2)
        Me.pnIbam.Controls.Add(Me.txtCcc4)
        Me.pnIbam.Controls.Add(Me.txtCcc3)
        Me.pnIbam.Location = New System.Drawing.Point(5, 89)
        Me.pnIbam.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnIbam.Name = "pnIbam"
        Me.pnIbam.Size = New System.Drawing.Size(499, 25)
        Me.pnIbam.TabIndex = 45
        Me.pnIbam.Visible = False
        '
        'txtNombreBanco
        '
        Me.txtNombreBanco.Enabled = False
        Me.txtNombreBanco.Location = New System.Drawing.Point(296, 0)
        Me.txtNombreBanco.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtNombreBanco.Name = "txtNombreBanco"
        Me.txtNombreBanco.Size = New System.Drawing.Size(202, 23)
        Me.txtNombreBanco.TabIndex = 43
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 3)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(37, 15)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "IBAN:"
        '
        'txtCcc6
        '
        Me.txtCcc6.Location = New System.Drawing.Point(252, 0)
        Me.txtCcc6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc6.MaxLength = 4
        Me.txtCcc6.Name = "txtCcc6"
        Me.txtCcc6.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc6.TabIndex = 42
        '
        'txtCcc1
        '
        Me.txtCcc1.Location = New System.Drawing.Point(49, 0)
        Me.txtCcc1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc1.MaxLength = 4
        Me.txtCcc1.Name = "txtCcc1"
        Me.txtCcc1.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc1.TabIndex = 37
        Me.txtCcc1.Text = "ES"
        '
        'txtCcc5
        '
        Me.txtCcc5.Location = New System.Drawing.Point(211, 0)
        Me.txtCcc5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc5.MaxLength = 4
        Me.txtCcc5.Name = "txtCcc5"
        Me.txtCcc5.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc5.TabIndex = 41
        '
        'txtCcc2
        '
        Me.txtCcc2.Location = New System.Drawing.Point(89, 0)
        Me.txtCcc2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc2.MaxLength = 4
        Me.txtCcc2.Name = "txtCcc2"
        Me.txtCcc2.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc2.TabIndex = 38
        '
        'txtCcc4
        '
        Me.txtCcc4.Location = New System.Drawing.Point(170, 0)
        Me.txtCcc4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc4.MaxLength = 4
        Me.txtCcc4.Name = "txtCcc4"
        Me.txtCcc4.Size = New System.Drawing.Size(37, 23)
        Me.txtCcc4.TabIndex = 40
        '
        'txtCcc3
        '
        Me.txtCcc3.Location = New System.Drawing.Point(130, 0)
        Me.txtCcc3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCcc3.MaxLength = 4
        Me.txtCcc3.Name = "txtCcc3"
        Me.txtCcc3.Size = New System.Drawing.Size(37, 23)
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
        Me.pnPlazos.Location = New System.Drawing.Point(5, 53)
        Me.pnPlazos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnPlazos.Name = "pnPlazos"
        Me.pnPlazos.Size = New System.Drawing.Size(318, 29)
        Me.pnPlazos.TabIndex = 25
        Me.pnPlazos.Visible = False
        '
        'txtPlazos
        '
        Me.txtPlazos.Location = New System.Drawing.Point(62, 3)
        Me.txtPlazos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazos.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtPlazos.Name = "txtPlazos"
        Me.txtPlazos.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazos.TabIndex = 38
        Me.txtPlazos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(284, 8)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(28, 15)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "dias"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 5)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(43, 15)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "Plazos:"
        '
        'txtPlazo4
        '
        Me.txtPlazo4.Location = New System.Drawing.Point(239, 5)
        Me.txtPlazo4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazo4.MaxLength = 4
        Me.txtPlazo4.Name = "txtPlazo4"
        Me.txtPlazo4.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo4.TabIndex = 27
        Me.txtPlazo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo4.Visible = False
        '
        'txtPlazo3
        '
        Me.txtPlazo3.Location = New System.Drawing.Point(195, 5)
        Me.txtPlazo3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazo3.MaxLength = 4
        Me.txtPlazo3.Name = "txtPlazo3"
        Me.txtPlazo3.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo3.TabIndex = 28
        Me.txtPlazo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo3.Visible = False
        '
        'txtPlazo2
        '
        Me.txtPlazo2.Location = New System.Drawing.Point(150, 5)
        Me.txtPlazo2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazo2.MaxLength = 4
        Me.txtPlazo2.Name = "txtPlazo2"
        Me.txtPlazo2.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo2.TabIndex = 29
        Me.txtPlazo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo2.Visible = False
        '
        'txtPlazo1
        '
        Me.txtPlazo1.Location = New System.Drawing.Point(106, 5)
        Me.txtPlazo1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPlazo1.MaxLength = 4
        Me.txtPlazo1.Name = "txtPlazo1"
        Me.txtPlazo1.Size = New System.Drawing.Size(37, 23)
        Me.txtPlazo1.TabIndex = 30
        Me.txtPlazo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPlazo1.Visible = False
        '
        'txtFormaPago
        '
        Me.txtFormaPago.FormattingEnabled = True
        Me.txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "TRANSFERENCIA", "PAGARE", "CHEQUE", "CONFIRMING"})
        Me.txtFormaPago.Location = New System.Drawing.Point(114, 18)
        Me.txtFormaPago.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(198, 23)
        Me.txtFormaPago.TabIndex = 23
        Me.txtFormaPago.Text = "EFECTIVO"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(13, 21)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 15)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Forma de pago:"
        '
        'chUsuario
        '
        Me.chUsuario.AutoSize = True
        Me.chUsuario.Location = New System.Drawing.Point(7, 300)
        Me.chUsuario.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chUsuario.Name = "chUsuario"
        Me.chUsuario.Size = New System.Drawing.Size(188, 19)
        Me.chUsuario.TabIndex = 31
        Me.chUsuario.Text = "Ampliar a pemisos del usuario:"
        Me.chUsuario.UseVisualStyleBackColor = True
        '
        'chVerNominasApp
        '
        Me.chVerNominasApp.AutoSize = True
        Me.chVerNominasApp.Checked = True
        Me.chVerNominasApp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chVerNominasApp.Location = New System.Drawing.Point(7, 272)
        Me.chVerNominasApp.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chVerNominasApp.Name = "chVerNominasApp"
        Me.chVerNominasApp.Size = New System.Drawing.Size(265, 19)
        Me.chVerNominasApp.TabIndex = 127
        Me.chVerNominasApp.Text = "Puede ver sus nóminas en la aplicación móvil"
        Me.chVerNominasApp.UseVisualStyleBackColor = True
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.txtNacimiento)
        Me.gb3.Controls.Add(Me.Label21)
        Me.gb3.Location = New System.Drawing.Point(12, 7)
        Me.gb3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb3.Name = "gb3"
        Me.gb3.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gb3.Size = New System.Drawing.Size(511, 40)
        Me.gb3.TabIndex = 44
        Me.gb3.TabStop = False
        '
        'txtNacimiento
        '
        Me.txtNacimiento.Location = New System.Drawing.Point(141, 13)
        Me.txtNacimiento.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtNacimiento.Name = "txtNacimiento"
        Me.txtNacimiento.Size = New System.Drawing.Size(79, 23)
        Me.txtNacimiento.TabIndex = 17
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(12, 16)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 15)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "Fecha de nacimiento:"
        '
        'tpEspecialidades
        '
        Me.tpEspecialidades.BackColor = System.Drawing.Color.White
        Me.tpEspecialidades.Controls.Add(Me.btnModificarEspecialidad)
        Me.tpEspecialidades.Controls.Add(Me.lvEspecialidades)
        Me.tpEspecialidades.Location = New System.Drawing.Point(4, 24)
        Me.tpEspecialidades.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpEspecialidades.Name = "tpEspecialidades"
        Me.tpEspecialidades.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpEspecialidades.Size = New System.Drawing.Size(531, 330)
        Me.tpEspecialidades.TabIndex = 1
        Me.tpEspecialidades.Text = "Especialidades"
        '
        'btnModificarEspecialidad
        '
        Me.btnModificarEspecialidad.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarEspecialidad.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarEspecialidad.Location = New System.Drawing.Point(499, 0)
        Me.btnModificarEspecialidad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnModificarEspecialidad.Name = "btnModificarEspecialidad"
        Me.btnModificarEspecialidad.Size = New System.Drawing.Size(27, 27)
        Me.btnModificarEspecialidad.TabIndex = 19
        Me.btnModificarEspecialidad.UseVisualStyleBackColor = False
        '
        'lvEspecialidades
        '
        Me.lvEspecialidades.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.id, Me.ColumnHeader1})
        Me.lvEspecialidades.FullRowSelect = True
        Me.lvEspecialidades.GridLines = True
        Me.lvEspecialidades.Location = New System.Drawing.Point(7, 6)
        Me.lvEspecialidades.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvEspecialidades.Name = "lvEspecialidades"
        Me.lvEspecialidades.Size = New System.Drawing.Size(515, 314)
        Me.lvEspecialidades.TabIndex = 18
        Me.lvEspecialidades.UseCompatibleStateImageBehavior = False
        Me.lvEspecialidades.View = System.Windows.Forms.View.Details
        '
        'id
        '
        Me.id.Text = "id"
        Me.id.Width = 1
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Descripcion"
        Me.ColumnHeader1.Width = 420
        '
        'tbObrero
        '
        Me.tbObrero.Controls.Add(Me.tpOtros)
        Me.tbObrero.Controls.Add(Me.tpEspecialidades)
        Me.tbObrero.Controls.Add(Me.tpJornada)
        Me.tbObrero.Location = New System.Drawing.Point(582, 38)
        Me.tbObrero.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tbObrero.Name = "tbObrero"
        Me.tbObrero.SelectedIndex = 0
        Me.tbObrero.Size = New System.Drawing.Size(539, 358)
        Me.tbObrero.TabIndex = 45
        '
        'tpJornada
        '
        Me.tpJornada.BackColor = System.Drawing.Color.White
        Me.tpJornada.Controls.Add(Me.Label25)
        Me.tpJornada.Controls.Add(Me.pnEditarJornada)
        Me.tpJornada.Controls.Add(Me.lvJornadas)
        Me.tpJornada.Controls.Add(Me.chRegistroJornada)
        Me.tpJornada.Controls.Add(Me.GroupBox4)
        Me.tpJornada.Controls.Add(Me.GroupBox3)
        Me.tpJornada.Location = New System.Drawing.Point(4, 24)
        Me.tpJornada.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpJornada.Name = "tpJornada"
        Me.tpJornada.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpJornada.Size = New System.Drawing.Size(531, 330)
        Me.tpJornada.TabIndex = 2
        Me.tpJornada.Text = "Jornada/precios"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(343, 172)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(134, 12)
        Me.Label25.TabIndex = 54
        Me.Label25.Text = "Doble clic para editar las jornadas"
        '
        'pnEditarJornada
        '
        Me.pnEditarJornada.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarJornada.Controls.Add(Me.txtJornada3)
        Me.pnEditarJornada.Controls.Add(Me.txtJornada2)
        Me.pnEditarJornada.Controls.Add(Me.txtJornada1)
        Me.pnEditarJornada.Controls.Add(Me.lbCantidadHoras)
        Me.pnEditarJornada.Controls.Add(Me.lbHoras)
        Me.pnEditarJornada.Controls.Add(Me.lbdia)
        Me.pnEditarJornada.Location = New System.Drawing.Point(7, 0)
        Me.pnEditarJornada.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnEditarJornada.Name = "pnEditarJornada"
        Me.pnEditarJornada.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnEditarJornada.Size = New System.Drawing.Size(514, 40)
        Me.pnEditarJornada.TabIndex = 53
        Me.pnEditarJornada.TabStop = False
        Me.pnEditarJornada.Visible = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarPartida.Location = New System.Drawing.Point(481, 12)
        Me.btnAceptarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptarPartida.TabIndex = 4
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'txtJornada3
        '
        Me.txtJornada3.Location = New System.Drawing.Point(261, 12)
        Me.txtJornada3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtJornada3.Name = "txtJornada3"
        Me.txtJornada3.Size = New System.Drawing.Size(87, 23)
        Me.txtJornada3.TabIndex = 3
        Me.txtJornada3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtJornada2
        '
        Me.txtJornada2.Location = New System.Drawing.Point(173, 12)
        Me.txtJornada2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtJornada2.Name = "txtJornada2"
        Me.txtJornada2.Size = New System.Drawing.Size(87, 23)
        Me.txtJornada2.TabIndex = 2
        Me.txtJornada2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtJornada1
        '
        Me.txtJornada1.Location = New System.Drawing.Point(84, 12)
        Me.txtJornada1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtJornada1.Name = "txtJornada1"
        Me.txtJornada1.Size = New System.Drawing.Size(87, 23)
        Me.txtJornada1.TabIndex = 1
        Me.txtJornada1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbCantidadHoras
        '
        Me.lbCantidadHoras.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCantidadHoras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCantidadHoras.ForeColor = System.Drawing.Color.Blue
        Me.lbCantidadHoras.Location = New System.Drawing.Point(385, 1)
        Me.lbCantidadHoras.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbCantidadHoras.Name = "lbCantidadHoras"
        Me.lbCantidadHoras.Size = New System.Drawing.Size(48, 15)
        Me.lbCantidadHoras.TabIndex = 0
        Me.lbCantidadHoras.Visible = False
        '
        'lbHoras
        '
        Me.lbHoras.AutoSize = True
        Me.lbHoras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHoras.ForeColor = System.Drawing.Color.Blue
        Me.lbHoras.Location = New System.Drawing.Point(356, 15)
        Me.lbHoras.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbHoras.Name = "lbHoras"
        Me.lbHoras.Size = New System.Drawing.Size(0, 13)
        Me.lbHoras.TabIndex = 0
        '
        'lbdia
        '
        Me.lbdia.AutoSize = True
        Me.lbdia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbdia.ForeColor = System.Drawing.Color.Blue
        Me.lbdia.Location = New System.Drawing.Point(10, 15)
        Me.lbdia.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbdia.Name = "lbdia"
        Me.lbdia.Size = New System.Drawing.Size(26, 13)
        Me.lbdia.TabIndex = 0
        Me.lbdia.Text = "Dia"
        '
        'lvJornadas
        '
        Me.lvJornadas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader2, Me.ColumnHeader7})
        Me.lvJornadas.FullRowSelect = True
        Me.lvJornadas.GridLines = True
        Me.lvJornadas.Location = New System.Drawing.Point(7, 25)
        Me.lvJornadas.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvJornadas.Name = "lvJornadas"
        Me.lvJornadas.Size = New System.Drawing.Size(515, 158)
        Me.lvJornadas.TabIndex = 52
        Me.lvJornadas.UseCompatibleStateImageBehavior = False
        Me.lvJornadas.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Dia"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Jornada 1"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 75
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Jornada 2"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 75
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Jornada 3"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 75
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Horas"
        Me.ColumnHeader2.Width = 130
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Num horas"
        Me.ColumnHeader7.Width = 0
        '
        'chRegistroJornada
        '
        Me.chRegistroJornada.AutoSize = True
        Me.chRegistroJornada.Checked = True
        Me.chRegistroJornada.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chRegistroJornada.Location = New System.Drawing.Point(7, 5)
        Me.chRegistroJornada.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chRegistroJornada.Name = "chRegistroJornada"
        Me.chRegistroJornada.Size = New System.Drawing.Size(128, 19)
        Me.chRegistroJornada.TabIndex = 4
        Me.chRegistroJornada.Text = "Registro de jornada"
        Me.chRegistroJornada.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnLocalizacion)
        Me.GroupBox4.Controls.Add(Me.txtCoordenadas)
        Me.GroupBox4.Controls.Add(Me.Label69)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 278)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox4.Size = New System.Drawing.Size(516, 44)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Lugar de trabajo"
        '
        'btnLocalizacion
        '
        Me.btnLocalizacion.Image = My.Resources.Resources.edit_find_51
        Me.btnLocalizacion.Location = New System.Drawing.Point(462, 10)
        Me.btnLocalizacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnLocalizacion.Name = "btnLocalizacion"
        Me.btnLocalizacion.Size = New System.Drawing.Size(33, 27)
        Me.btnLocalizacion.TabIndex = 56
        Me.btnLocalizacion.UseVisualStyleBackColor = True
        '
        'txtCoordenadas
        '
        Me.txtCoordenadas.Location = New System.Drawing.Point(180, 14)
        Me.txtCoordenadas.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCoordenadas.Name = "txtCoordenadas"
        Me.txtCoordenadas.Size = New System.Drawing.Size(288, 23)
        Me.txtCoordenadas.TabIndex = 54
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(88, 17)
        Me.Label69.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(80, 15)
        Me.Label69.TabIndex = 55
        Me.Label69.Text = "Coordenadas:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtCosteMensual)
        Me.GroupBox3.Controls.Add(Me.txtCosteServicio)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.txtPrecioServicio)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 177)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Size = New System.Drawing.Size(514, 102)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'txtCosteMensual
        '
        Me.txtCosteMensual.Location = New System.Drawing.Point(388, 12)
        Me.txtCosteMensual.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCosteMensual.Name = "txtCosteMensual"
        Me.txtCosteMensual.Size = New System.Drawing.Size(79, 23)
        Me.txtCosteMensual.TabIndex = 31
        Me.txtCosteMensual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCosteServicio
        '
        Me.txtCosteServicio.Location = New System.Drawing.Point(388, 42)
        Me.txtCosteServicio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCosteServicio.Name = "txtCosteServicio"
        Me.txtCosteServicio.Size = New System.Drawing.Size(79, 23)
        Me.txtCosteServicio.TabIndex = 31
        Me.txtCosteServicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(287, 15)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(88, 15)
        Me.Label30.TabIndex = 33
        Me.Label30.Text = "Coste mensual:"
        '
        'txtPrecioServicio
        '
        Me.txtPrecioServicio.Location = New System.Drawing.Point(388, 72)
        Me.txtPrecioServicio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPrecioServicio.Name = "txtPrecioServicio"
        Me.txtPrecioServicio.Size = New System.Drawing.Size(79, 23)
        Me.txtPrecioServicio.TabIndex = 32
        Me.txtPrecioServicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(218, 45)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(152, 15)
        Me.Label27.TabIndex = 33
        Me.Label27.Text = "Coste de servicios por hora:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(182, 75)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(187, 15)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Precio venta de servicios por hora:"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(1091, 370)
        Me.btnAceptar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(31, 31)
        Me.btnAceptar.TabIndex = 42
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRegistroJornada})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1127, 25)
        Me.ToolStrip1.TabIndex = 46
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnRegistroJornada
        '
        Me.btnRegistroJornada.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRegistroJornada.Image = My.Resources.Resources.view_calendar_day
        Me.btnRegistroJornada.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRegistroJornada.Name = "btnRegistroJornada"
        Me.btnRegistroJornada.Size = New System.Drawing.Size(23, 22)
        Me.btnRegistroJornada.ToolTipText = "Registro jornada"
        '
        'frmEditarObrero
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1127, 405)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.tbObrero)
        Me.Controls.Add(Me.gb1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmEditarObrero"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "88"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tpOtros.ResumeLayout(False)
        Me.tpOtros.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.pnIbam.ResumeLayout(False)
        Me.pnIbam.PerformLayout()
        Me.pnPlazos.ResumeLayout(False)
        Me.pnPlazos.PerformLayout()
        CType(Me.txtPlazos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.tpEspecialidades.ResumeLayout(False)
        Me.tbObrero.ResumeLayout(False)
        Me.tpJornada.ResumeLayout(False)
        Me.tpJornada.PerformLayout()
        Me.pnEditarJornada.ResumeLayout(False)
        Me.pnEditarJornada.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
