Partial Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.gbConfiguracion1.Controls.Add(Me.Label36)
        Me.gbConfiguracion1.Controls.Add(Me.Label59)
        Me.gbConfiguracion1.Controls.Add(Me.Label37)
        Me.gbConfiguracion1.Controls.Add(Me.txtEmailContraseña)
        Me.gbConfiguracion1.Controls.Add(Me.txtEmailServidorImap)
        Me.gbConfiguracion1.Controls.Add(Me.txtEmailServidorSmtp)
        Me.gbConfiguracion1.Enabled = False
        Me.gbConfiguracion1.Location = New System.Drawing.Point(7, 3)
        Me.gbConfiguracion1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbConfiguracion1.Name = "gbConfiguracion1"
        Me.gbConfiguracion1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbConfiguracion1.Size = New System.Drawing.Size(358, 136)
        Me.gbConfiguracion1.TabIndex = 5
        Me.gbConfiguracion1.TabStop = False
        Me.gbConfiguracion1.Text = "Email salida"
        '
        'btnConfigurarGmail
        '
        Me.btnConfigurarGmail.Image = Global.ElreLix.My.Resources.Resources.cog
        Me.btnConfigurarGmail.Location = New System.Drawing.Point(330, 2)
        Me.btnConfigurarGmail.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnConfigurarGmail.Name = "btnConfigurarGmail"
        Me.btnConfigurarGmail.Size = New System.Drawing.Size(29, 29)
        Me.btnConfigurarGmail.TabIndex = 19
        Me.btnConfigurarGmail.UseVisualStyleBackColor = True
        Me.btnConfigurarGmail.Visible = False
        '
        'btnVerContraseñaEmail
        '
        Me.btnVerContraseñaEmail.Image = Global.ElreLix.My.Resources.Resources.eye
        Me.btnVerContraseñaEmail.Location = New System.Drawing.Point(316, 75)
        Me.btnVerContraseñaEmail.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnVerContraseñaEmail.Name = "btnVerContraseñaEmail"
        Me.btnVerContraseñaEmail.Size = New System.Drawing.Size(29, 27)
        Me.btnVerContraseñaEmail.TabIndex = 19
        Me.btnVerContraseñaEmail.UseVisualStyleBackColor = True
        '
        'cbCertificadoSsl
        '
        Me.cbCertificadoSsl.AutoSize = True
        Me.cbCertificadoSsl.Location = New System.Drawing.Point(139, 107)
        Me.cbCertificadoSsl.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbCertificadoSsl.Name = "cbCertificadoSsl"
        Me.cbCertificadoSsl.Size = New System.Drawing.Size(105, 19)
        Me.cbCertificadoSsl.TabIndex = 18
        Me.cbCertificadoSsl.Text = "Certificado SSL"
        Me.cbCertificadoSsl.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(33, 81)
        Me.Label36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(70, 15)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Contraseña:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(31, 51)
        Me.Label59.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(93, 15)
        Me.Label59.TabIndex = 0
        Me.Label59.Text = "Servidor (IMAP):"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(31, 21)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(95, 15)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Servidor (SMTP):"
        '
        'txtEmailContraseña
        '
        Me.txtEmailContraseña.Location = New System.Drawing.Point(139, 77)
        Me.txtEmailContraseña.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtEmailContraseña.Name = "txtEmailContraseña"
        Me.txtEmailContraseña.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtEmailContraseña.Size = New System.Drawing.Size(184, 23)
        Me.txtEmailContraseña.TabIndex = 17
        '
        'txtEmailServidorImap
        '
        Me.txtEmailServidorImap.Location = New System.Drawing.Point(139, 47)
        Me.txtEmailServidorImap.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtEmailServidorImap.Name = "txtEmailServidorImap"
        Me.txtEmailServidorImap.Size = New System.Drawing.Size(206, 23)
        Me.txtEmailServidorImap.TabIndex = 16
        '
        'txtEmailServidorSmtp
        '
        Me.txtEmailServidorSmtp.Location = New System.Drawing.Point(139, 17)
        Me.txtEmailServidorSmtp.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtEmailServidorSmtp.Name = "txtEmailServidorSmtp"
        Me.txtEmailServidorSmtp.Size = New System.Drawing.Size(206, 23)
        Me.txtEmailServidorSmtp.TabIndex = 16
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(9, 314)
        Me.Label40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(122, 15)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "Serie Predeterminada:"
        '
        'cbActualizarProductos
        '
        Me.cbActualizarProductos.AutoSize = True
        Me.cbActualizarProductos.Location = New System.Drawing.Point(396, 314)
        Me.cbActualizarProductos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbActualizarProductos.Name = "cbActualizarProductos"
        Me.cbActualizarProductos.Size = New System.Drawing.Size(206, 19)
        Me.cbActualizarProductos.TabIndex = 23
        Me.cbActualizarProductos.Text = "Actualizar productos al referenciar"
        Me.cbActualizarProductos.UseVisualStyleBackColor = True
        '
        'txtRegInsdustrial
        '
        Me.txtRegInsdustrial.Location = New System.Drawing.Point(149, 340)
        Me.txtRegInsdustrial.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtRegInsdustrial.Name = "txtRegInsdustrial"
        Me.txtRegInsdustrial.Size = New System.Drawing.Size(212, 23)
        Me.txtRegInsdustrial.TabIndex = 16
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(12, 344)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(122, 15)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Nº Registro Industrial:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.White
        Me.Label39.Location = New System.Drawing.Point(392, 344)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(91, 15)
        Me.Label39.TabIndex = 1
        Me.Label39.Text = "IVA predefinido:"
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(149, 310)
        Me.txtSerie.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(212, 23)
        Me.txtSerie.TabIndex = 16
        '
        'txtTipoIva
        '
        Me.txtTipoIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva.FormattingEnabled = True
        Me.txtTipoIva.Items.AddRange(New Object() {"GENERAL", "REDUCIDO", "SUPERREDUCIDO", "EXENTO", "ENERGIA"})
        Me.txtTipoIva.Location = New System.Drawing.Point(495, 340)
        Me.txtTipoIva.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtTipoIva.Name = "txtTipoIva"
        Me.txtTipoIva.Size = New System.Drawing.Size(142, 23)
        Me.txtTipoIva.TabIndex = 0
        '
        'tpModuloIngresos
        '
        Me.tpModuloIngresos.BackColor = System.Drawing.Color.White
        Me.tpModuloIngresos.Controls.Add(Me.GroupBox10)
        Me.tpModuloIngresos.Controls.Add(Me.tcOpcionesIngresos)
        Me.tpModuloIngresos.Controls.Add(Me.chSincronizarRecibosContabilidad)
        Me.tpModuloIngresos.Location = New System.Drawing.Point(4, 24)
        Me.tpModuloIngresos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModuloIngresos.Name = "tpModuloIngresos"
        Me.tpModuloIngresos.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModuloIngresos.Size = New System.Drawing.Size(664, 451)
        Me.tpModuloIngresos.TabIndex = 1
        Me.tpModuloIngresos.Text = "Ingresos"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.chAlbaranExt)
        Me.GroupBox10.Controls.Add(Me.chIngPresupuestoExt)
        Me.GroupBox10.Controls.Add(Me.chCalculoServiciosMateriales)
        Me.GroupBox10.Controls.Add(Me.chFacturaExt)
        Me.GroupBox10.Location = New System.Drawing.Point(14, 2)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox10.Size = New System.Drawing.Size(351, 107)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.TabStop = False
        '
        'chAlbaranExt
        '
        Me.chAlbaranExt.AutoSize = True
        Me.chAlbaranExt.Location = New System.Drawing.Point(30, 57)
        Me.chAlbaranExt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chAlbaranExt.Name = "chAlbaranExt"
        Me.chAlbaranExt.Size = New System.Drawing.Size(122, 19)
        Me.chAlbaranExt.TabIndex = 0
        Me.chAlbaranExt.Text = "Albaran extendido"
        Me.chAlbaranExt.UseVisualStyleBackColor = True
        '
        'chIngPresupuestoExt
        '
        Me.chIngPresupuestoExt.AutoSize = True
        Me.chIngPresupuestoExt.Location = New System.Drawing.Point(30, 14)
        Me.chIngPresupuestoExt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chIngPresupuestoExt.Name = "chIngPresupuestoExt"
        Me.chIngPresupuestoExt.Size = New System.Drawing.Size(146, 19)
        Me.chIngPresupuestoExt.TabIndex = 0
        Me.chIngPresupuestoExt.Text = "Presupuesto extendido"
        Me.chIngPresupuestoExt.UseVisualStyleBackColor = True
        '
        'chCalculoServiciosMateriales
        '
        Me.chCalculoServiciosMateriales.AutoSize = True
        Me.chCalculoServiciosMateriales.Location = New System.Drawing.Point(47, 33)
        Me.chCalculoServiciosMateriales.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chCalculoServiciosMateriales.Name = "chCalculoServiciosMateriales"
        Me.chCalculoServiciosMateriales.Size = New System.Drawing.Size(175, 19)
        Me.chCalculoServiciosMateriales.TabIndex = 0
        Me.chCalculoServiciosMateriales.Text = "Calculo de serv. y materiales"
        Me.chCalculoServiciosMateriales.UseVisualStyleBackColor = True
        '
        'chFacturaExt
        '
        Me.chFacturaExt.AutoSize = True
        Me.chFacturaExt.Location = New System.Drawing.Point(30, 81)
        Me.chFacturaExt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chFacturaExt.Name = "chFacturaExt"
        Me.chFacturaExt.Size = New System.Drawing.Size(119, 19)
        Me.chFacturaExt.TabIndex = 0
        Me.chFacturaExt.Text = "Factura extendida"
        Me.chFacturaExt.UseVisualStyleBackColor = True
        '
        'tcOpcionesIngresos
        '
        Me.tcOpcionesIngresos.Controls.Add(Me.TabPage1)
        Me.tcOpcionesIngresos.Controls.Add(Me.TabPage2)
        Me.tcOpcionesIngresos.Controls.Add(Me.tpIngresosTpv)
        Me.tcOpcionesIngresos.Location = New System.Drawing.Point(372, 5)
        Me.tcOpcionesIngresos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tcOpcionesIngresos.Name = "tcOpcionesIngresos"
        Me.tcOpcionesIngresos.SelectedIndex = 0
        Me.tcOpcionesIngresos.Size = New System.Drawing.Size(286, 429)
        Me.tcOpcionesIngresos.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.tcModelosImpresiones)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(278, 401)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Modelos"
        '
        'tcModelosImpresiones
        '
        Me.tcModelosImpresiones.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.tcModelosImpresiones.Controls.Add(Me.tpModeloFactura)
        Me.tcModelosImpresiones.Controls.Add(Me.tpModeloAlbaran)
        Me.tcModelosImpresiones.Controls.Add(Me.tpModeloPresupuesto)
        Me.tcModelosImpresiones.Location = New System.Drawing.Point(4, 3)
        Me.tcModelosImpresiones.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tcModelosImpresiones.Multiline = True
        Me.tcModelosImpresiones.Name = "tcModelosImpresiones"
        Me.tcModelosImpresiones.SelectedIndex = 0
        Me.tcModelosImpresiones.Size = New System.Drawing.Size(266, 388)
        Me.tcModelosImpresiones.TabIndex = 21
        Me.tcModelosImpresiones.Visible = False
        '
        'tpModeloFactura
        '
        Me.tpModeloFactura.BackColor = System.Drawing.Color.White
        Me.tpModeloFactura.Controls.Add(Me.pbModeloFactura)
        Me.tpModeloFactura.Controls.Add(Me.txtModeloFactura)
        Me.tpModeloFactura.Location = New System.Drawing.Point(27, 4)
        Me.tpModeloFactura.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModeloFactura.Name = "tpModeloFactura"
        Me.tpModeloFactura.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModeloFactura.Size = New System.Drawing.Size(235, 380)
        Me.tpModeloFactura.TabIndex = 0
        Me.tpModeloFactura.Text = "Modelo Factura"
        '
        'pbModeloFactura
        '
        Me.pbModeloFactura.Location = New System.Drawing.Point(5, 33)
        Me.pbModeloFactura.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pbModeloFactura.Name = "pbModeloFactura"
        Me.pbModeloFactura.Size = New System.Drawing.Size(224, 317)
        Me.pbModeloFactura.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbModeloFactura.TabIndex = 19
        Me.pbModeloFactura.TabStop = False
        '
        'txtModeloFactura
        '
        Me.txtModeloFactura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtModeloFactura.FormattingEnabled = True
        Me.txtModeloFactura.Items.AddRange(New Object() {"Por defecto", "Personalizada 1", "Personalizada 2", "Personalizada 3", "Personalizada 4"})
        Me.txtModeloFactura.Location = New System.Drawing.Point(6, 6)
        Me.txtModeloFactura.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtModeloFactura.Name = "txtModeloFactura"
        Me.txtModeloFactura.Size = New System.Drawing.Size(222, 23)
        Me.txtModeloFactura.TabIndex = 18
        '
        'tpModeloAlbaran
        '
        Me.tpModeloAlbaran.BackColor = System.Drawing.Color.White
        Me.tpModeloAlbaran.Controls.Add(Me.pbModeloAlbaran)
        Me.tpModeloAlbaran.Controls.Add(Me.txtModelAlbaran)
        Me.tpModeloAlbaran.Location = New System.Drawing.Point(27, 4)
        Me.tpModeloAlbaran.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModeloAlbaran.Name = "tpModeloAlbaran"
        Me.tpModeloAlbaran.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModeloAlbaran.Size = New System.Drawing.Size(235, 380)
        Me.tpModeloAlbaran.TabIndex = 1
        Me.tpModeloAlbaran.Text = "Modelo Albaran"
        '
        'pbModeloAlbaran
        '
        Me.pbModeloAlbaran.BackColor = System.Drawing.Color.Transparent
        Me.pbModeloAlbaran.Location = New System.Drawing.Point(5, 33)
        Me.pbModeloAlbaran.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pbModeloAlbaran.Name = "pbModeloAlbaran"
        Me.pbModeloAlbaran.Size = New System.Drawing.Size(224, 317)
        Me.pbModeloAlbaran.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbModeloAlbaran.TabIndex = 21
        Me.pbModeloAlbaran.TabStop = False
        '
        'txtModelAlbaran
        '
        Me.txtModelAlbaran.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtModelAlbaran.FormattingEnabled = True
        Me.txtModelAlbaran.Items.AddRange(New Object() {"Por defecto", "Personalizada 1"})
        Me.txtModelAlbaran.Location = New System.Drawing.Point(5, 2)
        Me.txtModelAlbaran.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtModelAlbaran.Name = "txtModelAlbaran"
        Me.txtModelAlbaran.Size = New System.Drawing.Size(223, 23)
        Me.txtModelAlbaran.TabIndex = 20
        '
        'tpModeloPresupuesto
        '
        Me.tpModeloPresupuesto.Location = New System.Drawing.Point(27, 4)
        Me.tpModeloPresupuesto.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModeloPresupuesto.Name = "tpModeloPresupuesto"
        Me.tpModeloPresupuesto.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModeloPresupuesto.Size = New System.Drawing.Size(235, 380)
        Me.tpModeloPresupuesto.TabIndex = 2
        Me.tpModeloPresupuesto.Text = "Modelo Presupuesto"
        Me.tpModeloPresupuesto.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(278, 401)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "modelo email"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbRutaPieEmail)
        Me.GroupBox2.Controls.Add(Me.lbRutaCabezeraEmail)
        Me.GroupBox2.Controls.Add(Me.Label46)
        Me.GroupBox2.Controls.Add(Me.btnBuscarCabeceraEmail)
        Me.GroupBox2.Controls.Add(Me.Label45)
        Me.GroupBox2.Controls.Add(Me.btnBuscarPieEmail)
        Me.GroupBox2.Controls.Add(Me.Label44)
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Controls.Add(Me.pbCabeceraEmail)
        Me.GroupBox2.Controls.Add(Me.pbPieEmail)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 2)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(248, 392)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        '
        'lbRutaPieEmail
        '
        Me.lbRutaPieEmail.Location = New System.Drawing.Point(18, 332)
        Me.lbRutaPieEmail.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbRutaPieEmail.Name = "lbRutaPieEmail"
        Me.lbRutaPieEmail.Size = New System.Drawing.Size(217, 21)
        Me.lbRutaPieEmail.TabIndex = 30
        Me.lbRutaPieEmail.Visible = False
        '
        'lbRutaCabezeraEmail
        '
        Me.lbRutaCabezeraEmail.Location = New System.Drawing.Point(14, 90)
        Me.lbRutaCabezeraEmail.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbRutaCabezeraEmail.Name = "lbRutaCabezeraEmail"
        Me.lbRutaCabezeraEmail.Size = New System.Drawing.Size(220, 21)
        Me.lbRutaCabezeraEmail.TabIndex = 30
        Me.lbRutaCabezeraEmail.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(21, 180)
        Me.Label46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(187, 15)
        Me.Label46.TabIndex = 2
        Me.Label46.Text = "............................................................"
        '
        'btnBuscarCabeceraEmail
        '
        Me.btnBuscarCabeceraEmail.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCabeceraEmail.Image = Global.ElreLix.My.Resources.Resources.edit_find_51
        Me.btnBuscarCabeceraEmail.Location = New System.Drawing.Point(211, 23)
        Me.btnBuscarCabeceraEmail.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBuscarCabeceraEmail.Name = "btnBuscarCabeceraEmail"
        Me.btnBuscarCabeceraEmail.Size = New System.Drawing.Size(23, 23)
        Me.btnBuscarCabeceraEmail.TabIndex = 28
        Me.btnBuscarCabeceraEmail.UseVisualStyleBackColor = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(18, 165)
        Me.Label45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(195, 15)
        Me.Label45.TabIndex = 2
        Me.Label45.Text = "Mensaje................................................"
        '
        'btnBuscarPieEmail
        '
        Me.btnBuscarPieEmail.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPieEmail.Image = Global.ElreLix.My.Resources.Resources.edit_find_51
        Me.btnBuscarPieEmail.Location = New System.Drawing.Point(212, 353)
        Me.btnBuscarPieEmail.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBuscarPieEmail.Name = "btnBuscarPieEmail"
        Me.btnBuscarPieEmail.Size = New System.Drawing.Size(23, 23)
        Me.btnBuscarPieEmail.TabIndex = 29
        Me.btnBuscarPieEmail.UseVisualStyleBackColor = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(13, 128)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(149, 13)
        Me.Label44.TabIndex = 2
        Me.Label44.Text = "Hola NOMBRE_CLIENTE"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(71, 315)
        Me.Label43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(96, 7)
        Me.Label43.TabIndex = 1
        Me.Label43.Text = "NOMBRE DE LA EMPRESA"
        '
        'pbCabeceraEmail
        '
        Me.pbCabeceraEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pbCabeceraEmail.Location = New System.Drawing.Point(7, 18)
        Me.pbCabeceraEmail.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pbCabeceraEmail.Name = "pbCabeceraEmail"
        Me.pbCabeceraEmail.Size = New System.Drawing.Size(232, 93)
        Me.pbCabeceraEmail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCabeceraEmail.TabIndex = 0
        Me.pbCabeceraEmail.TabStop = False
        '
        'pbPieEmail
        '
        Me.pbPieEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pbPieEmail.Location = New System.Drawing.Point(7, 329)
        Me.pbPieEmail.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pbPieEmail.Name = "pbPieEmail"
        Me.pbPieEmail.Size = New System.Drawing.Size(233, 50)
        Me.pbPieEmail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbPieEmail.TabIndex = 0
        Me.pbPieEmail.TabStop = False
        '
        'tpIngresosTpv
        '
        Me.tpIngresosTpv.BackColor = System.Drawing.Color.White
        Me.tpIngresosTpv.Controls.Add(Me.btnBuscarDato)
        Me.tpIngresosTpv.Controls.Add(Me.txtSecuenciaTpv)
        Me.tpIngresosTpv.Controls.Add(Me.Label50)
        Me.tpIngresosTpv.Controls.Add(Me.Label49)
        Me.tpIngresosTpv.Controls.Add(Me.txtTpvImpresora)
        Me.tpIngresosTpv.Location = New System.Drawing.Point(4, 24)
        Me.tpIngresosTpv.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpIngresosTpv.Name = "tpIngresosTpv"
        Me.tpIngresosTpv.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpIngresosTpv.Size = New System.Drawing.Size(278, 401)
        Me.tpIngresosTpv.TabIndex = 1
        Me.tpIngresosTpv.Text = "Tpv"
        '
        'btnBuscarDato
        '
        Me.btnBuscarDato.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarDato.Image = Global.ElreLix.My.Resources.Resources.edit_find_51
        Me.btnBuscarDato.Location = New System.Drawing.Point(237, 98)
        Me.btnBuscarDato.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBuscarDato.Name = "btnBuscarDato"
        Me.btnBuscarDato.Size = New System.Drawing.Size(23, 23)
        Me.btnBuscarDato.TabIndex = 26
        Me.btnBuscarDato.UseVisualStyleBackColor = False
        '
        'txtSecuenciaTpv
        '
        Me.txtSecuenciaTpv.Location = New System.Drawing.Point(15, 98)
        Me.txtSecuenciaTpv.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtSecuenciaTpv.Name = "txtSecuenciaTpv"
        Me.txtSecuenciaTpv.Size = New System.Drawing.Size(228, 23)
        Me.txtSecuenciaTpv.TabIndex = 2
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(12, 76)
        Me.Label50.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(175, 15)
        Me.Label50.TabIndex = 1
        Me.Label50.Text = "Secuencia cajón portamonedas:"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(12, 13)
        Me.Label49.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(63, 15)
        Me.Label49.TabIndex = 1
        Me.Label49.Text = "Impresora:"
        '
        'txtTpvImpresora
        '
        Me.txtTpvImpresora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTpvImpresora.FormattingEnabled = True
        Me.txtTpvImpresora.Location = New System.Drawing.Point(15, 31)
        Me.txtTpvImpresora.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtTpvImpresora.Name = "txtTpvImpresora"
        Me.txtTpvImpresora.Size = New System.Drawing.Size(244, 23)
        Me.txtTpvImpresora.TabIndex = 0
        '
        'chSincronizarRecibosContabilidad
        '
        Me.chSincronizarRecibosContabilidad.AutoSize = True
        Me.chSincronizarRecibosContabilidad.Location = New System.Drawing.Point(19, 117)
        Me.chSincronizarRecibosContabilidad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chSincronizarRecibosContabilidad.Name = "chSincronizarRecibosContabilidad"
        Me.chSincronizarRecibosContabilidad.Size = New System.Drawing.Size(217, 19)
        Me.chSincronizarRecibosContabilidad.TabIndex = 0
        Me.chSincronizarRecibosContabilidad.Text = "Sincronizar recibos con contabilidad"
        Me.chSincronizarRecibosContabilidad.UseVisualStyleBackColor = True
        '
        'tpModuloHospedaje
        '
        Me.tpModuloHospedaje.BackColor = System.Drawing.Color.White
        Me.tpModuloHospedaje.Controls.Add(Me.Label68)
        Me.tpModuloHospedaje.Controls.Add(Me.udDiasPrechekin)
        Me.tpModuloHospedaje.Controls.Add(Me.btnImportarJalravio)
        Me.tpModuloHospedaje.Controls.Add(Me.GroupBox6)
        Me.tpModuloHospedaje.Controls.Add(Me.txtCodigoArrendador)
        Me.tpModuloHospedaje.Controls.Add(Me.Label58)
        Me.tpModuloHospedaje.Controls.Add(Me.Label47)
        Me.tpModuloHospedaje.Controls.Add(Me.txtCalculoPrecioHpd)
        Me.tpModuloHospedaje.Location = New System.Drawing.Point(4, 24)
        Me.tpModuloHospedaje.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModuloHospedaje.Name = "tpModuloHospedaje"
        Me.tpModuloHospedaje.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModuloHospedaje.Size = New System.Drawing.Size(664, 451)
        Me.tpModuloHospedaje.TabIndex = 2
        Me.tpModuloHospedaje.Text = "Hospedaje"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(66, 115)
        Me.Label68.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(281, 15)
        Me.Label68.TabIndex = 9
        Me.Label68.Text = "Días de antelacion para envio de enlace a prechekin."
        '
        'udDiasPrechekin
        '
        Me.udDiasPrechekin.Location = New System.Drawing.Point(10, 113)
        Me.udDiasPrechekin.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.udDiasPrechekin.Name = "udDiasPrechekin"
        Me.udDiasPrechekin.Size = New System.Drawing.Size(52, 23)
        Me.udDiasPrechekin.TabIndex = 8
        Me.udDiasPrechekin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnImportarJalravio
        '
        Me.btnImportarJalravio.Location = New System.Drawing.Point(425, 415)
        Me.btnImportarJalravio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnImportarJalravio.Name = "btnImportarJalravio"
        Me.btnImportarJalravio.Size = New System.Drawing.Size(231, 27)
        Me.btnImportarJalravio.TabIndex = 7
        Me.btnImportarJalravio.Text = "Importar datos de Jalravio"
        Me.btnImportarJalravio.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnVerConstraseñaServicioHospedaje)
        Me.GroupBox6.Controls.Add(Me.txthpdContareñaServicioWeb)
        Me.GroupBox6.Controls.Add(Me.txthpdUsuarioServicioWeb)
        Me.GroupBox6.Controls.Add(Me.Label65)
        Me.GroupBox6.Controls.Add(Me.Label64)
        Me.GroupBox6.Location = New System.Drawing.Point(348, 3)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Size = New System.Drawing.Size(308, 91)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Comunicaciones por servicios web"
        '
        'btnVerConstraseñaServicioHospedaje
        '
        Me.btnVerConstraseñaServicioHospedaje.Image = Global.ElreLix.My.Resources.Resources.eye
        Me.btnVerConstraseñaServicioHospedaje.Location = New System.Drawing.Point(248, 50)
        Me.btnVerConstraseñaServicioHospedaje.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnVerConstraseñaServicioHospedaje.Name = "btnVerConstraseñaServicioHospedaje"
        Me.btnVerConstraseñaServicioHospedaje.Size = New System.Drawing.Size(29, 27)
        Me.btnVerConstraseñaServicioHospedaje.TabIndex = 7
        Me.btnVerConstraseñaServicioHospedaje.UseVisualStyleBackColor = True
        '
        'txthpdContareñaServicioWeb
        '
        Me.txthpdContareñaServicioWeb.Location = New System.Drawing.Point(106, 52)
        Me.txthpdContareñaServicioWeb.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txthpdContareñaServicioWeb.Name = "txthpdContareñaServicioWeb"
        Me.txthpdContareñaServicioWeb.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txthpdContareñaServicioWeb.Size = New System.Drawing.Size(148, 23)
        Me.txthpdContareñaServicioWeb.TabIndex = 6
        '
        'txthpdUsuarioServicioWeb
        '
        Me.txthpdUsuarioServicioWeb.Location = New System.Drawing.Point(106, 24)
        Me.txthpdUsuarioServicioWeb.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txthpdUsuarioServicioWeb.Name = "txthpdUsuarioServicioWeb"
        Me.txthpdUsuarioServicioWeb.Size = New System.Drawing.Size(171, 23)
        Me.txthpdUsuarioServicioWeb.TabIndex = 6
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(24, 55)
        Me.Label65.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(70, 15)
        Me.Label65.TabIndex = 5
        Me.Label65.Text = "Contraseña:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(46, 29)
        Me.Label64.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(50, 15)
        Me.Label64.TabIndex = 5
        Me.Label64.Text = "Usuario:"
        '
        'txtCodigoArrendador
        '
        Me.txtCodigoArrendador.Location = New System.Drawing.Point(173, 9)
        Me.txtCodigoArrendador.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCodigoArrendador.Name = "txtCodigoArrendador"
        Me.txtCodigoArrendador.Size = New System.Drawing.Size(167, 23)
        Me.txtCodigoArrendador.TabIndex = 4
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(33, 13)
        Me.Label58.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(120, 15)
        Me.Label58.TabIndex = 5
        Me.Label58.Text = "Codigo de la entidad:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.White
        Me.Label47.Location = New System.Drawing.Point(49, 43)
        Me.Label47.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(112, 15)
        Me.Label47.TabIndex = 3
        Me.Label47.Text = "Calcular precios por"
        '
        'txtCalculoPrecioHpd
        '
        Me.txtCalculoPrecioHpd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCalculoPrecioHpd.FormattingEnabled = True
        Me.txtCalculoPrecioHpd.Items.AddRange(New Object() {"Noche", "Huesped"})
        Me.txtCalculoPrecioHpd.Location = New System.Drawing.Point(173, 39)
        Me.txtCalculoPrecioHpd.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCalculoPrecioHpd.Name = "txtCalculoPrecioHpd"
        Me.txtCalculoPrecioHpd.Size = New System.Drawing.Size(167, 23)
        Me.txtCalculoPrecioHpd.TabIndex = 2
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.chCompraActualizarTarifa)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TabPage3.Size = New System.Drawing.Size(664, 451)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = "Compras/gastos"
        '
        'chCompraActualizarTarifa
        '
        Me.chCompraActualizarTarifa.AutoSize = True
        Me.chCompraActualizarTarifa.Location = New System.Drawing.Point(24, 22)
        Me.chCompraActualizarTarifa.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chCompraActualizarTarifa.Name = "chCompraActualizarTarifa"
        Me.chCompraActualizarTarifa.Size = New System.Drawing.Size(181, 19)
        Me.chCompraActualizarTarifa.TabIndex = 0
        Me.chCompraActualizarTarifa.Text = "Actualizar tarifa de productos"
        Me.chCompraActualizarTarifa.UseVisualStyleBackColor = True
        '
        'tpModuloContabilidad
        '
        Me.tpModuloContabilidad.BackColor = System.Drawing.Color.White
        Me.tpModuloContabilidad.Controls.Add(Me.chContabilizaIa)
        Me.tpModuloContabilidad.Controls.Add(Me.chBloquearCotejados)
        Me.tpModuloContabilidad.Controls.Add(Me.cbContabilidadRevisionCuentas)
        Me.tpModuloContabilidad.Location = New System.Drawing.Point(4, 24)
        Me.tpModuloContabilidad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModuloContabilidad.Name = "tpModuloContabilidad"
        Me.tpModuloContabilidad.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModuloContabilidad.Size = New System.Drawing.Size(664, 451)
        Me.tpModuloContabilidad.TabIndex = 4
        Me.tpModuloContabilidad.Text = "Contabilidad"
        '
        'chContabilizaIa
        '
        Me.chContabilizaIa.AutoSize = True
        Me.chContabilizaIa.Checked = True
        Me.chContabilizaIa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chContabilizaIa.Location = New System.Drawing.Point(392, 22)
        Me.chContabilizaIa.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chContabilizaIa.Name = "chContabilizaIa"
        Me.chContabilizaIa.Size = New System.Drawing.Size(238, 19)
        Me.chContabilizaIa.TabIndex = 0
        Me.chContabilizaIa.Text = "Contabilización por inteligencia artificial"
        Me.chContabilizaIa.UseVisualStyleBackColor = True
        Me.chContabilizaIa.Visible = False
        '
        'chBloquearCotejados
        '
        Me.chBloquearCotejados.AutoSize = True
        Me.chBloquearCotejados.Location = New System.Drawing.Point(18, 48)
        Me.chBloquearCotejados.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chBloquearCotejados.Name = "chBloquearCotejados"
        Me.chBloquearCotejados.Size = New System.Drawing.Size(121, 19)
        Me.chBloquearCotejados.TabIndex = 0
        Me.chBloquearCotejados.Text = "Bloquar cotejados"
        Me.chBloquearCotejados.UseVisualStyleBackColor = True
        Me.chBloquearCotejados.Visible = False
        '
        'cbContabilidadRevisionCuentas
        '
        Me.cbContabilidadRevisionCuentas.AutoSize = True
        Me.cbContabilidadRevisionCuentas.Location = New System.Drawing.Point(18, 22)
        Me.cbContabilidadRevisionCuentas.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbContabilidadRevisionCuentas.Name = "cbContabilidadRevisionCuentas"
        Me.cbContabilidadRevisionCuentas.Size = New System.Drawing.Size(130, 19)
        Me.cbContabilidadRevisionCuentas.TabIndex = 0
        Me.cbContabilidadRevisionCuentas.Text = "Revisión de cuentas"
        Me.cbContabilidadRevisionCuentas.UseVisualStyleBackColor = True
        Me.cbContabilidadRevisionCuentas.Visible = False
        '
        'tpModuloProyectos
        '
        Me.tpModuloProyectos.BackColor = System.Drawing.Color.White
        Me.tpModuloProyectos.Controls.Add(Me.Label63)
        Me.tpModuloProyectos.Controls.Add(Me.Label62)
        Me.tpModuloProyectos.Controls.Add(Me.udJornadaLaboral)
        Me.tpModuloProyectos.Controls.Add(Me.Label61)
        Me.tpModuloProyectos.Controls.Add(Me.udDiasTrabajoMes)
        Me.tpModuloProyectos.Location = New System.Drawing.Point(4, 24)
        Me.tpModuloProyectos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModuloProyectos.Name = "tpModuloProyectos"
        Me.tpModuloProyectos.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tpModuloProyectos.Size = New System.Drawing.Size(664, 451)
        Me.tpModuloProyectos.TabIndex = 5
        Me.tpModuloProyectos.Text = "Proyectos"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(170, 66)
        Me.Label63.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(59, 15)
        Me.Label63.TabIndex = 5
        Me.Label63.Text = "Horas/dia"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(16, 66)
        Me.Label62.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(93, 15)
        Me.Label62.TabIndex = 4
        Me.Label62.Text = "Jornada laboral: "
        '
        'udJornadaLaboral
        '
        Me.udJornadaLaboral.Location = New System.Drawing.Point(122, 63)
        Me.udJornadaLaboral.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.udJornadaLaboral.Name = "udJornadaLaboral"
        Me.udJornadaLaboral.Size = New System.Drawing.Size(41, 23)
        Me.udJornadaLaboral.TabIndex = 3
        Me.udJornadaLaboral.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(83, 23)
        Me.Label61.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(170, 15)
        Me.Label61.TabIndex = 1
        Me.Label61.Text = "Dias de trabajo efectivo al mes."
        '
        'udDiasTrabajoMes
        '
        Me.udDiasTrabajoMes.Location = New System.Drawing.Point(20, 21)
        Me.udDiasTrabajoMes.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.udDiasTrabajoMes.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.udDiasTrabajoMes.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udDiasTrabajoMes.Name = "udDiasTrabajoMes"
        Me.udDiasTrabajoMes.Size = New System.Drawing.Size(56, 23)
        Me.udDiasTrabajoMes.TabIndex = 0
        Me.udDiasTrabajoMes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udDiasTrabajoMes.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.chSincronizarNominasContabilidad)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TabPage4.Size = New System.Drawing.Size(664, 451)
        Me.TabPage4.TabIndex = 6
        Me.TabPage4.Text = "R.R.H.H."
        '
        'chSincronizarNominasContabilidad
        '
        Me.chSincronizarNominasContabilidad.AutoSize = True
        Me.chSincronizarNominasContabilidad.Checked = True
        Me.chSincronizarNominasContabilidad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chSincronizarNominasContabilidad.Location = New System.Drawing.Point(7, 7)
        Me.chSincronizarNominasContabilidad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chSincronizarNominasContabilidad.Name = "chSincronizarNominasContabilidad"
        Me.chSincronizarNominasContabilidad.Size = New System.Drawing.Size(225, 19)
        Me.chSincronizarNominasContabilidad.TabIndex = 1
        Me.chSincronizarNominasContabilidad.Text = "Sincronizar nominas con contabilidad"
        Me.chSincronizarNominasContabilidad.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chVehiculosLogistica)
        Me.GroupBox1.Controls.Add(Me.cbIngresos)
        Me.GroupBox1.Controls.Add(Me.cbProyectos)
        Me.GroupBox1.Controls.Add(Me.cbComunicaciones)
        Me.GroupBox1.Controls.Add(Me.cbAcademia)
        Me.GroupBox1.Controls.Add(Me.cbExtintores)
        Me.GroupBox1.Controls.Add(Me.cbObligaciones)
        Me.GroupBox1.Controls.Add(Me.cbRrhh)
        Me.GroupBox1.Controls.Add(Me.chContabilidad)
        Me.GroupBox1.Controls.Add(Me.cbAlmacen)
        Me.GroupBox1.Controls.Add(Me.chHospedaje)
        Me.GroupBox1.Controls.Add(Me.cbGastos)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(233, 483)
        Me.GroupBox1.TabIndex = 17
    End Sub
End Class
