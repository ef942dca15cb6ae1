Partial Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Label17.Name = "Label17"
        Label17.Size = New Drawing.Size(54, 15)
        Label17.TabIndex = 30
        Label17.Text = "Nombre:"
        gbIdentificacion1.Controls.Add(btnLocalizacion)
        gbIdentificacion1.Controls.Add(txtVia)
        gbIdentificacion1.Controls.Add(Panel1)
        gbIdentificacion1.Controls.Add(Label35)
        gbIdentificacion1.Controls.Add(txtNombreComercial)
        gbIdentificacion1.Controls.Add(lbTipo)
        gbIdentificacion1.Controls.Add(Label1)
        gbIdentificacion1.Controls.Add(Label2)
        gbIdentificacion1.Controls.Add(Label31)
        gbIdentificacion1.Controls.Add(txtApellido2)
        gbIdentificacion1.Controls.Add(txtApellido1)
        gbIdentificacion1.Controls.Add(txtNombre)
        gbIdentificacion1.Controls.Add(Label51)
        gbIdentificacion1.Controls.Add(Label32)
        gbIdentificacion1.Controls.Add(txtNss)
        gbIdentificacion1.Controls.Add(txtCif)
        gbIdentificacion1.Controls.Add(txtPais)
        gbIdentificacion1.Controls.Add(lbAccion)
        gbIdentificacion1.Controls.Add(lbid)
        gbIdentificacion1.Controls.Add(txtTelefono2)
        gbIdentificacion1.Controls.Add(Label16)
        gbIdentificacion1.Controls.Add(txtFax)
        gbIdentificacion1.Controls.Add(Label15)
        gbIdentificacion1.Controls.Add(txtCoordenadas)
        gbIdentificacion1.Controls.Add(Label69)
        gbIdentificacion1.Controls.Add(txtWeb)
        gbIdentificacion1.Controls.Add(Label41)
        gbIdentificacion1.Controls.Add(txtEmail)
        gbIdentificacion1.Controls.Add(Label14)
        gbIdentificacion1.Controls.Add(txtTelefono)
        gbIdentificacion1.Controls.Add(Label13)
        gbIdentificacion1.Controls.Add(txtPuerta)
        gbIdentificacion1.Controls.Add(Label12)
        gbIdentificacion1.Controls.Add(Label11)
        gbIdentificacion1.Controls.Add(txtProvincia)
        gbIdentificacion1.Controls.Add(Label10)
        gbIdentificacion1.Controls.Add(txtMunicipio)
        gbIdentificacion1.Controls.Add(Label9)
        gbIdentificacion1.Controls.Add(txtCp)
        gbIdentificacion1.Controls.Add(Label8)
        gbIdentificacion1.Controls.Add(Label7)
        gbIdentificacion1.Controls.Add(txtPiso)
        gbIdentificacion1.Controls.Add(Label6)
        gbIdentificacion1.Controls.Add(txtEsc)
        gbIdentificacion1.Controls.Add(Label5)
        gbIdentificacion1.Controls.Add(txtNumero)
        gbIdentificacion1.Controls.Add(Label4)
        gbIdentificacion1.Controls.Add(txtDireccion)
        gbIdentificacion1.Controls.Add(Label3)
        gbIdentificacion1.Location = New Drawing.Point(8, 2)
        gbIdentificacion1.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        gbIdentificacion1.Name = "gbIdentificacion1"
        gbIdentificacion1.Padding = New Windows.Forms.Padding(4, 3, 4, 3)
        gbIdentificacion1.Size = New Drawing.Size(570, 358)
        gbIdentificacion1.TabIndex = 0
        gbIdentificacion1.TabStop = False
        gbIdentificacion1.Text = "Datos"
        btnLocalizacion.Image = My.Resources.edit_find_51
        btnLocalizacion.Location = New Drawing.Point(519, 313)
        btnLocalizacion.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        btnLocalizacion.Name = "btnLocalizacion"
        btnLocalizacion.Size = New Drawing.Size(33, 27)
        btnLocalizacion.TabIndex = 53
        btnLocalizacion.UseVisualStyleBackColor = True
        txtVia.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtVia.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtVia.Location = New Drawing.Point(6, 135)
        txtVia.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtVia.MaxLength = 5
        txtVia.Name = "txtVia"
        txtVia.Size = New Drawing.Size(72, 23)
        txtVia.TabIndex = 6
        Panel1.BackColor = Drawing.Color.Blue
        Panel1.Location = New Drawing.Point(8, 62)
        Panel1.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        Panel1.Name = "Panel1"
        Panel1.Size = New Drawing.Size(545, 2)
        Panel1.TabIndex = 52
        Label35.AutoSize = True
        Label35.Location = New Drawing.Point(2, 69)
        Label35.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label35.Name = "Label35"
        Label35.Size = New Drawing.Size(109, 15)
        Label35.TabIndex = 51
        Label35.Text = "Nombre comercial:"
        txtNombreComercial.Location = New Drawing.Point(6, 89)
        txtNombreComercial.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtNombreComercial.Name = "txtNombreComercial"
        txtNombreComercial.Size = New Drawing.Size(390, 23)
        txtNombreComercial.TabIndex = 4
        lbTipo.AutoSize = True
        lbTipo.Location = New Drawing.Point(546, -1)
        lbTipo.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        lbTipo.Name = "lbTipo"
        lbTipo.Size = New Drawing.Size(0, 15)
        lbTipo.TabIndex = 49
        Label1.AutoSize = True
        Label1.Location = New Drawing.Point(420, 15)
        Label1.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Drawing.Size(63, 15)
        Label1.TabIndex = 46
        Label1.Text = "2º apellido"
        Label2.AutoSize = True
        Label2.Location = New Drawing.Point(278, 16)
        Label2.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New Drawing.Size(63, 15)
        Label2.TabIndex = 47
        Label2.Text = "1º apellido"
        Label31.AutoSize = True
        Label31.Location = New Drawing.Point(134, 16)
        Label31.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label31.Name = "Label31"
        Label31.Size = New Drawing.Size(54, 15)
        Label31.TabIndex = 48
        Label31.Text = "Nombre:"
        txtApellido2.Location = New Drawing.Point(420, 36)
        txtApellido2.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtApellido2.Name = "txtApellido2"
        txtApellido2.Size = New Drawing.Size(130, 23)
        txtApellido2.TabIndex = 3
        txtApellido1.Location = New Drawing.Point(281, 36)
        txtApellido1.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtApellido1.Name = "txtApellido1"
        txtApellido1.Size = New Drawing.Size(137, 23)
        txtApellido1.TabIndex = 2
        txtNombre.Location = New Drawing.Point(138, 36)
        txtNombre.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtNombre.Name = "txtNombre"
        txtNombre.Size = New Drawing.Size(142, 23)
        txtNombre.TabIndex = 1
        Label51.AutoSize = True
        Label51.Location = New Drawing.Point(405, 69)
        Label51.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label51.Name = "Label51"
        Label51.Size = New Drawing.Size(37, 15)
        Label51.TabIndex = 44
        Label51.Text = "N.S.S."
        Label32.AutoSize = True
        Label32.Location = New Drawing.Point(7, 15)
        Label32.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label32.Name = "Label32"
        Label32.Size = New Drawing.Size(36, 15)
        Label32.TabIndex = 44
        Label32.Text = "C.I.F.:"
        txtNss.Location = New Drawing.Point(404, 89)
        txtNss.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtNss.Name = "txtNss"
        txtNss.Size = New Drawing.Size(150, 23)
        txtNss.TabIndex = 5
        txtCif.Location = New Drawing.Point(7, 36)
        txtCif.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtCif.Name = "txtCif"
        txtCif.Size = New Drawing.Size(123, 23)
        txtCif.TabIndex = 0
        txtPais.FormattingEnabled = True
        txtPais.Location = New Drawing.Point(287, 226)
        txtPais.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtPais.Name = "txtPais"
        txtPais.Size = New Drawing.Size(263, 23)
        txtPais.TabIndex = 15
        lbAccion.Location = New Drawing.Point(392, 0)
        lbAccion.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        lbAccion.Name = "lbAccion"
        lbAccion.Size = New Drawing.Size(18, 10)
        lbAccion.TabIndex = 37
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Drawing.Point(506, 15)
        lbid.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        lbid.Name = "lbid"
        lbid.Size = New Drawing.Size(45, 18)
        lbid.TabIndex = 35
        lbid.Visible = False
        txtTelefono2.Location = New Drawing.Point(89, 270)
        txtTelefono2.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtTelefono2.MaxLength = 12
        txtTelefono2.Name = "txtTelefono2"
        txtTelefono2.Size = New Drawing.Size(75, 23)
        txtTelefono2.TabIndex = 17
        Label16.AutoSize = True
        Label16.Location = New Drawing.Point(86, 252)
        Label16.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label16.Name = "Label16"
        Label16.Size = New Drawing.Size(65, 15)
        Label16.TabIndex = 34
        Label16.Text = "Telefono 2:"
        txtFax.Location = New Drawing.Point(172, 270)
        txtFax.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtFax.MaxLength = 12
        txtFax.Name = "txtFax"
        txtFax.Size = New Drawing.Size(75, 23)
        txtFax.TabIndex = 18
        Label15.AutoSize = True
        Label15.Location = New Drawing.Point(169, 252)
        Label15.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label15.Name = "Label15"
        Label15.Size = New Drawing.Size(30, 15)
        Label15.TabIndex = 32
        Label15.Text = "FAX:"
        txtCoordenadas.Location = New Drawing.Point(308, 316)
        txtCoordenadas.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtCoordenadas.Name = "txtCoordenadas"
        txtCoordenadas.Size = New Drawing.Size(216, 23)
        txtCoordenadas.TabIndex = 20
        Label69.AutoSize = True
        Label69.Location = New Drawing.Point(309, 298)
        Label69.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label69.Name = "Label69"
        Label69.Size = New Drawing.Size(77, 15)
        Label69.TabIndex = 30
        Label69.Text = "Coordenadas"
        txtWeb.Location = New Drawing.Point(6, 316)
        txtWeb.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtWeb.Name = "txtWeb"
        txtWeb.Size = New Drawing.Size(294, 23)
        txtWeb.TabIndex = 20
        Label41.AutoSize = True
        Label41.Location = New Drawing.Point(4, 298)
        Label41.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label41.Name = "Label41"
        Label41.Size = New Drawing.Size(31, 15)
        Label41.TabIndex = 30
        Label41.Text = "Web"
        txtEmail.Location = New Drawing.Point(254, 270)
        txtEmail.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtEmail.Name = "txtEmail"
        txtEmail.Size = New Drawing.Size(297, 23)
        txtEmail.TabIndex = 19
        Label14.AutoSize = True
        Label14.Location = New Drawing.Point(252, 252)
        Label14.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label14.Name = "Label14"
        Label14.Size = New Drawing.Size(39, 15)
        Label14.TabIndex = 30
        Label14.Text = "Email:"
        txtTelefono.Location = New Drawing.Point(6, 270)
        txtTelefono.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtTelefono.MaxLength = 12
        txtTelefono.Name = "txtTelefono"
        txtTelefono.Size = New Drawing.Size(75, 23)
        txtTelefono.TabIndex = 16
        Label13.AutoSize = True
        Label13.Location = New Drawing.Point(4, 252)
        Label13.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label13.Name = "Label13"
        Label13.Size = New Drawing.Size(65, 15)
        Label13.TabIndex = 28
        Label13.Text = "Telefono 1:"
        txtPuerta.Location = New Drawing.Point(506, 135)
        txtPuerta.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtPuerta.Name = "txtPuerta"
        txtPuerta.Size = New Drawing.Size(42, 23)
        txtPuerta.TabIndex = 11
        Label12.AutoSize = True
        Label12.Location = New Drawing.Point(280, 207)
        Label12.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label12.Name = "Label12"
        Label12.Size = New Drawing.Size(31, 15)
        Label12.TabIndex = 24
        Label12.Text = "Pais:"
        Label11.AutoSize = True
        Label11.Location = New Drawing.Point(4, 207)
        Label11.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label11.Name = "Label11"
        Label11.Size = New Drawing.Size(59, 15)
        Label11.TabIndex = 22
        Label11.Text = "Provincia:"
        txtProvincia.Location = New Drawing.Point(4, 226)
        txtProvincia.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtProvincia.Name = "txtProvincia"
        txtProvincia.Size = New Drawing.Size(272, 23)
        txtProvincia.TabIndex = 14
        Label10.AutoSize = True
        Label10.Location = New Drawing.Point(64, 160)
        Label10.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label10.Name = "Label10"
        Label10.Size = New Drawing.Size(64, 15)
        Label10.TabIndex = 20
        Label10.Text = "Municipio:"
        txtMunicipio.Location = New Drawing.Point(68, 180)
        txtMunicipio.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtMunicipio.Name = "txtMunicipio"
        txtMunicipio.Size = New Drawing.Size(483, 23)
        txtMunicipio.TabIndex = 13
        Label9.AutoSize = True
        Label9.Location = New Drawing.Point(4, 160)
        Label9.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label9.Name = "Label9"
        Label9.Size = New Drawing.Size(56, 15)
        Label9.TabIndex = 18
        Label9.Text = "C. Postal:"
        txtCp.Location = New Drawing.Point(4, 180)
        txtCp.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtCp.MaxLength = 5
        txtCp.Name = "txtCp"
        txtCp.Size = New Drawing.Size(56, 23)
        txtCp.TabIndex = 12
        Label8.AutoSize = True
        Label8.Location = New Drawing.Point(506, 115)
        Label8.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label8.Name = "Label8"
        Label8.Size = New Drawing.Size(44, 15)
        Label8.TabIndex = 16
        Label8.Text = "Puerta:"
        Label7.AutoSize = True
        Label7.Location = New Drawing.Point(457, 115)
        Label7.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label7.Name = "Label7"
        Label7.Size = New Drawing.Size(32, 15)
        Label7.TabIndex = 14
        Label7.Text = "Piso:"
        txtPiso.Location = New Drawing.Point(458, 135)
        txtPiso.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtPiso.Name = "txtPiso"
        txtPiso.Size = New Drawing.Size(40, 23)
        txtPiso.TabIndex = 10
        Label6.AutoSize = True
        Label6.Location = New Drawing.Point(410, 115)
        Label6.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label6.Name = "Label6"
        Label6.Size = New Drawing.Size(30, 15)
        Label6.TabIndex = 12
        Label6.Text = "Esc.:"
        txtEsc.Location = New Drawing.Point(410, 135)
        txtEsc.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtEsc.Name = "txtEsc"
        txtEsc.Size = New Drawing.Size(40, 23)
        txtEsc.TabIndex = 9
        Label5.AutoSize = True
        Label5.Location = New Drawing.Point(365, 115)
        Label5.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label5.Name = "Label5"
        Label5.Size = New Drawing.Size(40, 15)
        Label5.TabIndex = 10
        Label5.Text = "Num.:"
        txtNumero.Location = New Drawing.Point(366, 135)
        txtNumero.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtNumero.Name = "txtNumero"
        txtNumero.Size = New Drawing.Size(40, 23)
        txtNumero.TabIndex = 8
        Label4.AutoSize = True
        Label4.Location = New Drawing.Point(82, 115)
        Label4.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label4.Name = "Label4"
        Label4.Size = New Drawing.Size(60, 15)
        Label4.TabIndex = 8
        Label4.Text = "Dirección:"
        txtDireccion.Location = New Drawing.Point(82, 135)
        txtDireccion.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtDireccion.Name = "txtDireccion"
        txtDireccion.Size = New Drawing.Size(276, 23)
        txtDireccion.TabIndex = 7
        Label3.AutoSize = True
        Label3.Location = New Drawing.Point(4, 115)
        Label3.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New Drawing.Size(26, 15)
        Label3.TabIndex = 6
        Label3.Text = "Via:"
        tpDatosFiscales.BackColor = Drawing.Color.White
        tpDatosFiscales.Controls.Add(GroupBox3)
        tpDatosFiscales.Location = New Drawing.Point(4, 24)
        tpDatosFiscales.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        tpDatosFiscales.Name = "tpDatosFiscales"
        tpDatosFiscales.Padding = New Windows.Forms.Padding(4, 3, 4, 3)
        tpDatosFiscales.Size = New Drawing.Size(925, 635)
        tpDatosFiscales.TabIndex = 1
        tpDatosFiscales.Text = "Datos fiscales"
        GroupBox3.Controls.Add(Label23)
        GroupBox3.Controls.Add(Label22)
        GroupBox3.Controls.Add(Label21)
        GroupBox3.Controls.Add(TextBox7)
        GroupBox3.Controls.Add(TextBox6)
        GroupBox3.Controls.Add(TextBox5)
        GroupBox3.Enabled = False
        GroupBox3.Location = New Drawing.Point(2, 7)
        GroupBox3.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Padding = New Windows.Forms.Padding(4, 3, 4, 3)
        GroupBox3.Size = New Drawing.Size(919, 82)
        GroupBox3.TabIndex = 0
        GroupBox3.TabStop = False
        GroupBox3.Text = "Administración"
        Label23.AutoSize = True
        Label23.Location = New Drawing.Point(485, 25)
        Label23.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label23.Name = "Label23"
        Label23.Size = New Drawing.Size(69, 15)
        Label23.TabIndex = 1
        Label23.Text = "Delegación:"
        Label22.AutoSize = True
        Label22.Location = New Drawing.Point(96, 25)
        Label22.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label22.Name = "Label22"
        Label22.Size = New Drawing.Size(91, 15)
        Label22.TabIndex = 1
        Label22.Text = "Administración:"
        Label21.AutoSize = True
        Label21.Location = New Drawing.Point(4, 25)
        Label21.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label21.Name = "Label21"
        Label21.Size = New Drawing.Size(49, 15)
        Label21.TabIndex = 1
        Label21.Text = "Código:"
        TextBox7.Location = New Drawing.Point(489, 44)
        TextBox7.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        TextBox7.Name = "TextBox7"
        TextBox7.Size = New Drawing.Size(423, 23)
        TextBox7.TabIndex = 0
        TextBox6.Location = New Drawing.Point(99, 44)
        TextBox6.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        TextBox6.Name = "TextBox6"
        TextBox6.Size = New Drawing.Size(382, 23)
        TextBox6.TabIndex = 0
        TextBox5.Location = New Drawing.Point(7, 44)
        TextBox5.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        TextBox5.Name = "TextBox5"
        TextBox5.Size = New Drawing.Size(84, 23)
        TextBox5.TabIndex = 0
        tpActividades.BackColor = Drawing.Color.White
        tpActividades.Controls.Add(lvActividades)
        tpActividades.Controls.Add(btnEliminarActividad)
        tpActividades.Controls.Add(btnAñadirActividad)
        tpActividades.Controls.Add(btnModificarActividad)
        tpActividades.Location = New Drawing.Point(4, 24)
        tpActividades.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        tpActividades.Name = "tpActividades"
        tpActividades.Padding = New Windows.Forms.Padding(4, 3, 4, 3)
        tpActividades.Size = New Drawing.Size(925, 635)
        tpActividades.TabIndex = 2
        tpActividades.Text = "Actividades"
        lvActividades.Columns.AddRange(New ColumnHeader() {ColumnHeader16, ColumnHeader17, ColumnHeader52, ColumnHeader18, ColumnHeader19, ColumnHeader51, ColumnHeader20, ColumnHeader21, ColumnHeader22, ColumnHeader53, ColumnHeader11, ColumnHeader54, ColumnHeader55, ColumnHeader56, ColumnHeader57, ColumnHeader58, ColumnHeader59, ColumnHeader60, ColumnHeader61, ColumnHeader62, ColumnHeader63, ColumnHeader67, ColumnHeader68, ColumnHeader78})
        lvActividades.FullRowSelect = True
        lvActividades.GridLines = True
        lvActividades.Location = New Drawing.Point(9, 36)
        lvActividades.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        lvActividades.Name = "lvActividades"
        lvActividades.Size = New Drawing.Size(903, 569)
        lvActividades.TabIndex = 46
        lvActividades.UseCompatibleStateImageBehavior = False
        lvActividades.View = View.Details
        ColumnHeader16.Text = "id"
        ColumnHeader16.Width = 0
        ColumnHeader17.Text = "Epigrafe"
        ColumnHeader52.Text = "Cl."
        ColumnHeader52.TextAlign = HorizontalAlignment.Right
        ColumnHeader52.Width = 30
        ColumnHeader18.DisplayIndex = 4
        ColumnHeader18.Text = "Actividad"
        ColumnHeader18.Width = 320
        ColumnHeader19.DisplayIndex = 5
        ColumnHeader19.Text = "Serie/fact."
        ColumnHeader19.Width = 0
        ColumnHeader51.DisplayIndex = 6
        ColumnHeader51.Text = "Tipo IVA"
        ColumnHeader51.Width = 100
        ColumnHeader20.DisplayIndex = 7
        ColumnHeader20.Text = "Principal"
        ColumnHeader21.DisplayIndex = 8
        ColumnHeader21.Text = "F. Alta"
        ColumnHeader21.Width = 80
        ColumnHeader22.DisplayIndex = 9
        ColumnHeader22.Text = "F. Baja"
        ColumnHeader22.Width = 80
        ColumnHeader53.DisplayIndex = 10
        ColumnHeader53.Text = "rutaLogo"
        ColumnHeader53.Width = 0
        ColumnHeader11.DisplayIndex = 11
        ColumnHeader11.Text = "regimen"
        ColumnHeader11.Width = 0
        ColumnHeader54.DisplayIndex = 12
        ColumnHeader54.Text = "cuentaIngresos"
        ColumnHeader54.Width = 0
        ColumnHeader55.DisplayIndex = 13
        ColumnHeader55.Text = "cuentaGastos"
        ColumnHeader55.Width = 0
        ColumnHeader56.DisplayIndex = 14
        ColumnHeader56.Text = "cnae"
        ColumnHeader56.Width = 0
        ColumnHeader57.DisplayIndex = 15
        ColumnHeader57.Text = "Serie abonos"
        ColumnHeader57.Width = 0
        ColumnHeader58.DisplayIndex = 16
        ColumnHeader58.Text = "serie presupuestos"
        ColumnHeader58.Width = 0
        ColumnHeader59.DisplayIndex = 17
        ColumnHeader59.Text = "Serie albaranes"
        ColumnHeader59.Width = 0
        ColumnHeader60.DisplayIndex = 18
        ColumnHeader60.Text = "digitosPresupuesto"
        ColumnHeader60.Width = 0
        ColumnHeader61.DisplayIndex = 19
        ColumnHeader61.Text = "digitos albaran"
        ColumnHeader61.Width = 0
        ColumnHeader62.DisplayIndex = 20
        ColumnHeader62.Text = "digitosFactura"
        ColumnHeader62.Width = 0
        ColumnHeader63.DisplayIndex = 21
        ColumnHeader63.Text = "Digitos Abono"
        ColumnHeader63.Width = 0
        ColumnHeader67.DisplayIndex = 22
        ColumnHeader67.Text = "Serie Proforma"
        ColumnHeader67.Width = 0
        ColumnHeader68.DisplayIndex = 23
        ColumnHeader68.Text = "Digitos proforma"
        ColumnHeader68.Width = 0
        ColumnHeader78.DisplayIndex = 3
        ColumnHeader78.Text = "Tipo"
        ColumnHeader78.Width = 35
        btnEliminarActividad.BackColor = Drawing.SystemColors.Control
        btnEliminarActividad.Image = My.Resources.dialog_close_21
        btnEliminarActividad.Location = New Drawing.Point(834, 8)
        btnEliminarActividad.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        btnEliminarActividad.Name = "btnEliminarActividad"
        btnEliminarActividad.Size = New Drawing.Size(27, 27)
        btnEliminarActividad.TabIndex = 14
        btnEliminarActividad.UseVisualStyleBackColor = False
        btnAñadirActividad.BackColor = Drawing.SystemColors.Control
        btnAñadirActividad.Image = My.Resources.list_add_5
        btnAñadirActividad.Location = New Drawing.Point(886, 8)
        btnAñadirActividad.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        btnAñadirActividad.Name = "btnAñadirActividad"
        btnAñadirActividad.Size = New Drawing.Size(27, 27)
        btnAñadirActividad.TabIndex = 12
        btnAñadirActividad.UseVisualStyleBackColor = False
        btnModificarActividad.BackColor = Drawing.SystemColors.Control
        btnModificarActividad.Image = My.Resources.system_quick_restart
        btnModificarActividad.Location = New Drawing.Point(860, 8)
        btnModificarActividad.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        btnModificarActividad.Name = "btnModificarActividad"
        btnModificarActividad.Size = New Drawing.Size(27, 27)
        btnModificarActividad.TabIndex = 13
        btnModificarActividad.UseVisualStyleBackColor = False
        tpOblicaciones.BackColor = Drawing.Color.White
        tpOblicaciones.Controls.Add(GroupBox7)
        tpOblicaciones.Controls.Add(GroupBox9)
        tpOblicaciones.Controls.Add(gbOblicacionesContacto)
        tpOblicaciones.Controls.Add(gbObligaciones3)
        tpOblicaciones.Controls.Add(gbObligaciones2)
        tpOblicaciones.Controls.Add(gbObligaciones1)
        tpOblicaciones.Location = New Drawing.Point(4, 24)
        tpOblicaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        tpOblicaciones.Name = "tpOblicaciones"
        tpOblicaciones.Padding = New Windows.Forms.Padding(4, 3, 4, 3)
        tpOblicaciones.Size = New Drawing.Size(925, 635)
        tpOblicaciones.TabIndex = 3
        tpOblicaciones.Text = "Obligaciones"
        GroupBox7.Location = New Drawing.Point(450, 162)
        GroupBox7.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        GroupBox7.Name = "GroupBox7"
        GroupBox7.Padding = New Windows.Forms.Padding(4, 3, 4, 3)
        GroupBox7.Size = New Drawing.Size(467, 96)
        GroupBox7.TabIndex = 64
        GroupBox7.TabStop = False
        GroupBox9.Location = New Drawing.Point(615, 257)
        GroupBox9.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        GroupBox9.Name = "GroupBox9"
        GroupBox9.Padding = New Windows.Forms.Padding(4, 3, 4, 3)
        GroupBox9.Size = New Drawing.Size(302, 258)
        GroupBox9.TabIndex = 63
        GroupBox9.TabStop = False
        gbOblicacionesContacto.Controls.Add(txtViaContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(txtPaisContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(txtPuertaContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label70)
        gbOblicacionesContacto.Controls.Add(Label71)
        gbOblicacionesContacto.Controls.Add(txtProvinciaContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label72)
        gbOblicacionesContacto.Controls.Add(txtPoblacionContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label73)
        gbOblicacionesContacto.Controls.Add(txtCpContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label74)
        gbOblicacionesContacto.Controls.Add(Label75)
        gbOblicacionesContacto.Controls.Add(txtPisoContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label76)
        gbOblicacionesContacto.Controls.Add(txtEscaleraContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label77)
        gbOblicacionesContacto.Controls.Add(txtNumeroContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label78)
        gbOblicacionesContacto.Controls.Add(txtDireccionContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label79)
        gbOblicacionesContacto.Controls.Add(Label48)
        gbOblicacionesContacto.Controls.Add(txtCifContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label55)
        gbOblicacionesContacto.Controls.Add(Label56)
        gbOblicacionesContacto.Controls.Add(Label57)
        gbOblicacionesContacto.Controls.Add(txtApellido2ContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(txtApellido1ContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(txtNombreContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(txtEmailContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label53)
        gbOblicacionesContacto.Controls.Add(txtTelefonoContactoObligaciones)
        gbOblicacionesContacto.Controls.Add(Label54)
        gbOblicacionesContacto.Location = New Drawing.Point(5, 257)
        gbOblicacionesContacto.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        gbOblicacionesContacto.Name = "gbOblicacionesContacto"
        gbOblicacionesContacto.Padding = New Windows.Forms.Padding(4, 3, 4, 3)
        gbOblicacionesContacto.Size = New Drawing.Size(603, 258)
        gbOblicacionesContacto.TabIndex = 62
        gbOblicacionesContacto.TabStop = False
        gbOblicacionesContacto.Text = "Contacto"
        txtViaContactoObligaciones.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtViaContactoObligaciones.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtViaContactoObligaciones.Location = New Drawing.Point(14, 85)
        txtViaContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtViaContactoObligaciones.MaxLength = 5
        txtViaContactoObligaciones.Name = "txtViaContactoObligaciones"
        txtViaContactoObligaciones.Size = New Drawing.Size(72, 23)
        txtViaContactoObligaciones.TabIndex = 57
        txtPaisContactoObligaciones.FormattingEnabled = True
        txtPaisContactoObligaciones.Location = New Drawing.Point(313, 178)
        txtPaisContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtPaisContactoObligaciones.Name = "txtPaisContactoObligaciones"
        txtPaisContactoObligaciones.Size = New Drawing.Size(276, 23)
        txtPaisContactoObligaciones.TabIndex = 71
        txtPuertaContactoObligaciones.Location = New Drawing.Point(546, 85)
        txtPuertaContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtPuertaContactoObligaciones.Name = "txtPuertaContactoObligaciones"
        txtPuertaContactoObligaciones.Size = New Drawing.Size(42, 23)
        txtPuertaContactoObligaciones.TabIndex = 65
        Label70.AutoSize = True
        Label70.Location = New Drawing.Point(306, 158)
        Label70.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label70.Name = "Label70"
        Label70.Size = New Drawing.Size(31, 15)
        Label70.TabIndex = 76
        Label70.Text = "Pais:"
        Label71.AutoSize = True
        Label71.Location = New Drawing.Point(8, 159)
        Label71.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label71.Name = "Label71"
        Label71.Size = New Drawing.Size(59, 15)
        Label71.TabIndex = 75
        Label71.Text = "Provincia:"
        txtProvinciaContactoObligaciones.Location = New Drawing.Point(12, 179)
        txtProvinciaContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtProvinciaContactoObligaciones.Name = "txtProvinciaContactoObligaciones"
        txtProvinciaContactoObligaciones.Size = New Drawing.Size(293, 23)
        txtProvinciaContactoObligaciones.TabIndex = 70
        Label72.AutoSize = True
        Label72.Location = New Drawing.Point(72, 112)
        Label72.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label72.Name = "Label72"
        Label72.Size = New Drawing.Size(64, 15)
        Label72.TabIndex = 74
        Label72.Text = "Municipio:"
        txtPoblacionContactoObligaciones.Location = New Drawing.Point(76, 132)
        txtPoblacionContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtPoblacionContactoObligaciones.Name = "txtPoblacionContactoObligaciones"
        txtPoblacionContactoObligaciones.Size = New Drawing.Size(513, 23)
        txtPoblacionContactoObligaciones.TabIndex = 68
        Label73.AutoSize = True
        Label73.Location = New Drawing.Point(12, 112)
        Label73.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label73.Name = "Label73"
        Label73.Size = New Drawing.Size(56, 15)
        Label73.TabIndex = 73
        Label73.Text = "C. Postal:"
        txtCpContactoObligaciones.Location = New Drawing.Point(12, 132)
        txtCpContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtCpContactoObligaciones.MaxLength = 5
        txtCpContactoObligaciones.Name = "txtCpContactoObligaciones"
        txtCpContactoObligaciones.Size = New Drawing.Size(56, 23)
        txtCpContactoObligaciones.TabIndex = 67
        Label74.AutoSize = True
        Label74.Location = New Drawing.Point(544, 67)
        Label74.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label74.Name = "Label74"
        Label74.Size = New Drawing.Size(44, 15)
        Label74.TabIndex = 72
        Label74.Text = "Puerta:"
        Label75.AutoSize = True
        Label75.Location = New Drawing.Point(495, 67)
        Label75.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label75.Name = "Label75"
        Label75.Size = New Drawing.Size(32, 15)
        Label75.TabIndex = 69
        Label75.Text = "Piso:"
        txtPisoContactoObligaciones.Location = New Drawing.Point(498, 85)
        txtPisoContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtPisoContactoObligaciones.Name = "txtPisoContactoObligaciones"
        txtPisoContactoObligaciones.Size = New Drawing.Size(40, 23)
        txtPisoContactoObligaciones.TabIndex = 64
        Label76.AutoSize = True
        Label76.Location = New Drawing.Point(447, 67)
        Label76.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label76.Name = "Label76"
        Label76.Size = New Drawing.Size(30, 15)
        Label76.TabIndex = 66
        Label76.Text = "Esc.:"
        txtEscaleraContactoObligaciones.Location = New Drawing.Point(450, 85)
        txtEscaleraContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtEscaleraContactoObligaciones.Name = "txtEscaleraContactoObligaciones"
        txtEscaleraContactoObligaciones.Size = New Drawing.Size(40, 23)
        txtEscaleraContactoObligaciones.TabIndex = 62
        Label77.AutoSize = True
        Label77.Location = New Drawing.Point(402, 67)
        Label77.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label77.Name = "Label77"
        Label77.Size = New Drawing.Size(40, 15)
        Label77.TabIndex = 63
        Label77.Text = "Num.:"
        txtNumeroContactoObligaciones.Location = New Drawing.Point(406, 85)
        txtNumeroContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtNumeroContactoObligaciones.Name = "txtNumeroContactoObligaciones"
        txtNumeroContactoObligaciones.Size = New Drawing.Size(40, 23)
        txtNumeroContactoObligaciones.TabIndex = 61
        Label78.AutoSize = True
        Label78.Location = New Drawing.Point(90, 66)
        Label78.Margin = New Windows.Forms.Padding(4, 0, 4, 0)
        Label78.Name = "Label78"
        Label78.Size = New Drawing.Size(60, 15)
        Label78.TabIndex = 60
        Label78.Text = "Dirección:"
        txtDireccionContactoObligaciones.Location = New Drawing.Point(93, 85)
        txtDireccionContactoObligaciones.Margin = New Windows.Forms.Padding(4, 3, 4, 3)
        txtDireccionContactoObligaciones.Name = "txtDireccionContactoObligaciones"
        txtDireccionContactoObligaciones.Size = New Drawing.Size(305, 23)
    End Sub
End Class
