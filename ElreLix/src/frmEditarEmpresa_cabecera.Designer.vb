Partial Class frmEditarEmpresa
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        '
        'GroupBox1
        '
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Modulos activos"
        '
        'chVehiculosLogistica
        '
        Me.chVehiculosLogistica.AutoSize = True
        Me.chVehiculosLogistica.Location = New System.Drawing.Point(7, 52)
        Me.chVehiculosLogistica.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chVehiculosLogistica.Name = "chVehiculosLogistica"
        Me.chVehiculosLogistica.Size = New System.Drawing.Size(128, 19)
        Me.chVehiculosLogistica.TabIndex = 0
        Me.chVehiculosLogistica.Text = "Vehiculos/Logistica"
        Me.chVehiculosLogistica.UseVisualStyleBackColor = True
        Me.chVehiculosLogistica.Visible = False
        '
        'cbIngresos
        '
        Me.cbIngresos.AutoSize = True
        Me.cbIngresos.Location = New System.Drawing.Point(7, 27)
        Me.cbIngresos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbIngresos.Name = "cbIngresos"
        Me.cbIngresos.Size = New System.Drawing.Size(70, 19)
        Me.cbIngresos.TabIndex = 0
        Me.cbIngresos.Text = "Ingresos"
        Me.cbIngresos.UseVisualStyleBackColor = True
        Me.cbIngresos.Visible = False
        '
        'cbProyectos
        '
        Me.cbProyectos.AutoSize = True
        Me.cbProyectos.Location = New System.Drawing.Point(7, 317)
        Me.cbProyectos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbProyectos.Name = "cbProyectos"
        Me.cbProyectos.Size = New System.Drawing.Size(78, 19)
        Me.cbProyectos.TabIndex = 0
        Me.cbProyectos.Text = "Proyectos"
        Me.cbProyectos.UseVisualStyleBackColor = True
        Me.cbProyectos.Visible = False
        '
        'cbComunicaciones
        '
        Me.cbComunicaciones.AutoSize = True
        Me.cbComunicaciones.Location = New System.Drawing.Point(7, 291)
        Me.cbComunicaciones.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbComunicaciones.Name = "cbComunicaciones"
        Me.cbComunicaciones.Size = New System.Drawing.Size(115, 19)
        Me.cbComunicaciones.TabIndex = 0
        Me.cbComunicaciones.Text = "Comunicaciones"
        Me.cbComunicaciones.UseVisualStyleBackColor = True
        Me.cbComunicaciones.Visible = False
        '
        'cbAcademia
        '
        Me.cbAcademia.AutoSize = True
        Me.cbAcademia.Location = New System.Drawing.Point(7, 264)
        Me.cbAcademia.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbAcademia.Name = "cbAcademia"
        Me.cbAcademia.Size = New System.Drawing.Size(79, 19)
        Me.cbAcademia.TabIndex = 0
        Me.cbAcademia.Text = "Academia"
        Me.cbAcademia.UseVisualStyleBackColor = True
        Me.cbAcademia.Visible = False
        '
        'cbExtintores
        '
        Me.cbExtintores.AutoSize = True
        Me.cbExtintores.Location = New System.Drawing.Point(7, 238)
        Me.cbExtintores.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbExtintores.Name = "cbExtintores"
        Me.cbExtintores.Size = New System.Drawing.Size(139, 19)
        Me.cbExtintores.TabIndex = 0
        Me.cbExtintores.Text = "Seguridad y Extinción"
        Me.cbExtintores.UseVisualStyleBackColor = True
        Me.cbExtintores.Visible = False
        '
        'cbObligaciones
        '
        Me.cbObligaciones.AutoSize = True
        Me.cbObligaciones.Location = New System.Drawing.Point(7, 211)
        Me.cbObligaciones.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbObligaciones.Name = "cbObligaciones"
        Me.cbObligaciones.Size = New System.Drawing.Size(144, 19)
        Me.cbObligaciones.TabIndex = 0
        Me.cbObligaciones.Text = "Obligaciones formales"
        Me.cbObligaciones.UseVisualStyleBackColor = True
        Me.cbObligaciones.Visible = False
        '
        'cbRrhh
        '
        Me.cbRrhh.AutoSize = True
        Me.cbRrhh.Location = New System.Drawing.Point(7, 158)
        Me.cbRrhh.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbRrhh.Name = "cbRrhh"
        Me.cbRrhh.Size = New System.Drawing.Size(70, 19)
        Me.cbRrhh.TabIndex = 0
        Me.cbRrhh.Text = "R.R.H.H."
        Me.cbRrhh.UseVisualStyleBackColor = True
        Me.cbRrhh.Visible = False
        '
        'chContabilidad
        '
        Me.chContabilidad.AutoSize = True
        Me.chContabilidad.Location = New System.Drawing.Point(7, 185)
        Me.chContabilidad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chContabilidad.Name = "chContabilidad"
        Me.chContabilidad.Size = New System.Drawing.Size(94, 19)
        Me.chContabilidad.TabIndex = 0
        Me.chContabilidad.Text = "Contabilidad"
        Me.chContabilidad.UseVisualStyleBackColor = True
        Me.chContabilidad.Visible = False
        '
        'cbAlmacen
        '
        Me.cbAlmacen.AutoSize = True
        Me.cbAlmacen.Location = New System.Drawing.Point(7, 132)
        Me.cbAlmacen.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbAlmacen.Name = "cbAlmacen"
        Me.cbAlmacen.Size = New System.Drawing.Size(73, 19)
        Me.cbAlmacen.TabIndex = 0
        Me.cbAlmacen.Text = "Almacen"
        Me.cbAlmacen.UseVisualStyleBackColor = True
        Me.cbAlmacen.Visible = False
        '
        'chHospedaje
        '
        Me.chHospedaje.AutoSize = True
        Me.chHospedaje.Location = New System.Drawing.Point(7, 78)
        Me.chHospedaje.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chHospedaje.Name = "chHospedaje"
        Me.chHospedaje.Size = New System.Drawing.Size(82, 19)
        Me.chHospedaje.TabIndex = 0
        Me.chHospedaje.Text = "Hospedaje"
        Me.chHospedaje.UseVisualStyleBackColor = True
        Me.chHospedaje.Visible = False
        '
        'cbGastos
        '
        Me.cbGastos.AutoSize = True
        Me.cbGastos.Location = New System.Drawing.Point(7, 105)
        Me.cbGastos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbGastos.Name = "cbGastos"
        Me.cbGastos.Size = New System.Drawing.Size(61, 19)
        Me.cbGastos.TabIndex = 0
        Me.cbGastos.Text = "Gastos"
        Me.cbGastos.UseVisualStyleBackColor = True
        Me.cbGastos.Visible = False
        '
        'chInactiva
        '
        Me.chInactiva.AutoSize = True
        Me.chInactiva.BackColor = System.Drawing.Color.Navy
        Me.chInactiva.ForeColor = System.Drawing.Color.White
        Me.chInactiva.Location = New System.Drawing.Point(866, 37)
        Me.chInactiva.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chInactiva.Name = "chInactiva"
        Me.chInactiva.Size = New System.Drawing.Size(67, 19)
        Me.chInactiva.TabIndex = 53
        Me.chInactiva.Text = "Inactiva"
        Me.chInactiva.UseVisualStyleBackColor = False
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Navy
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.White
        Me.Label42.Location = New System.Drawing.Point(6, 37)
        Me.Label42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(938, 21)
        Me.Label42.TabIndex = 61
        Me.Label42.Text = "Empresa"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnContratoTraspaso, Me.btnMod036, Me.btnConsultaAeat})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(947, 25)
        Me.ToolStrip1.TabIndex = 62
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnContratoTraspaso
        '
        Me.btnContratoTraspaso.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnContratoTraspaso.Image = My.Resources.Resources.document_sign
        Me.btnContratoTraspaso.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnContratoTraspaso.Name = "btnContratoTraspaso"
        Me.btnContratoTraspaso.Size = New System.Drawing.Size(23, 22)
        Me.btnContratoTraspaso.Text = "Contrado de traspaso"
        Me.btnContratoTraspaso.Visible = False
        '
        'btnMod036
        '
        Me.btnMod036.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMod036.Image = My.Resources.Resources.aeat_16
        Me.btnMod036.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMod036.Name = "btnMod036"
        Me.btnMod036.Size = New System.Drawing.Size(23, 22)
        Me.btnMod036.Text = "Alta censal (Mod.036)"
        Me.btnMod036.Visible = False
        '
        'btnConsultaAeat
        '
        Me.btnConsultaAeat.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnConsultaAeat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConsultaAeat.Image = My.Resources.Resources.consultaAeat_24
        Me.btnConsultaAeat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConsultaAeat.Name = "btnConsultaAeat"
        Me.btnConsultaAeat.Size = New System.Drawing.Size(23, 22)
        Me.btnConsultaAeat.Text = "Consulta declaraciones AEAT"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(912, 699)
        Me.btnAceptar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(31, 31)
        Me.btnAceptar.TabIndex = 57
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'ofdCertificadoElectronico
        '
        Me.ofdCertificadoElectronico.Filter = "Certificado electrónico (*.p12)|*.p12"
        Me.ofdCertificadoElectronico.Title = "Seleccionar el certificado electronico de la empresa"
        '
        'frmEditarEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(947, 733)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.chInactiva)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.tcConfiguracion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmEditarEmpresa"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.tcConfiguracion.ResumeLayout(False)
        Me.tpIdentificacion.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.pnLicencia.ResumeLayout(False)
        Me.pnLicencia.PerformLayout()
        Me.gbIdentificacion2.ResumeLayout(False)
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.pnBancos.ResumeLayout(False)
        Me.pnBancos.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.pnRegistro.ResumeLayout(False)
        Me.pnRegistro.PerformLayout()
        Me.gbIdentificacion3.ResumeLayout(False)
        Me.gbIdentificacion3.PerformLayout()
        Me.gbIdentificacion1.ResumeLayout(False)
        Me.gbIdentificacion1.PerformLayout()
        Me.tpDatosFiscales.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tpActividades.ResumeLayout(False)
        Me.tpOblicaciones.ResumeLayout(False)
        Me.gbOblicacionesContacto.ResumeLayout(False)
        Me.gbOblicacionesContacto.PerformLayout()
        Me.gbObligaciones3.ResumeLayout(False)
        Me.gbObligaciones3.PerformLayout()
        Me.gbObligaciones2.ResumeLayout(False)
        Me.gbObligaciones2.PerformLayout()
        Me.gbObligaciones1.ResumeLayout(False)
        Me.gbObligaciones1.PerformLayout()
        Me.tpLocales.ResumeLayout(False)
        Me.tpRepresentantes.ResumeLayout(False)
        Me.tpConfiguracion.ResumeLayout(False)
        Me.tcModulos.ResumeLayout(False)
        Me.tbConfiguracionGeneral.ResumeLayout(False)
        Me.tbConfiguracionGeneral.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.gbConfiguracion1.ResumeLayout(False)
        Me.gbConfiguracion1.PerformLayout()
        Me.tpModuloIngresos.ResumeLayout(False)
        Me.tpModuloIngresos.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.tcOpcionesIngresos.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.tcModelosImpresiones.ResumeLayout(False)
        Me.tpModeloFactura.ResumeLayout(False)
        CType(Me.pbModeloFactura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpModeloAlbaran.ResumeLayout(False)
        CType(Me.pbModeloAlbaran, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pbCabeceraEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPieEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpIngresosTpv.ResumeLayout(False)
        Me.tpIngresosTpv.PerformLayout()
        Me.tpModuloHospedaje.ResumeLayout(False)
        Me.tpModuloHospedaje.PerformLayout()
        CType(Me.udDiasPrechekin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.tpModuloContabilidad.ResumeLayout(False)
        Me.tpModuloContabilidad.PerformLayout()
        Me.tpModuloProyectos.ResumeLayout(False)
        Me.tpModuloProyectos.PerformLayout()
        CType(Me.udJornadaLaboral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDiasTrabajoMes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
