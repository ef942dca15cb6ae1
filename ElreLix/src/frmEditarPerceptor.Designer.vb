<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarPerceptor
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
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.pnNif = New System.Windows.Forms.Panel()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.btnBuscarDato = New System.Windows.Forms.Button()
        Me.pnNombre = New System.Windows.Forms.Panel()
        Me.lbNombre = New System.Windows.Forms.Label()
        Me.lbApellido1 = New System.Windows.Forms.Label()
        Me.lbApellido2 = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtApellido1 = New System.Windows.Forms.TextBox()
        Me.txtApellido2 = New System.Windows.Forms.TextBox()
        Me.lbNifRepresentante = New System.Windows.Forms.Label()
        Me.txtNifRepresentante = New System.Windows.Forms.TextBox()
        Me.lbVia = New System.Windows.Forms.Label()
        Me.lbDireccion = New System.Windows.Forms.Label()
        Me.lbNumero = New System.Windows.Forms.Label()
        Me.lbEsc = New System.Windows.Forms.Label()
        Me.lbPiso = New System.Windows.Forms.Label()
        Me.lbPuerta = New System.Windows.Forms.Label()
        Me.lbCp = New System.Windows.Forms.Label()
        Me.lbMunicipio = New System.Windows.Forms.Label()
        Me.lbProvincia = New System.Windows.Forms.Label()
        Me.lbPais = New System.Windows.Forms.Label()
        Me.lbTelefono = New System.Windows.Forms.Label()
        Me.lbTelefono2 = New System.Windows.Forms.Label()
        Me.lbFax = New System.Windows.Forms.Label()
        Me.lbEmail = New System.Windows.Forms.Label()
        Me.txtVia = New System.Windows.Forms.TextBox()
        Me.txtDireccion = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtEsc = New System.Windows.Forms.TextBox()
        Me.txtPiso = New System.Windows.Forms.TextBox()
        Me.txtPuerta = New System.Windows.Forms.TextBox()
        Me.txtCp = New System.Windows.Forms.TextBox()
        Me.txtMunicipio = New System.Windows.Forms.TextBox()
        Me.txtProvincia = New System.Windows.Forms.TextBox()
        Me.txtPais = New System.Windows.Forms.TextBox()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.txtTelefono2 = New System.Windows.Forms.TextBox()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lbAviso = New System.Windows.Forms.Label()
        Me.tbPerceptor = New System.Windows.Forms.TabControl()
        Me.tpFiscal = New System.Windows.Forms.TabPage()
        Me.gbPagos = New System.Windows.Forms.GroupBox()
        Me.lbClave = New System.Windows.Forms.Label()
        Me.lbNaturaleza = New System.Windows.Forms.Label()
        Me.lbPorcentaje = New System.Windows.Forms.Label()
        Me.cbClave = New System.Windows.Forms.ComboBox()
        Me.cbNaturaleza = New System.Windows.Forms.ComboBox()
        Me.txtPorcentaje = New System.Windows.Forms.TextBox()
        Me.gbCuentas = New System.Windows.Forms.GroupBox()
        Me.lbCuentaCargo = New System.Windows.Forms.Label()
        Me.lbCuentaLiquido = New System.Windows.Forms.Label()
        Me.lbIban = New System.Windows.Forms.Label()
        Me.txtCuentaCargo = New System.Windows.Forms.TextBox()
        Me.txtCuentaLiquido = New System.Windows.Forms.TextBox()
        Me.txtIban = New System.Windows.Forms.TextBox()
        Me.lbObservaciones = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.tpPagos = New System.Windows.Forms.TabPage()
        Me.lvPagos = New System.Windows.Forms.ListView()
        Me.colFecha = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colClave = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIntegro = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPorcentaje = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRetencion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLiquido = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.ayuda = New System.Windows.Forms.ToolTip(Me.components)
        Me.gb1.SuspendLayout
        Me.pnNif.SuspendLayout
        Me.pnNombre.SuspendLayout
        Me.tbPerceptor.SuspendLayout
        Me.tpFiscal.SuspendLayout
        Me.gbPagos.SuspendLayout
        Me.gbCuentas.SuspendLayout
        Me.tpPagos.SuspendLayout
        Me.SuspendLayout
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1127, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.pnNif)
        Me.gb1.Controls.Add(Me.pnNombre)
        Me.gb1.Controls.Add(Me.lbNifRepresentante)
        Me.gb1.Controls.Add(Me.txtNifRepresentante)
        Me.gb1.Controls.Add(Me.lbVia)
        Me.gb1.Controls.Add(Me.lbDireccion)
        Me.gb1.Controls.Add(Me.lbNumero)
        Me.gb1.Controls.Add(Me.lbEsc)
        Me.gb1.Controls.Add(Me.lbPiso)
        Me.gb1.Controls.Add(Me.lbPuerta)
        Me.gb1.Controls.Add(Me.lbCp)
        Me.gb1.Controls.Add(Me.lbMunicipio)
        Me.gb1.Controls.Add(Me.lbProvincia)
        Me.gb1.Controls.Add(Me.lbPais)
        Me.gb1.Controls.Add(Me.lbTelefono)
        Me.gb1.Controls.Add(Me.lbTelefono2)
        Me.gb1.Controls.Add(Me.lbFax)
        Me.gb1.Controls.Add(Me.lbEmail)
        Me.gb1.Controls.Add(Me.txtVia)
        Me.gb1.Controls.Add(Me.txtDireccion)
        Me.gb1.Controls.Add(Me.txtNumero)
        Me.gb1.Controls.Add(Me.txtEsc)
        Me.gb1.Controls.Add(Me.txtPiso)
        Me.gb1.Controls.Add(Me.txtPuerta)
        Me.gb1.Controls.Add(Me.txtCp)
        Me.gb1.Controls.Add(Me.txtMunicipio)
        Me.gb1.Controls.Add(Me.txtProvincia)
        Me.gb1.Controls.Add(Me.txtPais)
        Me.gb1.Controls.Add(Me.txtTelefono)
        Me.gb1.Controls.Add(Me.txtTelefono2)
        Me.gb1.Controls.Add(Me.txtFax)
        Me.gb1.Controls.Add(Me.txtEmail)
        Me.gb1.Controls.Add(Me.lbAviso)
        Me.gb1.Location = New System.Drawing.Point(8, 32)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(567, 363)
        Me.gb1.TabIndex = 3
        Me.gb1.TabStop = false
        '
        'pnNif
        '
        Me.pnNif.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.pnNif.Controls.Add(Me.lbCif)
        Me.pnNif.Controls.Add(Me.txtCif)
        Me.pnNif.Controls.Add(Me.btnBuscarDato)
        Me.pnNif.Location = New System.Drawing.Point(6, 13)
        Me.pnNif.Name = "pnNif"
        Me.pnNif.Size = New System.Drawing.Size(170, 50)
        Me.pnNif.TabIndex = 0
        '
        'lbCif
        '
        Me.lbCif.AutoSize = true
        Me.lbCif.Location = New System.Drawing.Point(5, 2)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(37, 15)
        Me.lbCif.TabIndex = 0
        Me.lbCif.Text = "N.I.F.:"
        '
        'txtCif
        '
        Me.txtCif.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCif.Location = New System.Drawing.Point(5, 21)
        Me.txtCif.MaxLength = 15
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(126, 23)
        Me.txtCif.TabIndex = 1
        '
        'btnBuscarDato
        '
        Me.btnBuscarDato.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarDato.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarDato.Location = New System.Drawing.Point(136, 18)
        Me.btnBuscarDato.Name = "btnBuscarDato"
        Me.btnBuscarDato.Size = New System.Drawing.Size(26, 25)
        Me.btnBuscarDato.TabIndex = 2
        Me.ayuda.SetToolTip(Me.btnBuscarDato, "Buscar el NIF en los datos guardados del programa")
        Me.btnBuscarDato.UseVisualStyleBackColor = false
        '
        'pnNombre
        '
        Me.pnNombre.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.pnNombre.Controls.Add(Me.lbNombre)
        Me.pnNombre.Controls.Add(Me.lbApellido1)
        Me.pnNombre.Controls.Add(Me.lbApellido2)
        Me.pnNombre.Controls.Add(Me.txtNombre)
        Me.pnNombre.Controls.Add(Me.txtApellido1)
        Me.pnNombre.Controls.Add(Me.txtApellido2)
        Me.pnNombre.Location = New System.Drawing.Point(6, 61)
        Me.pnNombre.Name = "pnNombre"
        Me.pnNombre.Size = New System.Drawing.Size(556, 48)
        Me.pnNombre.TabIndex = 1
        '
        'lbNombre
        '
        Me.lbNombre.AutoSize = true
        Me.lbNombre.Location = New System.Drawing.Point(6, 2)
        Me.lbNombre.Name = "lbNombre"
        Me.lbNombre.Size = New System.Drawing.Size(54, 15)
        Me.lbNombre.TabIndex = 0
        Me.lbNombre.Text = "Nombre:"
        '
        'lbApellido1
        '
        Me.lbApellido1.AutoSize = true
        Me.lbApellido1.Location = New System.Drawing.Point(195, 1)
        Me.lbApellido1.Name = "lbApellido1"
        Me.lbApellido1.Size = New System.Drawing.Size(63, 15)
        Me.lbApellido1.TabIndex = 1
        Me.lbApellido1.Text = "1º apellido"
        '
        'lbApellido2
        '
        Me.lbApellido2.AutoSize = true
        Me.lbApellido2.Location = New System.Drawing.Point(371, 2)
        Me.lbApellido2.Name = "lbApellido2"
        Me.lbApellido2.Size = New System.Drawing.Size(63, 15)
        Me.lbApellido2.TabIndex = 2
        Me.lbApellido2.Text = "2º apellido"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(5, 21)
        Me.txtNombre.MaxLength = 100
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(188, 23)
        Me.txtNombre.TabIndex = 3
        '
        'txtApellido1
        '
        Me.txtApellido1.Location = New System.Drawing.Point(198, 21)
        Me.txtApellido1.MaxLength = 60
        Me.txtApellido1.Name = "txtApellido1"
        Me.txtApellido1.Size = New System.Drawing.Size(168, 23)
        Me.txtApellido1.TabIndex = 4
        '
        'txtApellido2
        '
        Me.txtApellido2.Location = New System.Drawing.Point(374, 21)
        Me.txtApellido2.MaxLength = 60
        Me.txtApellido2.Name = "txtApellido2"
        Me.txtApellido2.Size = New System.Drawing.Size(174, 23)
        Me.txtApellido2.TabIndex = 5
        '
        'lbNifRepresentante
        '
        Me.lbNifRepresentante.AutoSize = true
        Me.lbNifRepresentante.Location = New System.Drawing.Point(401, 15)
        Me.lbNifRepresentante.Name = "lbNifRepresentante"
        Me.lbNifRepresentante.Size = New System.Drawing.Size(112, 15)
        Me.lbNifRepresentante.TabIndex = 2
        Me.lbNifRepresentante.Text = "N.I.F. representante:"
        '
        'txtNifRepresentante
        '
        Me.txtNifRepresentante.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNifRepresentante.Location = New System.Drawing.Point(404, 33)
        Me.txtNifRepresentante.MaxLength = 15
        Me.txtNifRepresentante.Name = "txtNifRepresentante"
        Me.txtNifRepresentante.Size = New System.Drawing.Size(150, 23)
        Me.txtNifRepresentante.TabIndex = 3
        '
        'lbVia
        '
        Me.lbVia.AutoSize = true
        Me.lbVia.Location = New System.Drawing.Point(7, 112)
        Me.lbVia.Name = "lbVia"
        Me.lbVia.Size = New System.Drawing.Size(26, 15)
        Me.lbVia.TabIndex = 4
        Me.lbVia.Text = "Via:"
        '
        'lbDireccion
        '
        Me.lbDireccion.AutoSize = true
        Me.lbDireccion.Location = New System.Drawing.Point(85, 112)
        Me.lbDireccion.Name = "lbDireccion"
        Me.lbDireccion.Size = New System.Drawing.Size(60, 15)
        Me.lbDireccion.TabIndex = 5
        Me.lbDireccion.Text = "Dirección:"
        '
        'lbNumero
        '
        Me.lbNumero.AutoSize = true
        Me.lbNumero.Location = New System.Drawing.Point(369, 112)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(40, 15)
        Me.lbNumero.TabIndex = 6
        Me.lbNumero.Text = "Num.:"
        '
        'lbEsc
        '
        Me.lbEsc.AutoSize = true
        Me.lbEsc.Location = New System.Drawing.Point(413, 112)
        Me.lbEsc.Name = "lbEsc"
        Me.lbEsc.Size = New System.Drawing.Size(30, 15)
        Me.lbEsc.TabIndex = 7
        Me.lbEsc.Text = "Esc.:"
        '
        'lbPiso
        '
        Me.lbPiso.AutoSize = true
        Me.lbPiso.Location = New System.Drawing.Point(461, 112)
        Me.lbPiso.Name = "lbPiso"
        Me.lbPiso.Size = New System.Drawing.Size(32, 15)
        Me.lbPiso.TabIndex = 8
        Me.lbPiso.Text = "Piso:"
        '
        'lbPuerta
        '
        Me.lbPuerta.AutoSize = true
        Me.lbPuerta.Location = New System.Drawing.Point(510, 112)
        Me.lbPuerta.Name = "lbPuerta"
        Me.lbPuerta.Size = New System.Drawing.Size(44, 15)
        Me.lbPuerta.TabIndex = 9
        Me.lbPuerta.Text = "Puerta:"
        '
        'lbCp
        '
        Me.lbCp.AutoSize = true
        Me.lbCp.Location = New System.Drawing.Point(7, 158)
        Me.lbCp.Name = "lbCp"
        Me.lbCp.Size = New System.Drawing.Size(56, 15)
        Me.lbCp.TabIndex = 10
        Me.lbCp.Text = "C. Postal:"
        '
        'lbMunicipio
        '
        Me.lbMunicipio.AutoSize = true
        Me.lbMunicipio.Location = New System.Drawing.Point(68, 158)
        Me.lbMunicipio.Name = "lbMunicipio"
        Me.lbMunicipio.Size = New System.Drawing.Size(64, 15)
        Me.lbMunicipio.TabIndex = 11
        Me.lbMunicipio.Text = "Municipio:"
        '
        'lbProvincia
        '
        Me.lbProvincia.AutoSize = true
        Me.lbProvincia.Location = New System.Drawing.Point(4, 203)
        Me.lbProvincia.Name = "lbProvincia"
        Me.lbProvincia.Size = New System.Drawing.Size(59, 15)
        Me.lbProvincia.TabIndex = 12
        Me.lbProvincia.Text = "Provincia:"
        '
        'lbPais
        '
        Me.lbPais.AutoSize = true
        Me.lbPais.Location = New System.Drawing.Point(284, 203)
        Me.lbPais.Name = "lbPais"
        Me.lbPais.Size = New System.Drawing.Size(31, 15)
        Me.lbPais.TabIndex = 13
        Me.lbPais.Text = "Pais:"
        '
        'lbTelefono
        '
        Me.lbTelefono.AutoSize = true
        Me.lbTelefono.Location = New System.Drawing.Point(7, 248)
        Me.lbTelefono.Name = "lbTelefono"
        Me.lbTelefono.Size = New System.Drawing.Size(65, 15)
        Me.lbTelefono.TabIndex = 14
        Me.lbTelefono.Text = "Telefono 1:"
        '
        'lbTelefono2
        '
        Me.lbTelefono2.AutoSize = true
        Me.lbTelefono2.Location = New System.Drawing.Point(90, 248)
        Me.lbTelefono2.Name = "lbTelefono2"
        Me.lbTelefono2.Size = New System.Drawing.Size(65, 15)
        Me.lbTelefono2.TabIndex = 15
        Me.lbTelefono2.Text = "Telefono 2:"
        '
        'lbFax
        '
        Me.lbFax.AutoSize = true
        Me.lbFax.Location = New System.Drawing.Point(173, 248)
        Me.lbFax.Name = "lbFax"
        Me.lbFax.Size = New System.Drawing.Size(30, 15)
        Me.lbFax.TabIndex = 16
        Me.lbFax.Text = "FAX:"
        '
        'lbEmail
        '
        Me.lbEmail.AutoSize = true
        Me.lbEmail.Location = New System.Drawing.Point(254, 248)
        Me.lbEmail.Name = "lbEmail"
        Me.lbEmail.Size = New System.Drawing.Size(39, 15)
        Me.lbEmail.TabIndex = 17
        Me.lbEmail.Text = "Email:"
        '
        'txtVia
        '
        Me.txtVia.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtVia.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtVia.Location = New System.Drawing.Point(7, 130)
        Me.txtVia.MaxLength = 5
        Me.txtVia.Name = "txtVia"
        Me.txtVia.Size = New System.Drawing.Size(74, 23)
        Me.txtVia.TabIndex = 18
        '
        'txtDireccion
        '
        Me.txtDireccion.Location = New System.Drawing.Point(89, 130)
        Me.txtDireccion.MaxLength = 150
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(276, 23)
        Me.txtDireccion.TabIndex = 19
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(372, 130)
        Me.txtNumero.MaxLength = 10
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(40, 23)
        Me.txtNumero.TabIndex = 20
        '
        'txtEsc
        '
        Me.txtEsc.Location = New System.Drawing.Point(416, 130)
        Me.txtEsc.MaxLength = 10
        Me.txtEsc.Name = "txtEsc"
        Me.txtEsc.Size = New System.Drawing.Size(40, 23)
        Me.txtEsc.TabIndex = 21
        '
        'txtPiso
        '
        Me.txtPiso.Location = New System.Drawing.Point(464, 130)
        Me.txtPiso.MaxLength = 10
        Me.txtPiso.Name = "txtPiso"
        Me.txtPiso.Size = New System.Drawing.Size(40, 23)
        Me.txtPiso.TabIndex = 22
        '
        'txtPuerta
        '
        Me.txtPuerta.Location = New System.Drawing.Point(512, 130)
        Me.txtPuerta.MaxLength = 10
        Me.txtPuerta.Name = "txtPuerta"
        Me.txtPuerta.Size = New System.Drawing.Size(42, 23)
        Me.txtPuerta.TabIndex = 23
        '
        'txtCp
        '
        Me.txtCp.Location = New System.Drawing.Point(7, 177)
        Me.txtCp.MaxLength = 5
        Me.txtCp.Name = "txtCp"
        Me.txtCp.Size = New System.Drawing.Size(56, 23)
        Me.txtCp.TabIndex = 24
        '
        'txtMunicipio
        '
        Me.txtMunicipio.Location = New System.Drawing.Point(71, 177)
        Me.txtMunicipio.MaxLength = 60
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Size = New System.Drawing.Size(483, 23)
        Me.txtMunicipio.TabIndex = 25
        '
        'txtProvincia
        '
        Me.txtProvincia.Location = New System.Drawing.Point(7, 222)
        Me.txtProvincia.MaxLength = 60
        Me.txtProvincia.Name = "txtProvincia"
        Me.txtProvincia.Size = New System.Drawing.Size(272, 23)
        Me.txtProvincia.TabIndex = 26
        '
        'txtPais
        '
        Me.txtPais.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtPais.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtPais.Location = New System.Drawing.Point(287, 222)
        Me.txtPais.MaxLength = 60
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Size = New System.Drawing.Size(268, 23)
        Me.txtPais.TabIndex = 27
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(9, 267)
        Me.txtTelefono.MaxLength = 12
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(75, 23)
        Me.txtTelefono.TabIndex = 28
        '
        'txtTelefono2
        '
        Me.txtTelefono2.Location = New System.Drawing.Point(92, 267)
        Me.txtTelefono2.MaxLength = 12
        Me.txtTelefono2.Name = "txtTelefono2"
        Me.txtTelefono2.Size = New System.Drawing.Size(75, 23)
        Me.txtTelefono2.TabIndex = 29
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(175, 267)
        Me.txtFax.MaxLength = 12
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(75, 23)
        Me.txtFax.TabIndex = 30
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(258, 267)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(297, 23)
        Me.txtEmail.TabIndex = 31
        '
        'lbAviso
        '
        Me.lbAviso.ForeColor = System.Drawing.Color.Blue
        Me.lbAviso.Location = New System.Drawing.Point(7, 300)
        Me.lbAviso.Name = "lbAviso"
        Me.lbAviso.Size = New System.Drawing.Size(548, 55)
        Me.lbAviso.TabIndex = 32
        Me.lbAviso.Text = "El modelo 193 necesita NIF, apellidos y nombre (o razón social) y la provincia, q"& _ 
    "ue se toma del código postal." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Si el perceptor es menor de edad, indique el NIF de su representante legal."
        '
        'tbPerceptor
        '
        Me.tbPerceptor.Controls.Add(Me.tpFiscal)
        Me.tbPerceptor.Controls.Add(Me.tpPagos)
        Me.tbPerceptor.Location = New System.Drawing.Point(582, 38)
        Me.tbPerceptor.Name = "tbPerceptor"
        Me.tbPerceptor.SelectedIndex = 0
        Me.tbPerceptor.Size = New System.Drawing.Size(539, 358)
        Me.tbPerceptor.TabIndex = 2
        '
        'tpFiscal
        '
        Me.tpFiscal.BackColor = System.Drawing.Color.White
        Me.tpFiscal.Controls.Add(Me.gbPagos)
        Me.tpFiscal.Controls.Add(Me.gbCuentas)
        Me.tpFiscal.Controls.Add(Me.lbObservaciones)
        Me.tpFiscal.Controls.Add(Me.txtObservaciones)
        Me.tpFiscal.Location = New System.Drawing.Point(4, 24)
        Me.tpFiscal.Name = "tpFiscal"
        Me.tpFiscal.Size = New System.Drawing.Size(531, 330)
        Me.tpFiscal.TabIndex = 0
        Me.tpFiscal.Text = "Datos fiscales"
        '
        'gbPagos
        '
        Me.gbPagos.Controls.Add(Me.lbClave)
        Me.gbPagos.Controls.Add(Me.lbNaturaleza)
        Me.gbPagos.Controls.Add(Me.lbPorcentaje)
        Me.gbPagos.Controls.Add(Me.cbClave)
        Me.gbPagos.Controls.Add(Me.cbNaturaleza)
        Me.gbPagos.Controls.Add(Me.txtPorcentaje)
        Me.gbPagos.Location = New System.Drawing.Point(12, 10)
        Me.gbPagos.Name = "gbPagos"
        Me.gbPagos.Size = New System.Drawing.Size(510, 118)
        Me.gbPagos.TabIndex = 0
        Me.gbPagos.TabStop = false
        Me.gbPagos.Text = "Valores por defecto de sus pagos (modelo 193)"
        '
        'lbClave
        '
        Me.lbClave.AutoSize = true
        Me.lbClave.Location = New System.Drawing.Point(12, 26)
        Me.lbClave.Name = "lbClave"
        Me.lbClave.Size = New System.Drawing.Size(39, 15)
        Me.lbClave.TabIndex = 0
        Me.lbClave.Text = "Clave:"
        '
        'lbNaturaleza
        '
        Me.lbNaturaleza.AutoSize = true
        Me.lbNaturaleza.Location = New System.Drawing.Point(12, 56)
        Me.lbNaturaleza.Name = "lbNaturaleza"
        Me.lbNaturaleza.Size = New System.Drawing.Size(66, 15)
        Me.lbNaturaleza.TabIndex = 1
        Me.lbNaturaleza.Text = "Naturaleza:"
        '
        'lbPorcentaje
        '
        Me.lbPorcentaje.AutoSize = true
        Me.lbPorcentaje.Location = New System.Drawing.Point(12, 86)
        Me.lbPorcentaje.Name = "lbPorcentaje"
        Me.lbPorcentaje.Size = New System.Drawing.Size(73, 15)
        Me.lbPorcentaje.TabIndex = 2
        Me.lbPorcentaje.Text = "% retención:"
        '
        'cbClave
        '
        Me.cbClave.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbClave.Location = New System.Drawing.Point(130, 22)
        Me.cbClave.Name = "cbClave"
        Me.cbClave.Size = New System.Drawing.Size(365, 23)
        Me.cbClave.TabIndex = 3
        Me.ayuda.SetToolTip(Me.cbClave, "A dividendos · B intereses de préstamos · C otros · D intereses de préstamos a s"& _ 
        "ociedad vinculada en la parte que excede del triple de los fondos propios del soc"& _ 
        "io")
        '
        'cbNaturaleza
        '
        Me.cbNaturaleza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNaturaleza.Location = New System.Drawing.Point(130, 52)
        Me.cbNaturaleza.Name = "cbNaturaleza"
        Me.cbNaturaleza.Size = New System.Drawing.Size(365, 23)
        Me.cbNaturaleza.TabIndex = 4
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.Location = New System.Drawing.Point(130, 82)
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Size = New System.Drawing.Size(60, 23)
        Me.txtPorcentaje.TabIndex = 5
        Me.txtPorcentaje.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gbCuentas
        '
        Me.gbCuentas.Controls.Add(Me.lbCuentaCargo)
        Me.gbCuentas.Controls.Add(Me.lbCuentaLiquido)
        Me.gbCuentas.Controls.Add(Me.lbIban)
        Me.gbCuentas.Controls.Add(Me.txtCuentaCargo)
        Me.gbCuentas.Controls.Add(Me.txtCuentaLiquido)
        Me.gbCuentas.Controls.Add(Me.txtIban)
        Me.gbCuentas.Location = New System.Drawing.Point(12, 133)
        Me.gbCuentas.Name = "gbCuentas"
        Me.gbCuentas.Size = New System.Drawing.Size(510, 90)
        Me.gbCuentas.TabIndex = 1
        Me.gbCuentas.TabStop = false
        Me.gbCuentas.Text = "Contabilidad y cobro"
        '
        'lbCuentaCargo
        '
        Me.lbCuentaCargo.AutoSize = true
        Me.lbCuentaCargo.Location = New System.Drawing.Point(12, 26)
        Me.lbCuentaCargo.Name = "lbCuentaCargo"
        Me.lbCuentaCargo.Size = New System.Drawing.Size(97, 15)
        Me.lbCuentaCargo.TabIndex = 0
        Me.lbCuentaCargo.Text = "Cuenta de cargo:"
        '
        'lbCuentaLiquido
        '
        Me.lbCuentaLiquido.AutoSize = true
        Me.lbCuentaLiquido.Location = New System.Drawing.Point(270, 26)
        Me.lbCuentaLiquido.Name = "lbCuentaLiquido"
        Me.lbCuentaLiquido.Size = New System.Drawing.Size(88, 15)
        Me.lbCuentaLiquido.TabIndex = 1
        Me.lbCuentaLiquido.Text = "Cuenta líquido:"
        '
        'lbIban
        '
        Me.lbIban.AutoSize = true
        Me.lbIban.Location = New System.Drawing.Point(12, 56)
        Me.lbIban.Name = "lbIban"
        Me.lbIban.Size = New System.Drawing.Size(37, 15)
        Me.lbIban.TabIndex = 2
        Me.lbIban.Text = "IBAN:"
        '
        'txtCuentaCargo
        '
        Me.txtCuentaCargo.Location = New System.Drawing.Point(130, 22)
        Me.txtCuentaCargo.MaxLength = 15
        Me.txtCuentaCargo.Name = "txtCuentaCargo"
        Me.txtCuentaCargo.Size = New System.Drawing.Size(110, 23)
        Me.txtCuentaCargo.TabIndex = 3
        Me.ayuda.SetToolTip(Me.txtCuentaCargo, "662 intereses de deudas (6623 vinculadas, 6624 otras), 526 dividendo activo a pag"& _ 
        "ar... o una subcuenta completa")
        '
        'txtCuentaLiquido
        '
        Me.txtCuentaLiquido.Location = New System.Drawing.Point(385, 22)
        Me.txtCuentaLiquido.MaxLength = 15
        Me.txtCuentaLiquido.Name = "txtCuentaLiquido"
        Me.txtCuentaLiquido.Size = New System.Drawing.Size(110, 23)
        Me.txtCuentaLiquido.TabIndex = 4
        Me.ayuda.SetToolTip(Me.txtCuentaLiquido, "528 intereses pendientes de pago (una subcuenta por perceptor), 551 cuenta con s"& _ 
        "ocios, 572 banco... o una subcuenta completa")
        '
        'txtIban
        '
        Me.txtIban.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtIban.Location = New System.Drawing.Point(130, 52)
        Me.txtIban.MaxLength = 34
        Me.txtIban.Name = "txtIban"
        Me.txtIban.Size = New System.Drawing.Size(365, 23)
        Me.txtIban.TabIndex = 5
        '
        'lbObservaciones
        '
        Me.lbObservaciones.AutoSize = true
        Me.lbObservaciones.Location = New System.Drawing.Point(12, 230)
        Me.lbObservaciones.Name = "lbObservaciones"
        Me.lbObservaciones.Size = New System.Drawing.Size(87, 15)
        Me.lbObservaciones.TabIndex = 2
        Me.lbObservaciones.Text = "Observaciones:"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(12, 250)
        Me.txtObservaciones.Multiline = true
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(510, 70)
        Me.txtObservaciones.TabIndex = 3
        '
        'tpPagos
        '
        Me.tpPagos.BackColor = System.Drawing.Color.White
        Me.tpPagos.Controls.Add(Me.lvPagos)
        Me.tpPagos.Location = New System.Drawing.Point(4, 24)
        Me.tpPagos.Name = "tpPagos"
        Me.tpPagos.Size = New System.Drawing.Size(531, 330)
        Me.tpPagos.TabIndex = 1
        Me.tpPagos.Text = "Pagos"
        '
        'lvPagos
        '
        Me.lvPagos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFecha, Me.colClave, Me.colIntegro, Me.colPorcentaje, Me.colRetencion, Me.colLiquido})
        Me.lvPagos.FullRowSelect = true
        Me.lvPagos.GridLines = true
        Me.lvPagos.Location = New System.Drawing.Point(6, 6)
        Me.lvPagos.Name = "lvPagos"
        Me.lvPagos.Size = New System.Drawing.Size(519, 318)
        Me.lvPagos.TabIndex = 0
        Me.lvPagos.UseCompatibleStateImageBehavior = false
        Me.lvPagos.View = System.Windows.Forms.View.Details
        '
        'colFecha
        '
        Me.colFecha.Text = "Fecha"
        Me.colFecha.Width = 85
        '
        'colClave
        '
        Me.colClave.Text = "Clave"
        Me.colClave.Width = 50
        '
        'colIntegro
        '
        Me.colIntegro.Text = "Íntegro"
        Me.colIntegro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colIntegro.Width = 100
        '
        'colPorcentaje
        '
        Me.colPorcentaje.Text = "%"
        Me.colPorcentaje.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colPorcentaje.Width = 55
        '
        'colRetencion
        '
        Me.colRetencion.Text = "Retención"
        Me.colRetencion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colRetencion.Width = 100
        '
        'colLiquido
        '
        Me.colLiquido.Text = "Líquido"
        Me.colLiquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colLiquido.Width = 100
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(1091, 370)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(31, 31)
        Me.btnAceptar.TabIndex = 0
        Me.ayuda.SetToolTip(Me.btnAceptar, "Guardar")
        Me.btnAceptar.UseVisualStyleBackColor = false
        '
        'frmEditarPerceptor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1127, 405)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.tbPerceptor)
        Me.Controls.Add(Me.gb1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarPerceptor"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Perceptor de rendimientos del capital mobiliario"
        Me.gb1.ResumeLayout(false)
        Me.gb1.PerformLayout
        Me.pnNif.ResumeLayout(false)
        Me.pnNif.PerformLayout
        Me.pnNombre.ResumeLayout(false)
        Me.pnNombre.PerformLayout
        Me.tbPerceptor.ResumeLayout(false)
        Me.tpFiscal.ResumeLayout(false)
        Me.tpFiscal.PerformLayout
        Me.gbPagos.ResumeLayout(false)
        Me.gbPagos.PerformLayout
        Me.gbCuentas.ResumeLayout(false)
        Me.gbCuentas.PerformLayout
        Me.tpPagos.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents pnNif As Panel
    Friend WithEvents lbCif As Label
    Friend WithEvents txtCif As TextBox
    Friend WithEvents btnBuscarDato As Button
    Friend WithEvents pnNombre As Panel
    Friend WithEvents lbNombre As Label
    Friend WithEvents lbApellido1 As Label
    Friend WithEvents lbApellido2 As Label
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents txtApellido1 As TextBox
    Friend WithEvents txtApellido2 As TextBox
    Friend WithEvents lbNifRepresentante As Label
    Friend WithEvents txtNifRepresentante As TextBox
    Friend WithEvents lbVia As Label
    Friend WithEvents lbDireccion As Label
    Friend WithEvents lbNumero As Label
    Friend WithEvents lbEsc As Label
    Friend WithEvents lbPiso As Label
    Friend WithEvents lbPuerta As Label
    Friend WithEvents lbCp As Label
    Friend WithEvents lbMunicipio As Label
    Friend WithEvents lbProvincia As Label
    Friend WithEvents lbPais As Label
    Friend WithEvents lbTelefono As Label
    Friend WithEvents lbTelefono2 As Label
    Friend WithEvents lbFax As Label
    Friend WithEvents lbEmail As Label
    Friend WithEvents txtVia As TextBox
    Friend WithEvents txtDireccion As TextBox
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtEsc As TextBox
    Friend WithEvents txtPiso As TextBox
    Friend WithEvents txtPuerta As TextBox
    Friend WithEvents txtCp As TextBox
    Friend WithEvents txtMunicipio As TextBox
    Friend WithEvents txtProvincia As TextBox
    Friend WithEvents txtPais As TextBox
    Friend WithEvents txtTelefono As TextBox
    Friend WithEvents txtTelefono2 As TextBox
    Friend WithEvents txtFax As TextBox
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents lbAviso As Label
    Friend WithEvents tbPerceptor As TabControl
    Friend WithEvents tpFiscal As TabPage
    Friend WithEvents tpPagos As TabPage
    Friend WithEvents gbPagos As GroupBox
    Friend WithEvents lbClave As Label
    Friend WithEvents lbNaturaleza As Label
    Friend WithEvents lbPorcentaje As Label
    Friend WithEvents cbClave As ComboBox
    Friend WithEvents cbNaturaleza As ComboBox
    Friend WithEvents txtPorcentaje As TextBox
    Friend WithEvents gbCuentas As GroupBox
    Friend WithEvents lbCuentaCargo As Label
    Friend WithEvents lbCuentaLiquido As Label
    Friend WithEvents lbIban As Label
    Friend WithEvents txtCuentaCargo As TextBox
    Friend WithEvents txtCuentaLiquido As TextBox
    Friend WithEvents txtIban As TextBox
    Friend WithEvents lbObservaciones As Label
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents lvPagos As ListView
    Friend WithEvents btnAceptar As Button
    Friend WithEvents colFecha As ColumnHeader
    Friend WithEvents colClave As ColumnHeader
    Friend WithEvents colIntegro As ColumnHeader
    Friend WithEvents colPorcentaje As ColumnHeader
    Friend WithEvents colRetencion As ColumnHeader
    Friend WithEvents colLiquido As ColumnHeader
    Friend WithEvents ayuda As ToolTip
End Class
