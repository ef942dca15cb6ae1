Partial Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        txtDireccionContactoObligaciones.TabIndex = 59
        Label79.AutoSize = True
        Label79.Location = New Point(12, 67)
        Label79.Margin = New Padding(4, 0, 4, 0)
        Label79.Name = "Label79"
        Label79.Size = New Size(26, 15)
        Label79.TabIndex = 58
        Label79.Text = "Via:"
        Label48.AutoSize = True
        Label48.Location = New Point(10, 21)
        Label48.Margin = New Padding(4, 0, 4, 0)
        Label48.Name = "Label48"
        Label48.Size = New Size(36, 15)
        Label48.TabIndex = 56
        Label48.Text = "C.I.F.:"
        txtCifContactoObligaciones.Location = New Point(10, 40)
        txtCifContactoObligaciones.Margin = New Padding(4, 3, 4, 3)
        txtCifContactoObligaciones.Name = "txtCifContactoObligaciones"
        txtCifContactoObligaciones.Size = New Size(123, 23)
        txtCifContactoObligaciones.TabIndex = 55
        Label55.AutoSize = True
        Label55.Location = New Point(441, 21)
        Label55.Margin = New Padding(4, 0, 4, 0)
        Label55.Name = "Label55"
        Label55.Size = New Size(63, 15)
        Label55.TabIndex = 52
        Label55.Text = "2º apellido"
        Label56.AutoSize = True
        Label56.Location = New Point(295, 21)
        Label56.Margin = New Padding(4, 0, 4, 0)
        Label56.Name = "Label56"
        Label56.Size = New Size(63, 15)
        Label56.TabIndex = 53
        Label56.Text = "1º apellido"
        Label57.AutoSize = True
        Label57.Location = New Point(139, 21)
        Label57.Margin = New Padding(4, 0, 4, 0)
        Label57.Name = "Label57"
        Label57.Size = New Size(54, 15)
        Label57.TabIndex = 54
        Label57.Text = "Nombre:"
        txtApellido2ContactoObligaciones.Location = New Point(444, 40)
        txtApellido2ContactoObligaciones.Margin = New Padding(4, 3, 4, 3)
        txtApellido2ContactoObligaciones.Name = "txtApellido2ContactoObligaciones"
        txtApellido2ContactoObligaciones.Size = New Size(144, 23)
        txtApellido2ContactoObligaciones.TabIndex = 2
        txtApellido1ContactoObligaciones.Location = New Point(299, 40)
        txtApellido1ContactoObligaciones.Margin = New Padding(4, 3, 4, 3)
        txtApellido1ContactoObligaciones.Name = "txtApellido1ContactoObligaciones"
        txtApellido1ContactoObligaciones.Size = New Size(145, 23)
        txtApellido1ContactoObligaciones.TabIndex = 1
        txtNombreContactoObligaciones.Location = New Point(141, 40)
        txtNombreContactoObligaciones.Margin = New Padding(4, 3, 4, 3)
        txtNombreContactoObligaciones.Name = "txtNombreContactoObligaciones"
        txtNombreContactoObligaciones.Size = New Size(157, 23)
        txtNombreContactoObligaciones.TabIndex = 0
        txtEmailContactoObligaciones.Location = New Point(132, 225)
        txtEmailContactoObligaciones.Margin = New Padding(4, 3, 4, 3)
        txtEmailContactoObligaciones.Name = "txtEmailContactoObligaciones"
        txtEmailContactoObligaciones.Size = New Size(457, 23)
        txtEmailContactoObligaciones.TabIndex = 4
        Label53.AutoSize = True
        Label53.Location = New Point(130, 207)
        Label53.Margin = New Padding(4, 0, 4, 0)
        Label53.Name = "Label53"
        Label53.Size = New Size(39, 15)
        Label53.TabIndex = 30
        Label53.Text = "Email:"
        txtTelefonoContactoObligaciones.Location = New Point(10, 225)
        txtTelefonoContactoObligaciones.Margin = New Padding(4, 3, 4, 3)
        txtTelefonoContactoObligaciones.Name = "txtTelefonoContactoObligaciones"
        txtTelefonoContactoObligaciones.Size = New Size(117, 23)
        txtTelefonoContactoObligaciones.TabIndex = 3
        Label54.AutoSize = True
        Label54.Location = New Point(8, 207)
        Label54.Margin = New Padding(4, 0, 4, 0)
        Label54.Name = "Label54"
        Label54.Size = New Size(56, 15)
        Label54.TabIndex = 30
        Label54.Text = "Telefono:"
        gbObligaciones3.Controls.Add(txtFechaVerifactu)
        gbObligaciones3.Controls.Add(Label60)
        gbObligaciones3.Controls.Add(cbSii)
        gbObligaciones3.Controls.Add(cbLegalizacion)
        gbObligaciones3.Controls.Add(txtPeriodo349)
        gbObligaciones3.Controls.Add(cbObligacion349)
        gbObligaciones3.Controls.Add(txtPeriodo347)
        gbObligaciones3.Controls.Add(cbOblicacion347)
        gbObligaciones3.Location = New Point(450, 7)
        gbObligaciones3.Margin = New Padding(4, 3, 4, 3)
        gbObligaciones3.Name = "gbObligaciones3"
        gbObligaciones3.Padding = New Padding(4, 3, 4, 3)
        gbObligaciones3.Size = New Size(467, 153)
        gbObligaciones3.TabIndex = 60
        gbObligaciones3.TabStop = False
        gbObligaciones3.Text = "Otros"
        txtFechaVerifactu.Location = New Point(374, 111)
        txtFechaVerifactu.Margin = New Padding(4, 3, 4, 3)
        txtFechaVerifactu.Name = "txtFechaVerifactu"
        txtFechaVerifactu.Size = New Size(84, 23)
        txtFechaVerifactu.TabIndex = 57
        txtFechaVerifactu.Text = "01/01/2027"
        Label60.AutoSize = True
        Label60.Location = New Point(239, 114)
        Label60.Margin = New Padding(4, 0, 4, 0)
        Label60.Name = "Label60"
        Label60.Size = New Size(122, 15)
        Label60.TabIndex = 30
        Label60.Text = "Fecha inicio Verifactu:"
        cbSii.AutoSize = True
        cbSii.Location = New Point(40, 114)
        cbSii.Margin = New Padding(4, 3, 4, 3)
        cbSii.Name = "cbSii"
        cbSii.Size = New Size(38, 19)
        cbSii.TabIndex = 56
        cbSii.Text = "SII"
        cbSii.UseVisualStyleBackColor = True
        cbLegalizacion.AutoSize = True
        cbLegalizacion.Location = New Point(40, 87)
        cbLegalizacion.Margin = New Padding(4, 3, 4, 3)
        cbLegalizacion.Name = "cbLegalizacion"
        cbLegalizacion.Size = New Size(139, 19)
        cbLegalizacion.TabIndex = 56
        cbLegalizacion.Text = "Legalizacion de libros"
        cbLegalizacion.UseVisualStyleBackColor = True
        txtPeriodo349.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo349.FormattingEnabled = True
        txtPeriodo349.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo349.Location = New Point(144, 55)
        txtPeriodo349.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo349.Name = "txtPeriodo349"
        txtPeriodo349.Size = New Size(115, 23)
        txtPeriodo349.TabIndex = 57
        cbObligacion349.AutoSize = True
        cbObligacion349.Location = New Point(43, 58)
        cbObligacion349.Margin = New Padding(4, 3, 4, 3)
        cbObligacion349.Name = "cbObligacion349"
        cbObligacion349.Size = New Size(88, 19)
        cbObligacion349.TabIndex = 56
        cbObligacion349.Text = "Modelo 349"
        cbObligacion349.UseVisualStyleBackColor = True
        txtPeriodo347.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo347.FormattingEnabled = True
        txtPeriodo347.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo347.Location = New Point(144, 24)
        txtPeriodo347.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo347.Name = "txtPeriodo347"
        txtPeriodo347.Size = New Size(115, 23)
        txtPeriodo347.TabIndex = 57
        cbOblicacion347.AutoSize = True
        cbOblicacion347.Location = New Point(43, 27)
        cbOblicacion347.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion347.Name = "cbOblicacion347"
        cbOblicacion347.Size = New Size(88, 19)
        cbOblicacion347.TabIndex = 56
        cbOblicacion347.Text = "Modelo 347"
        cbOblicacion347.UseVisualStyleBackColor = True
        gbObligaciones2.Controls.Add(txtPeriodo309)
        gbObligaciones2.Controls.Add(txtPeriodo303)
        gbObligaciones2.Controls.Add(cbOblicacion309)
        gbObligaciones2.Controls.Add(cbOblicacion303)
        gbObligaciones2.Controls.Add(txtPeriodo390)
        gbObligaciones2.Controls.Add(cbOblicacion390)
        gbObligaciones2.Location = New Point(5, 162)
        gbObligaciones2.Margin = New Padding(4, 3, 4, 3)
        gbObligaciones2.Name = "gbObligaciones2"
        gbObligaciones2.Padding = New Padding(4, 3, 4, 3)
        gbObligaciones2.Size = New Size(439, 96)
        gbObligaciones2.TabIndex = 59
        gbObligaciones2.TabStop = False
        gbObligaciones2.Text = "IVA"
        txtPeriodo309.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo309.FormattingEnabled = True
        txtPeriodo309.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo309.Location = New Point(111, 51)
        txtPeriodo309.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo309.Name = "txtPeriodo309"
        txtPeriodo309.Size = New Size(104, 23)
        txtPeriodo309.TabIndex = 57
        txtPeriodo303.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo303.FormattingEnabled = True
        txtPeriodo303.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo303.Location = New Point(111, 20)
        txtPeriodo303.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo303.Name = "txtPeriodo303"
        txtPeriodo303.Size = New Size(104, 23)
        txtPeriodo303.TabIndex = 57
        cbOblicacion309.AutoSize = True
        cbOblicacion309.Location = New Point(10, 53)
        cbOblicacion309.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion309.Name = "cbOblicacion309"
        cbOblicacion309.Size = New Size(88, 19)
        cbOblicacion309.TabIndex = 56
        cbOblicacion309.Text = "Modelo 309"
        cbOblicacion309.UseVisualStyleBackColor = True
        cbOblicacion303.AutoSize = True
        cbOblicacion303.Location = New Point(10, 22)
        cbOblicacion303.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion303.Name = "cbOblicacion303"
        cbOblicacion303.Size = New Size(88, 19)
        cbOblicacion303.TabIndex = 56
        cbOblicacion303.Text = "Modelo 303"
        cbOblicacion303.UseVisualStyleBackColor = True
        txtPeriodo390.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo390.FormattingEnabled = True
        txtPeriodo390.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo390.Location = New Point(326, 20)
        txtPeriodo390.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo390.Name = "txtPeriodo390"
        txtPeriodo390.Size = New Size(103, 23)
        txtPeriodo390.TabIndex = 57
        cbOblicacion390.AutoSize = True
        cbOblicacion390.Location = New Point(223, 22)
        cbOblicacion390.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion390.Name = "cbOblicacion390"
        cbOblicacion390.Size = New Size(88, 19)
        cbOblicacion390.TabIndex = 56
        cbOblicacion390.Text = "Modelo 390"
        cbOblicacion390.UseVisualStyleBackColor = True
        gbObligaciones1.Controls.Add(txtPeriodo131)
        gbObligaciones1.Controls.Add(txtPeriodo130)
        gbObligaciones1.Controls.Add(cbOblicacion131)
        gbObligaciones1.Controls.Add(txtPeriodo115)
        gbObligaciones1.Controls.Add(cbOblicacion130)
        gbObligaciones1.Controls.Add(txtPeriodo180)
        gbObligaciones1.Controls.Add(txtPeriodo190)
        gbObligaciones1.Controls.Add(cbOblicacion180)
        gbObligaciones1.Controls.Add(txtPeriodo111)
        gbObligaciones1.Controls.Add(cbOblicacion190)
        gbObligaciones1.Controls.Add(cbOblicacion115)
        gbObligaciones1.Controls.Add(cbOblicacion111)
        gbObligaciones1.Location = New Point(5, 7)
        gbObligaciones1.Margin = New Padding(4, 3, 4, 3)
        gbObligaciones1.Name = "gbObligaciones1"
        gbObligaciones1.Padding = New Padding(4, 3, 4, 3)
        gbObligaciones1.Size = New Size(439, 153)
        gbObligaciones1.TabIndex = 58
        gbObligaciones1.TabStop = False
        gbObligaciones1.Text = "IRPF"
        txtPeriodo131.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo131.FormattingEnabled = True
        txtPeriodo131.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo131.Location = New Point(111, 111)
        txtPeriodo131.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo131.Name = "txtPeriodo131"
        txtPeriodo131.Size = New Size(104, 23)
        txtPeriodo131.TabIndex = 57
        txtPeriodo130.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo130.FormattingEnabled = True
        txtPeriodo130.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo130.Location = New Point(111, 80)
        txtPeriodo130.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo130.Name = "txtPeriodo130"
        txtPeriodo130.Size = New Size(104, 23)
        txtPeriodo130.TabIndex = 57
        cbOblicacion131.AutoSize = True
        cbOblicacion131.Location = New Point(10, 115)
        cbOblicacion131.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion131.Name = "cbOblicacion131"
        cbOblicacion131.Size = New Size(88, 19)
        cbOblicacion131.TabIndex = 56
        cbOblicacion131.Text = "Modelo 131"
        cbOblicacion131.UseVisualStyleBackColor = True
        txtPeriodo115.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo115.FormattingEnabled = True
        txtPeriodo115.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo115.Location = New Point(111, 48)
        txtPeriodo115.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo115.Name = "txtPeriodo115"
        txtPeriodo115.Size = New Size(104, 23)
        txtPeriodo115.TabIndex = 57
        cbOblicacion130.AutoSize = True
        cbOblicacion130.Location = New Point(10, 84)
        cbOblicacion130.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion130.Name = "cbOblicacion130"
        cbOblicacion130.Size = New Size(88, 19)
        cbOblicacion130.TabIndex = 56
        cbOblicacion130.Text = "Modelo 130"
        cbOblicacion130.UseVisualStyleBackColor = True
        txtPeriodo180.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo180.FormattingEnabled = True
        txtPeriodo180.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo180.Location = New Point(326, 48)
        txtPeriodo180.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo180.Name = "txtPeriodo180"
        txtPeriodo180.Size = New Size(103, 23)
        txtPeriodo180.TabIndex = 57
        txtPeriodo190.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo190.FormattingEnabled = True
        txtPeriodo190.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo190.Location = New Point(326, 15)
        txtPeriodo190.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo190.Name = "txtPeriodo190"
        txtPeriodo190.Size = New Size(103, 23)
        txtPeriodo190.TabIndex = 57
        cbOblicacion180.AutoSize = True
        cbOblicacion180.Location = New Point(223, 51)
        cbOblicacion180.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion180.Name = "cbOblicacion180"
        cbOblicacion180.Size = New Size(88, 19)
        cbOblicacion180.TabIndex = 56
        cbOblicacion180.Text = "Modelo 180"
        cbOblicacion180.UseVisualStyleBackColor = True
        txtPeriodo111.DropDownStyle = ComboBoxStyle.DropDownList
        txtPeriodo111.FormattingEnabled = True
        txtPeriodo111.Items.AddRange(New Object() {"", "Mensual", "Trimestral", "Anual"})
        txtPeriodo111.Location = New Point(111, 17)
        txtPeriodo111.Margin = New Padding(4, 3, 4, 3)
        txtPeriodo111.Name = "txtPeriodo111"
        txtPeriodo111.Size = New Size(104, 23)
        txtPeriodo111.TabIndex = 57
        cbOblicacion190.AutoSize = True
        cbOblicacion190.Location = New Point(223, 20)
        cbOblicacion190.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion190.Name = "cbOblicacion190"
        cbOblicacion190.Size = New Size(88, 19)
        cbOblicacion190.TabIndex = 56
        cbOblicacion190.Text = "Modelo 190"
        cbOblicacion190.UseVisualStyleBackColor = True
        cbOblicacion115.AutoSize = True
        cbOblicacion115.Location = New Point(10, 53)
        cbOblicacion115.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion115.Name = "cbOblicacion115"
        cbOblicacion115.Size = New Size(88, 19)
        cbOblicacion115.TabIndex = 56
        cbOblicacion115.Text = "Modelo 115"
        cbOblicacion115.UseVisualStyleBackColor = True
        cbOblicacion111.AutoSize = True
        cbOblicacion111.Location = New Point(10, 22)
        cbOblicacion111.Margin = New Padding(4, 3, 4, 3)
        cbOblicacion111.Name = "cbOblicacion111"
        cbOblicacion111.Size = New Size(88, 19)
        cbOblicacion111.TabIndex = 56
        cbOblicacion111.Text = "Modelo 111"
        cbOblicacion111.UseVisualStyleBackColor = True
        tpLocales.BackColor = Color.White
        tpLocales.Controls.Add(btnDuplicarReparto)
        tpLocales.Controls.Add(btnEliminarReparto)
        tpLocales.Controls.Add(lvLocal)
        tpLocales.Controls.Add(btnAñadirReparto)
        tpLocales.Controls.Add(btnModificarReparto)
        tpLocales.Location = New Point(4, 24)
        tpLocales.Margin = New Padding(4, 3, 4, 3)
        tpLocales.Name = "tpLocales"
        tpLocales.Padding = New Padding(4, 3, 4, 3)
        tpLocales.Size = New Size(925, 635)
        tpLocales.TabIndex = 4
        tpLocales.Text = "Locales"
        btnDuplicarReparto.BackColor = SystemColors.Control
        btnDuplicarReparto.Image = My.Resources.Resources.media_optical_copy
        btnDuplicarReparto.Location = New Point(779, 14)
        btnDuplicarReparto.Margin = New Padding(4, 3, 4, 3)
        btnDuplicarReparto.Name = "btnDuplicarReparto"
        btnDuplicarReparto.Size = New Size(27, 27)
        btnDuplicarReparto.TabIndex = 15
        btnDuplicarReparto.UseVisualStyleBackColor = False
        btnEliminarReparto.BackColor = SystemColors.Control
        btnEliminarReparto.Image = My.Resources.Resources.dialog_close_21
        btnEliminarReparto.Location = New Point(822, 14)
        btnEliminarReparto.Margin = New Padding(4, 3, 4, 3)
        btnEliminarReparto.Name = "btnEliminarReparto"
        btnEliminarReparto.Size = New Size(27, 27)
        btnEliminarReparto.TabIndex = 15
        btnEliminarReparto.UseVisualStyleBackColor = False
        lvLocal.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader4, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader39, ColumnHeader40, ColumnHeader41, ColumnHeader42, ColumnHeader43, ColumnHeader44, ColumnHeader45, ColumnHeader46, ColumnHeader47, ColumnHeader48, ColumnHeader64, ColumnHeader65, ColumnHeader66, ColumnHeader70, ColumnHeader71, ColumnHeader72, ColumnHeader73, ColumnHeader74})
        lvLocal.Enabled = False
        lvLocal.FullRowSelect = True
        lvLocal.GridLines = True
        lvLocal.Location = New Point(18, 44)
        lvLocal.Margin = New Padding(4, 3, 4, 3)
        lvLocal.Name = "lvLocal"
        lvLocal.Size = New Size(888, 194)
        lvLocal.TabIndex = 12
        lvLocal.UseCompatibleStateImageBehavior = False
        lvLocal.View = View.Details
        ColumnHeader1.Text = "id"
        ColumnHeader1.Width = 0
        ColumnHeader2.Text = "Nombre Comercial"
        ColumnHeader2.Width = 250
        ColumnHeader3.Text = "Dirección"
        ColumnHeader3.Width = 490
        ColumnHeader4.Text = "via"
        ColumnHeader4.Width = 0
        ColumnHeader6.Text = "direccion"
        ColumnHeader6.Width = 0
        ColumnHeader7.Text = "mumero"
        ColumnHeader7.Width = 0
        ColumnHeader8.Text = "escalera"
        ColumnHeader8.Width = 0
        ColumnHeader39.Text = "piso"
        ColumnHeader39.Width = 0
        ColumnHeader40.Text = "puerta"
        ColumnHeader40.Width = 0
        ColumnHeader41.Text = "cpostal"
        ColumnHeader41.Width = 0
        ColumnHeader42.Text = "municipio"
        ColumnHeader42.Width = 0
        ColumnHeader43.Text = "provincia"
        ColumnHeader43.Width = 0
        ColumnHeader44.Text = "pais"
        ColumnHeader44.Width = 0
        ColumnHeader45.Text = "telefono1"
        ColumnHeader45.Width = 0
        ColumnHeader46.Text = "telefono2"
        ColumnHeader46.Width = 0
        ColumnHeader47.Text = "fax"
        ColumnHeader47.Width = 0
        ColumnHeader48.Text = "email"
        ColumnHeader48.Width = 0
        ColumnHeader64.Text = "Ref. catastal"
        ColumnHeader64.Width = 0
        ColumnHeader65.Text = "Superficie"
        ColumnHeader65.Width = 0
        ColumnHeader66.Text = "destino"
        ColumnHeader66.Width = 0
        ColumnHeader70.Text = "idProveedor"
        ColumnHeader70.Width = 0
        ColumnHeader71.Text = "cifProveedor"
        ColumnHeader71.Width = 0
        ColumnHeader72.Text = "NombreProveedor"
        ColumnHeader72.Width = 0
        ColumnHeader73.Text = "coordenadas"
        ColumnHeader73.Width = 0
        ColumnHeader74.Text = "codigoEstablecimiento"
        ColumnHeader74.Width = 0
        btnAñadirReparto.BackColor = SystemColors.Control
        btnAñadirReparto.Image = My.Resources.Resources.list_add_5
        btnAñadirReparto.Location = New Point(878, 14)
        btnAñadirReparto.Margin = New Padding(4, 3, 4, 3)
        btnAñadirReparto.Name = "btnAñadirReparto"
        btnAñadirReparto.Size = New Size(27, 27)
        btnAñadirReparto.TabIndex = 13
        btnAñadirReparto.UseVisualStyleBackColor = False
        btnModificarReparto.BackColor = SystemColors.Control
        btnModificarReparto.Image = My.Resources.Resources.system_quick_restart
        btnModificarReparto.Location = New Point(850, 14)
        btnModificarReparto.Margin = New Padding(4, 3, 4, 3)
        btnModificarReparto.Name = "btnModificarReparto"
        btnModificarReparto.Size = New Size(27, 27)
        btnModificarReparto.TabIndex = 14
        btnModificarReparto.UseVisualStyleBackColor = False
        tpRepresentantes.BackColor = Color.White
        tpRepresentantes.Controls.Add(btnEliminarRepresentante)
        tpRepresentantes.Controls.Add(lvRepresentantes)
        tpRepresentantes.Controls.Add(btnAñadirRepresentante)
        tpRepresentantes.Controls.Add(btnModificarRepresentante)
        tpRepresentantes.Location = New Point(4, 24)
        tpRepresentantes.Margin = New Padding(4, 3, 4, 3)
        tpRepresentantes.Name = "tpRepresentantes"
        tpRepresentantes.Padding = New Padding(4, 3, 4, 3)
        tpRepresentantes.Size = New Size(925, 635)
        tpRepresentantes.TabIndex = 5
        tpRepresentantes.Text = "Representantes"
        btnEliminarRepresentante.BackColor = SystemColors.Control
        btnEliminarRepresentante.Image = My.Resources.Resources.dialog_close_21
        btnEliminarRepresentante.Location = New Point(816, 15)
        btnEliminarRepresentante.Margin = New Padding(4, 3, 4, 3)
        btnEliminarRepresentante.Name = "btnEliminarRepresentante"
        btnEliminarRepresentante.Size = New Size(27, 27)
        btnEliminarRepresentante.TabIndex = 11
        btnEliminarRepresentante.UseVisualStyleBackColor = False
        btnEliminarRepresentante.Visible = False
        lvRepresentantes.Columns.AddRange(New ColumnHeader() {ColumnHeader10, ColumnHeader35, ColumnHeader49, ColumnHeader50, ColumnHeader36, ColumnHeader12, ColumnHeader23, ColumnHeader24, ColumnHeader25, ColumnHeader26, ColumnHeader27, ColumnHeader28, ColumnHeader29, ColumnHeader30, ColumnHeader31, ColumnHeader32, ColumnHeader33, ColumnHeader34, ColumnHeader37, ColumnHeader38, ColumnHeader69, ColumnHeader75, ColumnHeader76, ColumnHeader77})
        lvRepresentantes.Enabled = False
        lvRepresentantes.FullRowSelect = True
        lvRepresentantes.GridLines = True
        lvRepresentantes.Location = New Point(15, 45)
        lvRepresentantes.Margin = New Padding(4, 3, 4, 3)
        lvRepresentantes.Name = "lvRepresentantes"
        lvRepresentantes.Size = New Size(888, 566)
        lvRepresentantes.TabIndex = 6
        lvRepresentantes.UseCompatibleStateImageBehavior = False
        lvRepresentantes.View = View.Details
        ColumnHeader10.Text = "id"
        ColumnHeader10.Width = 0
        ColumnHeader35.Text = "Nombre"
        ColumnHeader35.Width = 157
        ColumnHeader49.Text = "Apellido 1"
        ColumnHeader49.Width = 150
        ColumnHeader50.Text = "Apellido 2"
        ColumnHeader50.Width = 150
        ColumnHeader36.Text = "CIF/NIF"
        ColumnHeader36.Width = 80
        ColumnHeader12.Text = "via"
        ColumnHeader12.Width = 0
        ColumnHeader23.Text = "direccion"
        ColumnHeader23.Width = 0
        ColumnHeader24.Text = "mumero"
        ColumnHeader24.Width = 0
        ColumnHeader25.Text = "escalera"
        ColumnHeader25.Width = 0
        ColumnHeader26.Text = "piso"
        ColumnHeader26.Width = 0
        ColumnHeader27.Text = "puerta"
        ColumnHeader27.Width = 0
        ColumnHeader28.Text = "cpostal"
        ColumnHeader28.Width = 0
        ColumnHeader29.Text = "municipio"
        ColumnHeader29.Width = 0
        ColumnHeader30.Text = "provincia"
        ColumnHeader30.Width = 0
        ColumnHeader31.Text = "pais"
        ColumnHeader31.Width = 0
        ColumnHeader32.Text = "telefono1"
        ColumnHeader32.Width = 0
        ColumnHeader33.Text = "telefono2"
        ColumnHeader33.Width = 0
        ColumnHeader34.Text = "fax"
        ColumnHeader34.Width = 0
        ColumnHeader37.Text = "email"
        ColumnHeader37.Width = 0
        ColumnHeader38.Text = "Cargo"
        ColumnHeader38.Width = 175
        ColumnHeader69.Text = "Part. %"
        ColumnHeader69.TextAlign = HorizontalAlignment.Right
        ColumnHeader69.Width = 45
        ColumnHeader75.Text = "Sexo"
        ColumnHeader75.Width = 0
        ColumnHeader76.Text = "tipoDocumento"
        ColumnHeader76.Width = 0
        ColumnHeader77.Text = "fechaNacimiento"
        ColumnHeader77.Width = 0
        btnAñadirRepresentante.BackColor = SystemColors.Control
        btnAñadirRepresentante.Image = My.Resources.Resources.list_add_5
        btnAñadirRepresentante.Location = New Point(876, 15)
        btnAñadirRepresentante.Margin = New Padding(4, 3, 4, 3)
        btnAñadirRepresentante.Name = "btnAñadirRepresentante"
        btnAñadirRepresentante.Size = New Size(27, 27)
        btnAñadirRepresentante.TabIndex = 9
        btnAñadirRepresentante.UseVisualStyleBackColor = False
        btnAñadirRepresentante.Visible = False
        btnModificarRepresentante.BackColor = SystemColors.Control
        btnModificarRepresentante.Image = My.Resources.Resources.system_quick_restart
        btnModificarRepresentante.Location = New Point(846, 15)
        btnModificarRepresentante.Margin = New Padding(4, 3, 4, 3)
        btnModificarRepresentante.Name = "btnModificarRepresentante"
        btnModificarRepresentante.Size = New Size(27, 27)
        btnModificarRepresentante.TabIndex = 10
        btnModificarRepresentante.UseVisualStyleBackColor = False
        btnModificarRepresentante.Visible = False
        tpConfiguracion.BackColor = Color.White
        tpConfiguracion.Controls.Add(tcModulos)
        tpConfiguracion.Controls.Add(GroupBox1)
        tpConfiguracion.Location = New Point(4, 24)
        tpConfiguracion.Margin = New Padding(4, 3, 4, 3)
        tpConfiguracion.Name = "tpConfiguracion"
        tpConfiguracion.Padding = New Padding(4, 3, 4, 3)
        tpConfiguracion.Size = New Size(925, 635)
        tpConfiguracion.TabIndex = 6
        tpConfiguracion.Text = "Configuración/herramientas"
        tcModulos.Controls.Add(tbConfiguracionGeneral)
        tcModulos.Controls.Add(tpModuloIngresos)
        tcModulos.Controls.Add(tpModuloHospedaje)
        tcModulos.Controls.Add(TabPage3)
        tcModulos.Controls.Add(tpModuloContabilidad)
        tcModulos.Controls.Add(tpModuloProyectos)
        tcModulos.Controls.Add(TabPage4)
        tcModulos.Location = New Point(247, 12)
        tcModulos.Margin = New Padding(4, 3, 4, 3)
        tcModulos.Name = "tcModulos"
        tcModulos.SelectedIndex = 0
        tcModulos.Size = New Size(672, 479)
        tcModulos.TabIndex = 24
        tbConfiguracionGeneral.BackColor = Color.White
        tbConfiguracionGeneral.Controls.Add(GroupBox11)
        tbConfiguracionGeneral.Controls.Add(GroupBox8)
        tbConfiguracionGeneral.Controls.Add(GroupBox4)
        tbConfiguracionGeneral.Controls.Add(gbConfiguracion1)
        tbConfiguracionGeneral.Controls.Add(Label40)
        tbConfiguracionGeneral.Controls.Add(cbActualizarProductos)
        tbConfiguracionGeneral.Controls.Add(txtRegInsdustrial)
        tbConfiguracionGeneral.Controls.Add(Label38)
        tbConfiguracionGeneral.Controls.Add(Label39)
        tbConfiguracionGeneral.Controls.Add(txtSerie)
        tbConfiguracionGeneral.Controls.Add(txtTipoIva)
        tbConfiguracionGeneral.Location = New Point(4, 24)
        tbConfiguracionGeneral.Margin = New Padding(4, 3, 4, 3)
        tbConfiguracionGeneral.Name = "tbConfiguracionGeneral"
        tbConfiguracionGeneral.Padding = New Padding(4, 3, 4, 3)
        tbConfiguracionGeneral.Size = New Size(664, 451)
        tbConfiguracionGeneral.TabIndex = 0
        tbConfiguracionGeneral.Text = "General"
        GroupBox11.Controls.Add(txtRutaCertificadoElectronico)
        GroupBox11.Controls.Add(btnBuscaCertificadoElectronico)
        GroupBox11.Controls.Add(Label24)
        GroupBox11.Controls.Add(txtPassCertificado)
        GroupBox11.Controls.Add(Label81)
        GroupBox11.Location = New Point(7, 140)
        GroupBox11.Margin = New Padding(4, 3, 4, 3)
        GroupBox11.Name = "GroupBox11"
        GroupBox11.Padding = New Padding(4, 3, 4, 3)
        GroupBox11.Size = New Size(649, 76)
        GroupBox11.TabIndex = 64
        GroupBox11.TabStop = False
        GroupBox11.Text = "Certificado Electronico"
        txtRutaCertificadoElectronico.Location = New Point(36, 44)
        txtRutaCertificadoElectronico.Margin = New Padding(4, 3, 4, 3)
        txtRutaCertificadoElectronico.Name = "txtRutaCertificadoElectronico"
        txtRutaCertificadoElectronico.ReadOnly = True
        txtRutaCertificadoElectronico.Size = New Size(430, 23)
        txtRutaCertificadoElectronico.TabIndex = 62
        txtRutaCertificadoElectronico.TextAlign = HorizontalAlignment.Center
        btnBuscaCertificadoElectronico.BackColor = SystemColors.Control
        btnBuscaCertificadoElectronico.Image = My.Resources.Resources.edit_find_51
        btnBuscaCertificadoElectronico.Location = New Point(464, 42)
        btnBuscaCertificadoElectronico.Margin = New Padding(4, 3, 4, 3)
        btnBuscaCertificadoElectronico.Name = "btnBuscaCertificadoElectronico"
        btnBuscaCertificadoElectronico.Size = New Size(28, 28)
        btnBuscaCertificadoElectronico.TabIndex = 63
        btnBuscaCertificadoElectronico.UseVisualStyleBackColor = False
        Label24.AutoSize = True
        Label24.Location = New Point(33, 25)
        Label24.Margin = New Padding(4, 0, 4, 0)
        Label24.Name = "Label24"
        Label24.Size = New Size(34, 15)
        Label24.TabIndex = 60
        Label24.Text = "Ruta:"
        txtPassCertificado.Location = New Point(498, 44)
        txtPassCertificado.Margin = New Padding(4, 3, 4, 3)
        txtPassCertificado.Name = "txtPassCertificado"
        txtPassCertificado.PasswordChar = "*"c
        txtPassCertificado.Size = New Size(143, 23)
        txtPassCertificado.TabIndex = 61
        Label81.AutoSize = True
        Label81.Location = New Point(498, 25)
        Label81.Margin = New Padding(4, 0, 4, 0)
        Label81.Name = "Label81"
        Label81.Size = New Size(67, 15)
        Label81.TabIndex = 59
        Label81.Text = "Contraseña"
        GroupBox8.Controls.Add(txtTokenWhatsapp)
        GroupBox8.Controls.Add(Label67)
        GroupBox8.Controls.Add(txtIdWhatsapp)
        GroupBox8.Controls.Add(Label66)
        GroupBox8.Location = New Point(7, 216)
        GroupBox8.Margin = New Padding(4, 3, 4, 3)
        GroupBox8.Name = "GroupBox8"
        GroupBox8.Padding = New Padding(4, 3, 4, 3)
        GroupBox8.Size = New Size(649, 88)
        GroupBox8.TabIndex = 25
        GroupBox8.TabStop = False
        GroupBox8.Text = "Whatsapp"
        txtTokenWhatsapp.Location = New Point(99, 52)
        txtTokenWhatsapp.Margin = New Padding(4, 3, 4, 3)
        txtTokenWhatsapp.Name = "txtTokenWhatsapp"
        txtTokenWhatsapp.Size = New Size(542, 23)
        txtTokenWhatsapp.TabIndex = 16
        Label67.AutoSize = True
        Label67.Location = New Point(18, 55)
        Label67.Margin = New Padding(4, 0, 4, 0)
        Label67.Name = "Label67"
        Label67.Size = New Size(42, 15)
        Label67.TabIndex = 0
        Label67.Text = "Token:"
        txtIdWhatsapp.Location = New Point(99, 22)
        txtIdWhatsapp.Margin = New Padding(4, 3, 4, 3)
        txtIdWhatsapp.Name = "txtIdWhatsapp"
        txtIdWhatsapp.Size = New Size(258, 23)
        txtIdWhatsapp.TabIndex = 16
        Label66.AutoSize = True
        Label66.Location = New Point(18, 25)
        Label66.Margin = New Padding(4, 0, 4, 0)
        Label66.Name = "Label66"
        Label66.Size = New Size(69, 15)
        Label66.TabIndex = 0
        Label66.Text = "Id Telefono:"
        GroupBox4.Controls.Add(chAlmMaquinaria)
        GroupBox4.Controls.Add(chAlmMatariales)
        GroupBox4.Controls.Add(chAlmServicios)
        GroupBox4.Location = New Point(372, 3)
        GroupBox4.Margin = New Padding(4, 3, 4, 3)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Padding = New Padding(4, 3, 4, 3)
        GroupBox4.Size = New Size(284, 136)
        GroupBox4.TabIndex = 24
        GroupBox4.TabStop = False
        GroupBox4.Text = "Prestaciones"
        chAlmMaquinaria.AutoSize = True
        chAlmMaquinaria.Location = New Point(15, 77)
        chAlmMaquinaria.Margin = New Padding(4, 3, 4, 3)
        chAlmMaquinaria.Name = "chAlmMaquinaria"
        chAlmMaquinaria.Size = New Size(86, 19)
        chAlmMaquinaria.TabIndex = 0
        chAlmMaquinaria.Text = "Maquinaria"
        chAlmMaquinaria.UseVisualStyleBackColor = True
        chAlmMatariales.AutoSize = True
        chAlmMatariales.Checked = True
        chAlmMatariales.CheckState = CheckState.Checked
        chAlmMatariales.Location = New Point(15, 51)
        chAlmMatariales.Margin = New Padding(4, 3, 4, 3)
        chAlmMatariales.Name = "chAlmMatariales"
        chAlmMatariales.Size = New Size(139, 19)
        chAlmMatariales.TabIndex = 0
        chAlmMatariales.Text = "Materiales/Productos"
        chAlmMatariales.UseVisualStyleBackColor = True
        chAlmServicios.AutoSize = True
        chAlmServicios.Checked = True
        chAlmServicios.CheckState = CheckState.Checked
        chAlmServicios.Location = New Point(15, 22)
        chAlmServicios.Margin = New Padding(4, 3, 4, 3)
        chAlmServicios.Name = "chAlmServicios"
        chAlmServicios.Size = New Size(72, 19)
        chAlmServicios.TabIndex = 0
        chAlmServicios.Text = "Servicios"
        chAlmServicios.UseVisualStyleBackColor = True
        gbConfiguracion1.Controls.Add(btnConfigurarGmail)
        gbConfiguracion1.Controls.Add(btnVerContraseñaEmail)
        gbConfiguracion1.Controls.Add(cbCertificadoSsl)
    End Sub

End Class
