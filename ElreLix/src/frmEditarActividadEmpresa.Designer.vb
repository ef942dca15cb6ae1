<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarActividadEmpresa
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
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtEpigrafe = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtActividad = New System.Windows.Forms.TextBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.udDigitosAbono = New System.Windows.Forms.NumericUpDown()
        Me.udDigitosProforma = New System.Windows.Forms.NumericUpDown()
        Me.udDigitosFactura = New System.Windows.Forms.NumericUpDown()
        Me.udDigitosAlbaran = New System.Windows.Forms.NumericUpDown()
        Me.udDigitosPresupuesto = New System.Windows.Forms.NumericUpDown()
        Me.txtSerieAlbaran = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSeriePresupuesto = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSerieAbonos = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSerieProforma = New System.Windows.Forms.TextBox()
        Me.txtSerieFact = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCuentaGastos = New System.Windows.Forms.TextBox()
        Me.txtCuentaIngresos = New System.Windows.Forms.TextBox()
        Me.txtClave = New System.Windows.Forms.NumericUpDown()
        Me.chActividadPrincipal = New System.Windows.Forms.CheckBox()
        Me.lbAccion = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtRegimen = New System.Windows.Forms.ComboBox()
        Me.txtTipoIva = New System.Windows.Forms.ComboBox()
        Me.txtFechaBaja = New System.Windows.Forms.TextBox()
        Me.txtFechaAlta = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCnae = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.gbIdentificacion2 = New System.Windows.Forms.GroupBox()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.lbRutaLogo = New System.Windows.Forms.Label()
        Me.btnBuscarLogo = New System.Windows.Forms.Button()
        Me.btnEliminarLogo = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.ofdBuscarLogo = New System.Windows.Forms.OpenFileDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.txtTipo = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.gb1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.udDigitosAbono, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDigitosProforma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDigitosFactura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDigitosAlbaran, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDigitosPresupuesto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtClave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbIdentificacion2.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBuscar
        '
        Me.btnBuscar.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscar.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscar.Location = New System.Drawing.Point(469, 34)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscar.TabIndex = 30
        Me.btnBuscar.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "Epigrafe:"
        '
        'txtEpigrafe
        '
        Me.txtEpigrafe.Location = New System.Drawing.Point(12, 34)
        Me.txtEpigrafe.Name = "txtEpigrafe"
        Me.txtEpigrafe.Size = New System.Drawing.Size(52, 20)
        Me.txtEpigrafe.TabIndex = 26
        Me.txtEpigrafe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(163, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Actividad"
        '
        'txtActividad
        '
        Me.txtActividad.Location = New System.Drawing.Point(166, 34)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(305, 20)
        Me.txtActividad.TabIndex = 27
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtTipo)
        Me.gb1.Controls.Add(Me.GroupBox3)
        Me.gb1.Controls.Add(Me.GroupBox2)
        Me.gb1.Controls.Add(Me.txtClave)
        Me.gb1.Controls.Add(Me.chActividadPrincipal)
        Me.gb1.Controls.Add(Me.lbAccion)
        Me.gb1.Controls.Add(Me.Label6)
        Me.gb1.Controls.Add(Me.Label26)
        Me.gb1.Controls.Add(Me.txtRegimen)
        Me.gb1.Controls.Add(Me.txtTipoIva)
        Me.gb1.Controls.Add(Me.txtFechaBaja)
        Me.gb1.Controls.Add(Me.txtFechaAlta)
        Me.gb1.Controls.Add(Me.Label4)
        Me.gb1.Controls.Add(Me.txtCnae)
        Me.gb1.Controls.Add(Me.txtEpigrafe)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Controls.Add(Me.btnBuscar)
        Me.gb1.Controls.Add(Me.Label16)
        Me.gb1.Controls.Add(Me.Label5)
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label9)
        Me.gb1.Controls.Add(Me.Label14)
        Me.gb1.Controls.Add(Me.Label2)
        Me.gb1.Location = New System.Drawing.Point(7, 2)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(834, 295)
        Me.gb1.TabIndex = 31
        Me.gb1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.udDigitosAbono)
        Me.GroupBox3.Controls.Add(Me.udDigitosProforma)
        Me.GroupBox3.Controls.Add(Me.udDigitosFactura)
        Me.GroupBox3.Controls.Add(Me.udDigitosAlbaran)
        Me.GroupBox3.Controls.Add(Me.udDigitosPresupuesto)
        Me.GroupBox3.Controls.Add(Me.txtSerieAlbaran)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txtSeriePresupuesto)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txtSerieAbonos)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtSerieProforma)
        Me.GroupBox3.Controls.Add(Me.txtSerieFact)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 106)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(263, 178)
        Me.GroupBox3.TabIndex = 59
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Numeracion de documentos"
        '
        'udDigitosAbono
        '
        Me.udDigitosAbono.Location = New System.Drawing.Point(220, 125)
        Me.udDigitosAbono.Name = "udDigitosAbono"
        Me.udDigitosAbono.Size = New System.Drawing.Size(37, 20)
        Me.udDigitosAbono.TabIndex = 34
        Me.udDigitosAbono.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'udDigitosProforma
        '
        Me.udDigitosProforma.Location = New System.Drawing.Point(220, 73)
        Me.udDigitosProforma.Name = "udDigitosProforma"
        Me.udDigitosProforma.Size = New System.Drawing.Size(37, 20)
        Me.udDigitosProforma.TabIndex = 34
        Me.udDigitosProforma.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'udDigitosFactura
        '
        Me.udDigitosFactura.Location = New System.Drawing.Point(220, 99)
        Me.udDigitosFactura.Name = "udDigitosFactura"
        Me.udDigitosFactura.Size = New System.Drawing.Size(37, 20)
        Me.udDigitosFactura.TabIndex = 34
        Me.udDigitosFactura.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'udDigitosAlbaran
        '
        Me.udDigitosAlbaran.Location = New System.Drawing.Point(220, 47)
        Me.udDigitosAlbaran.Name = "udDigitosAlbaran"
        Me.udDigitosAlbaran.Size = New System.Drawing.Size(37, 20)
        Me.udDigitosAlbaran.TabIndex = 34
        Me.udDigitosAlbaran.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'udDigitosPresupuesto
        '
        Me.udDigitosPresupuesto.Location = New System.Drawing.Point(220, 21)
        Me.udDigitosPresupuesto.Name = "udDigitosPresupuesto"
        Me.udDigitosPresupuesto.Size = New System.Drawing.Size(37, 20)
        Me.udDigitosPresupuesto.TabIndex = 34
        Me.udDigitosPresupuesto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerieAlbaran
        '
        Me.txtSerieAlbaran.Location = New System.Drawing.Point(154, 46)
        Me.txtSerieAlbaran.Name = "txtSerieAlbaran"
        Me.txtSerieAlbaran.Size = New System.Drawing.Size(60, 20)
        Me.txtSerieAlbaran.TabIndex = 26
        Me.txtSerieAlbaran.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(222, 165)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 12)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Num: _"
        '
        'txtSeriePresupuesto
        '
        Me.txtSeriePresupuesto.Location = New System.Drawing.Point(154, 20)
        Me.txtSeriePresupuesto.Name = "txtSeriePresupuesto"
        Me.txtSeriePresupuesto.Size = New System.Drawing.Size(60, 20)
        Me.txtSeriePresupuesto.TabIndex = 26
        Me.txtSeriePresupuesto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(37, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(113, 13)
        Me.Label13.TabIndex = 29
        Me.Label13.Text = "Serie Albaran/ Digitos:"
        '
        'txtSerieAbonos
        '
        Me.txtSerieAbonos.Location = New System.Drawing.Point(154, 124)
        Me.txtSerieAbonos.Name = "txtSerieAbonos"
        Me.txtSerieAbonos.Size = New System.Drawing.Size(60, 20)
        Me.txtSerieAbonos.TabIndex = 26
        Me.txtSerieAbonos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 127)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(138, 13)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Serie/fact. abonos/ Digitos:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(136, 13)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "Serie Presupuesto/ Digitos:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 75)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(144, 13)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "Serie/fact. proforma/ Digitos:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(38, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Serie/factura/ Digitos:"
        '
        'txtSerieProforma
        '
        Me.txtSerieProforma.Location = New System.Drawing.Point(154, 72)
        Me.txtSerieProforma.Name = "txtSerieProforma"
        Me.txtSerieProforma.Size = New System.Drawing.Size(60, 20)
        Me.txtSerieProforma.TabIndex = 26
        Me.txtSerieProforma.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSerieFact
        '
        Me.txtSerieFact.Location = New System.Drawing.Point(154, 98)
        Me.txtSerieFact.Name = "txtSerieFact"
        Me.txtSerieFact.Size = New System.Drawing.Size(60, 20)
        Me.txtSerieFact.TabIndex = 26
        Me.txtSerieFact.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtCuentaGastos)
        Me.GroupBox2.Controls.Add(Me.txtCuentaIngresos)
        Me.GroupBox2.Location = New System.Drawing.Point(281, 201)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(260, 82)
        Me.GroupBox2.TabIndex = 57
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Parametros"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(23, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Cuenta contable gastos:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(25, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Cuenta contable ingresos:"
        '
        'txtCuentaGastos
        '
        Me.txtCuentaGastos.Location = New System.Drawing.Point(169, 51)
        Me.txtCuentaGastos.Name = "txtCuentaGastos"
        Me.txtCuentaGastos.Size = New System.Drawing.Size(57, 20)
        Me.txtCuentaGastos.TabIndex = 26
        Me.txtCuentaGastos.Text = "600"
        Me.txtCuentaGastos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCuentaIngresos
        '
        Me.txtCuentaIngresos.Location = New System.Drawing.Point(169, 25)
        Me.txtCuentaIngresos.Name = "txtCuentaIngresos"
        Me.txtCuentaIngresos.Size = New System.Drawing.Size(57, 20)
        Me.txtCuentaIngresos.TabIndex = 26
        Me.txtCuentaIngresos.Text = "700"
        Me.txtCuentaIngresos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClave
        '
        Me.txtClave.Location = New System.Drawing.Point(70, 34)
        Me.txtClave.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Size = New System.Drawing.Size(34, 20)
        Me.txtClave.TabIndex = 34
        Me.txtClave.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtClave.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chActividadPrincipal
        '
        Me.chActividadPrincipal.AutoSize = True
        Me.chActividadPrincipal.Location = New System.Drawing.Point(716, 10)
        Me.chActividadPrincipal.Name = "chActividadPrincipal"
        Me.chActividadPrincipal.Size = New System.Drawing.Size(112, 17)
        Me.chActividadPrincipal.TabIndex = 33
        Me.chActividadPrincipal.Text = "Actividad principal"
        Me.chActividadPrincipal.UseVisualStyleBackColor = True
        '
        'lbAccion
        '
        Me.lbAccion.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbAccion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAccion.Location = New System.Drawing.Point(170, 3)
        Me.lbAccion.Name = "lbAccion"
        Me.lbAccion.Size = New System.Drawing.Size(130, 13)
        Me.lbAccion.TabIndex = 32
        Me.lbAccion.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(142, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Regimen tributario:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(9, 63)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(51, 13)
        Me.Label26.TabIndex = 32
        Me.Label26.Text = "Tipo IVA:"
        '
        'txtRegimen
        '
        Me.txtRegimen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRegimen.Items.AddRange(New Object() {"GENERAL", "RECARGO DE EQUIVALENCIA", "BIENES USADOS", "AGRICULTURA, GANADERIA Y PESCA"})
        Me.txtRegimen.Location = New System.Drawing.Point(145, 79)
        Me.txtRegimen.Name = "txtRegimen"
        Me.txtRegimen.Size = New System.Drawing.Size(394, 21)
        Me.txtRegimen.TabIndex = 31
        '
        'txtTipoIva
        '
        Me.txtTipoIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva.Items.AddRange(New Object() {"GENERAL", "REDUCIDO", "SUPERREDUCIDO", "EXENTO", "ENERGIA"})
        Me.txtTipoIva.Location = New System.Drawing.Point(12, 79)
        Me.txtTipoIva.Name = "txtTipoIva"
        Me.txtTipoIva.Size = New System.Drawing.Size(127, 21)
        Me.txtTipoIva.TabIndex = 31
        '
        'txtFechaBaja
        '
        Me.txtFechaBaja.Location = New System.Drawing.Point(453, 125)
        Me.txtFechaBaja.Name = "txtFechaBaja"
        Me.txtFechaBaja.Size = New System.Drawing.Size(74, 20)
        Me.txtFechaBaja.TabIndex = 26
        '
        'txtFechaAlta
        '
        Me.txtFechaAlta.Location = New System.Drawing.Point(373, 125)
        Me.txtFechaAlta.Name = "txtFechaAlta"
        Me.txtFechaAlta.Size = New System.Drawing.Size(74, 20)
        Me.txtFechaAlta.TabIndex = 26
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(450, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Fecha baja"
        '
        'txtCnae
        '
        Me.txtCnae.Location = New System.Drawing.Point(495, 33)
        Me.txtCnae.Name = "txtCnae"
        Me.txtCnae.Size = New System.Drawing.Size(45, 20)
        Me.txtCnae.TabIndex = 26
        Me.txtCnae.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(373, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Fecha alta"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(67, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Clave:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(495, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "CNAE"
        '
        'gbIdentificacion2
        '
        Me.gbIdentificacion2.Controls.Add(Me.pbLogo)
        Me.gbIdentificacion2.Controls.Add(Me.lbRutaLogo)
        Me.gbIdentificacion2.Controls.Add(Me.btnBuscarLogo)
        Me.gbIdentificacion2.Controls.Add(Me.btnEliminarLogo)
        Me.gbIdentificacion2.Location = New System.Drawing.Point(552, 30)
        Me.gbIdentificacion2.Name = "gbIdentificacion2"
        Me.gbIdentificacion2.Size = New System.Drawing.Size(281, 255)
        Me.gbIdentificacion2.TabIndex = 56
        Me.gbIdentificacion2.TabStop = False
        Me.gbIdentificacion2.Text = "Logotipo"
        '
        'pbLogo
        '
        Me.pbLogo.Location = New System.Drawing.Point(12, 72)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(252, 93)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLogo.TabIndex = 29
        Me.pbLogo.TabStop = False
        '
        'lbRutaLogo
        '
        Me.lbRutaLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRutaLogo.Location = New System.Drawing.Point(6, 191)
        Me.lbRutaLogo.Name = "lbRutaLogo"
        Me.lbRutaLogo.Size = New System.Drawing.Size(176, 13)
        Me.lbRutaLogo.TabIndex = 28
        Me.lbRutaLogo.Visible = False
        '
        'btnBuscarLogo
        '
        Me.btnBuscarLogo.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarLogo.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarLogo.Location = New System.Drawing.Point(244, 226)
        Me.btnBuscarLogo.Name = "btnBuscarLogo"
        Me.btnBuscarLogo.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarLogo.TabIndex = 27
        Me.btnBuscarLogo.UseVisualStyleBackColor = False
        '
        'btnEliminarLogo
        '
        Me.btnEliminarLogo.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarLogo.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarLogo.Location = New System.Drawing.Point(225, 226)
        Me.btnEliminarLogo.Name = "btnEliminarLogo"
        Me.btnEliminarLogo.Size = New System.Drawing.Size(20, 20)
        Me.btnEliminarLogo.TabIndex = 26
        Me.btnEliminarLogo.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarPartida.Location = New System.Drawing.Point(814, 283)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptarPartida.TabIndex = 32
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'ofdBuscarLogo
        '
        Me.ofdBuscarLogo.FileName = "OpenFileDialog1"
        '
        'txtTipo
        '
        Me.txtTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo.FormattingEnabled = True
        Me.txtTipo.Items.AddRange(New Object() {"A01", "A02", "A03", "A04", "A05"})
        Me.txtTipo.Location = New System.Drawing.Point(110, 33)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(50, 21)
        Me.txtTipo.TabIndex = 60
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(110, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 13)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "Tipo:"
        '
        'frmEditarActividadEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(847, 311)
        Me.Controls.Add(Me.btnAceptarPartida)
        Me.Controls.Add(Me.gbIdentificacion2)
        Me.Controls.Add(Me.gb1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarActividadEmpresa"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Actividad"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.udDigitosAbono, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDigitosProforma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDigitosFactura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDigitosAlbaran, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDigitosPresupuesto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtClave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbIdentificacion2.ResumeLayout(False)
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnBuscar As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents txtEpigrafe As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtActividad As TextBox
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents Label26 As Label
    Friend WithEvents txtTipoIva As ComboBox
    Friend WithEvents btnAceptarPartida As Button
    Friend WithEvents lbAccion As Label
    Friend WithEvents txtSerieFact As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chActividadPrincipal As CheckBox
    Friend WithEvents txtFechaBaja As TextBox
    Friend WithEvents txtFechaAlta As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtClave As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents gbIdentificacion2 As GroupBox
    Friend WithEvents pbLogo As PictureBox
    Friend WithEvents lbRutaLogo As Label
    Friend WithEvents btnBuscarLogo As Button
    Friend WithEvents btnEliminarLogo As Button
    Friend WithEvents ofdBuscarLogo As OpenFileDialog
    Friend WithEvents Label6 As Label
    Friend WithEvents txtRegimen As ComboBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label7 As Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label8 As Label
    Friend WithEvents txtCuentaGastos As TextBox
    Friend WithEvents txtCuentaIngresos As TextBox
    Friend WithEvents txtCnae As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtSerieAbonos As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSerieAlbaran As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtSeriePresupuesto As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents udDigitosPresupuesto As NumericUpDown
    Friend WithEvents udDigitosAbono As NumericUpDown
    Friend WithEvents udDigitosFactura As NumericUpDown
    Friend WithEvents udDigitosAlbaran As NumericUpDown
    Friend WithEvents udDigitosProforma As NumericUpDown
    Friend WithEvents Label15 As Label
    Friend WithEvents txtSerieProforma As TextBox
    Friend WithEvents txtTipo As ComboBox
    Friend WithEvents Label16 As Label
End Class
