Partial Class frmAsientoImpuestos
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbTiempoBusqueda = New System.Windows.Forms.Label()
        Me.lbsujerenciaSubcuenta = New System.Windows.Forms.Label()
        Me.btnBuscarSubcuenta = New System.Windows.Forms.Button()
        Me.lbConceptoCuenta = New System.Windows.Forms.Label()
        Me.lbIdSujeto = New System.Windows.Forms.Label()
        Me.lbIdSubcuenta = New System.Windows.Forms.Label()
        Me.txtConceptoSubcuenta = New System.Windows.Forms.TextBox()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSubcuenta = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbidAsiento = New System.Windows.Forms.Label()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.tmBusquedaConceptoSubcuenta = New System.Windows.Forms.Timer(Me.components)
        Me.txtCuotaIva3 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe3 = New System.Windows.Forms.TextBox()
        Me.txtBase4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet3 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe2 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe3 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet4 = New System.Windows.Forms.TextBox()
        Me.txtBase3 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet1 = New System.Windows.Forms.TextBox()
        Me.txtModelos1 = New System.Windows.Forms.TextBox()
        Me.cmsModelosAfectados = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmBorrar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm347 = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtModelosTotal = New System.Windows.Forms.TextBox()
        Me.txtModelos3 = New System.Windows.Forms.TextBox()
        Me.txtModelos2 = New System.Windows.Forms.TextBox()
        Me.txtModelos4 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe1 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBase2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTipoRe1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBase1 = New System.Windows.Forms.TextBox()
        Me.txtConceptoCuentaContrapartida1 = New System.Windows.Forms.TextBox()
        Me.txtConceptoCuentaContrapartida2 = New System.Windows.Forms.TextBox()
        Me.txtConceptoCuentaContrapartida3 = New System.Windows.Forms.TextBox()
        Me.txtConceptoCuentaContrapartida4 = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtSubcuentaContrapartida1 = New System.Windows.Forms.TextBox()
        Me.txtSubcuentaContrapartida2 = New System.Windows.Forms.TextBox()
        Me.txtSubcuentaContrapartida3 = New System.Windows.Forms.TextBox()
        Me.txtSubcuentaContrapartida4 = New System.Windows.Forms.TextBox()
        Me.lbIdSubcuentaContrapartida1 = New System.Windows.Forms.Label()
        Me.lbIdSubcuentaContrapartida2 = New System.Windows.Forms.Label()
        Me.lbIdSubcuentaContrapartida3 = New System.Windows.Forms.Label()
        Me.lbIdSubcuentaContrapartida4 = New System.Windows.Forms.Label()
        Me.txtTipoIva1 = New System.Windows.Forms.ComboBox()
        Me.gbCalculo = New System.Windows.Forms.GroupBox()
        Me.btnConfigurarImportacion = New System.Windows.Forms.Button()
        Me.pnImportacion = New System.Windows.Forms.Panel()
        Me.lbControlImportacion = New System.Windows.Forms.Label()
        Me.btnSaltarImportacion = New System.Windows.Forms.Button()
        Me.btnPararImportacion = New System.Windows.Forms.Button()
        Me.btnPausarImportacion = New System.Windows.Forms.Button()
        Me.btnContinuarImportacion = New System.Windows.Forms.Button()
        Me.pbTiempoImportacion = New System.Windows.Forms.ProgressBar()
        Me.txtTipoRet4 = New System.Windows.Forms.ComboBox()
        Me.txtTipoRet3 = New System.Windows.Forms.ComboBox()
        Me.txtTipoRet2 = New System.Windows.Forms.ComboBox()
        Me.txtTipoRet1 = New System.Windows.Forms.ComboBox()
        Me.txtTipoIva4 = New System.Windows.Forms.ComboBox()
        Me.txtTipoIva3 = New System.Windows.Forms.ComboBox()
        Me.txtTipoIva2 = New System.Windows.Forms.ComboBox()
        Me.txtTipoOperacion4 = New System.Windows.Forms.ComboBox()
        Me.txtTipoOperacion3 = New System.Windows.Forms.ComboBox()
        Me.txtTipoOperacion2 = New System.Windows.Forms.ComboBox()
        Me.txtTipoOperacion1 = New System.Windows.Forms.ComboBox()
        Me.lbIdBienInversion4 = New System.Windows.Forms.Label()
        Me.lbIdBienInversion3 = New System.Windows.Forms.Label()
        Me.lbIdBienInversion2 = New System.Windows.Forms.Label()
        Me.lbIdBienInversion1 = New System.Windows.Forms.Label()
        Me.btnBuscarContrapartida4 = New System.Windows.Forms.Button()
        Me.btnBuscarContrapartida3 = New System.Windows.Forms.Button()
        Me.btnBuscarContrapartida2 = New System.Windows.Forms.Button()
        Me.btnBuscarContrapartida1 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.bwImportacion = New System.ComponentModel.BackgroundWorker()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.lbUsuario = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.cmsModelosAfectados.SuspendLayout()
        Me.gbCalculo.SuspendLayout()
        Me.pnImportacion.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbTiempoBusqueda)
        Me.GroupBox1.Controls.Add(Me.lbsujerenciaSubcuenta)
        Me.GroupBox1.Controls.Add(Me.btnBuscarSubcuenta)
        Me.GroupBox1.Controls.Add(Me.lbConceptoCuenta)
        Me.GroupBox1.Controls.Add(Me.lbIdSujeto)
        Me.GroupBox1.Controls.Add(Me.lbIdSubcuenta)
        Me.GroupBox1.Controls.Add(Me.txtConceptoSubcuenta)
        Me.GroupBox1.Controls.Add(Me.lbConcepto)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtSubcuenta)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(832, 72)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lbTiempoBusqueda
        '
        Me.lbTiempoBusqueda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusqueda.Location = New System.Drawing.Point(819, 44)
        Me.lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        Me.lbTiempoBusqueda.Size = New System.Drawing.Size(12, 17)
        Me.lbTiempoBusqueda.TabIndex = 95
        Me.lbTiempoBusqueda.Text = "0"
        Me.lbTiempoBusqueda.Visible = False
        '
        'lbsujerenciaSubcuenta
        '
        Me.lbsujerenciaSubcuenta.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbsujerenciaSubcuenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbsujerenciaSubcuenta.Location = New System.Drawing.Point(74, 62)
        Me.lbsujerenciaSubcuenta.Name = "lbsujerenciaSubcuenta"
        Me.lbsujerenciaSubcuenta.Size = New System.Drawing.Size(752, 11)
        Me.lbsujerenciaSubcuenta.TabIndex = 71
        Me.lbsujerenciaSubcuenta.Visible = False
        '
        'btnBuscarSubcuenta
        '
        Me.btnBuscarSubcuenta.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarSubcuenta.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarSubcuenta.Location = New System.Drawing.Point(160, 17)
        Me.btnBuscarSubcuenta.Name = "btnBuscarSubcuenta"
        Me.btnBuscarSubcuenta.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarSubcuenta.TabIndex = 34
        Me.btnBuscarSubcuenta.UseVisualStyleBackColor = False
        '
        'lbConceptoCuenta
        '
        Me.lbConceptoCuenta.AutoSize = True
        Me.lbConceptoCuenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbConceptoCuenta.Location = New System.Drawing.Point(186, 22)
        Me.lbConceptoCuenta.Name = "lbConceptoCuenta"
        Me.lbConceptoCuenta.Size = New System.Drawing.Size(0, 13)
        Me.lbConceptoCuenta.TabIndex = 33
        '
        'lbIdSujeto
        '
        Me.lbIdSujeto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSujeto.Location = New System.Drawing.Point(464, 14)
        Me.lbIdSujeto.Name = "lbIdSujeto"
        Me.lbIdSujeto.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSujeto.TabIndex = 32
        Me.lbIdSujeto.Visible = False
        '
        'lbIdSubcuenta
        '
        Me.lbIdSubcuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuenta.Location = New System.Drawing.Point(428, 14)
        Me.lbIdSubcuenta.Name = "lbIdSubcuenta"
        Me.lbIdSubcuenta.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuenta.TabIndex = 32
        Me.lbIdSubcuenta.Visible = False
        '
        'txtConceptoSubcuenta
        '
        Me.txtConceptoSubcuenta.Location = New System.Drawing.Point(74, 42)
        Me.txtConceptoSubcuenta.Name = "txtConceptoSubcuenta"
        Me.txtConceptoSubcuenta.Size = New System.Drawing.Size(752, 20)
        Me.txtConceptoSubcuenta.TabIndex = 1
        '
        'lbConcepto
        '
        Me.lbConcepto.AutoSize = True
        Me.lbConcepto.Location = New System.Drawing.Point(6, 45)
        Me.lbConcepto.Name = "lbConcepto"
        Me.lbConcepto.Size = New System.Drawing.Size(56, 13)
        Me.lbConcepto.TabIndex = 3
        Me.lbConcepto.Text = "Concepto:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "SubCuenta:"
        '
        'txtSubcuenta
        '
        Me.txtSubcuenta.Location = New System.Drawing.Point(74, 17)
        Me.txtSubcuenta.Name = "txtSubcuenta"
        Me.txtSubcuenta.Size = New System.Drawing.Size(86, 20)
        Me.txtSubcuenta.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(845, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 71
        Me.Label3.Text = "Numero"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(845, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "Fecha"
        '
        'lbidAsiento
        '
        Me.lbidAsiento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidAsiento.Location = New System.Drawing.Point(1026, 8)
        Me.lbidAsiento.Name = "lbidAsiento"
        Me.lbidAsiento.Size = New System.Drawing.Size(30, 18)
        Me.lbidAsiento.TabIndex = 75
        Me.lbidAsiento.Visible = False
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(923, 25)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 74
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(889, 22)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 72
        '
        'tmBusquedaConceptoSubcuenta
        '
        '
        'txtCuotaIva3
        '
        Me.txtCuotaIva3.Enabled = False
        Me.txtCuotaIva3.Location = New System.Drawing.Point(624, 118)
        Me.txtCuotaIva3.Name = "txtCuotaIva3"
        Me.txtCuotaIva3.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaIva3.TabIndex = 55
        Me.txtCuotaIva3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe3
        '
        Me.txtCuotaRe3.Enabled = False
        Me.txtCuotaRe3.Location = New System.Drawing.Point(747, 118)
        Me.txtCuotaRe3.Name = "txtCuotaRe3"
        Me.txtCuotaRe3.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRe3.TabIndex = 57
        Me.txtCuotaRe3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBase4
        '
        Me.txtBase4.Location = New System.Drawing.Point(477, 142)
        Me.txtBase4.Name = "txtBase4"
        Me.txtBase4.Size = New System.Drawing.Size(75, 20)
        Me.txtBase4.TabIndex = 60
        Me.txtBase4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet3
        '
        Me.txtCuotaRet3.Enabled = False
        Me.txtCuotaRet3.Location = New System.Drawing.Point(894, 119)
        Me.txtCuotaRet3.Name = "txtCuotaRet3"
        Me.txtCuotaRet3.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRet3.TabIndex = 59
        Me.txtCuotaRet3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe2
        '
        Me.txtTipoRe2.Location = New System.Drawing.Point(691, 94)
        Me.txtTipoRe2.Name = "txtTipoRe2"
        Me.txtTipoRe2.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRe2.TabIndex = 49
        Me.txtTipoRe2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe3
        '
        Me.txtTipoRe3.Location = New System.Drawing.Point(691, 118)
        Me.txtTipoRe3.Name = "txtTipoRe3"
        Me.txtTipoRe3.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRe3.TabIndex = 56
        Me.txtTipoRe3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet2
        '
        Me.txtCuotaRet2.Enabled = False
        Me.txtCuotaRet2.Location = New System.Drawing.Point(894, 95)
        Me.txtCuotaRet2.Name = "txtCuotaRet2"
        Me.txtCuotaRet2.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRet2.TabIndex = 52
        Me.txtCuotaRet2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva4
        '
        Me.txtCuotaIva4.Enabled = False
        Me.txtCuotaIva4.Location = New System.Drawing.Point(624, 142)
        Me.txtCuotaIva4.Name = "txtCuotaIva4"
        Me.txtCuotaIva4.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaIva4.TabIndex = 62
        Me.txtCuotaIva4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe2
        '
        Me.txtCuotaRe2.Enabled = False
        Me.txtCuotaRe2.Location = New System.Drawing.Point(747, 94)
        Me.txtCuotaRe2.Name = "txtCuotaRe2"
        Me.txtCuotaRe2.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRe2.TabIndex = 50
        Me.txtCuotaRe2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe4
        '
        Me.txtCuotaRe4.Enabled = False
        Me.txtCuotaRe4.Location = New System.Drawing.Point(747, 142)
        Me.txtCuotaRe4.Name = "txtCuotaRe4"
        Me.txtCuotaRe4.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRe4.TabIndex = 64
        Me.txtCuotaRe4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva2
        '
        Me.txtCuotaIva2.Enabled = False
        Me.txtCuotaIva2.Location = New System.Drawing.Point(624, 94)
        Me.txtCuotaIva2.Name = "txtCuotaIva2"
        Me.txtCuotaIva2.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaIva2.TabIndex = 48
        Me.txtCuotaIva2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet4
        '
        Me.txtCuotaRet4.Enabled = False
        Me.txtCuotaRet4.Location = New System.Drawing.Point(894, 143)
        Me.txtCuotaRet4.Name = "txtCuotaRet4"
        Me.txtCuotaRet4.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRet4.TabIndex = 66
        Me.txtCuotaRet4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBase3
        '
        Me.txtBase3.Location = New System.Drawing.Point(477, 118)
        Me.txtBase3.Name = "txtBase3"
        Me.txtBase3.Size = New System.Drawing.Size(75, 20)
        Me.txtBase3.TabIndex = 53
        Me.txtBase3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet1
        '
        Me.txtCuotaRet1.Enabled = False
        Me.txtCuotaRet1.Location = New System.Drawing.Point(894, 71)
        Me.txtCuotaRet1.Name = "txtCuotaRet1"
        Me.txtCuotaRet1.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRet1.TabIndex = 45
        Me.txtCuotaRet1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtModelos1
        '
        Me.txtModelos1.ContextMenuStrip = Me.cmsModelosAfectados
        Me.txtModelos1.Location = New System.Drawing.Point(962, 71)
        Me.txtModelos1.Name = "txtModelos1"
        Me.txtModelos1.ReadOnly = True
        Me.txtModelos1.Size = New System.Drawing.Size(99, 20)
        Me.txtModelos1.TabIndex = 45
        Me.txtModelos1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmsModelosAfectados
        '
        Me.cmsModelosAfectados.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmBorrar, Me.tsm347})
        Me.cmsModelosAfectados.Name = "cmsModelosAfectados"
        Me.cmsModelosAfectados.Size = New System.Drawing.Size(137, 48)
        '
        'tsmBorrar
        '
        Me.tsmBorrar.Name = "tsmBorrar"
        Me.tsmBorrar.Size = New System.Drawing.Size(136, 22)
        Me.tsmBorrar.Text = "Borrar"
        Me.tsmBorrar.Visible = False
        '
        'tsm347
        '
        Me.tsm347.Name = "tsm347"
        Me.tsm347.Size = New System.Drawing.Size(136, 22)
        Me.tsm347.Text = "Modelo 347"
        Me.tsm347.Visible = False
        '
        'txtModelosTotal
        '
        Me.txtModelosTotal.ContextMenuStrip = Me.cmsModelosAfectados
        Me.txtModelosTotal.Location = New System.Drawing.Point(962, 25)
        Me.txtModelosTotal.Name = "txtModelosTotal"
        Me.txtModelosTotal.ReadOnly = True
        Me.txtModelosTotal.Size = New System.Drawing.Size(100, 20)
        Me.txtModelosTotal.TabIndex = 45
        Me.txtModelosTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtModelos3
        '
        Me.txtModelos3.ContextMenuStrip = Me.cmsModelosAfectados
        Me.txtModelos3.Location = New System.Drawing.Point(962, 119)
        Me.txtModelos3.Name = "txtModelos3"
        Me.txtModelos3.ReadOnly = True
        Me.txtModelos3.Size = New System.Drawing.Size(99, 20)
        Me.txtModelos3.TabIndex = 45
        Me.txtModelos3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtModelos2
        '
        Me.txtModelos2.ContextMenuStrip = Me.cmsModelosAfectados
        Me.txtModelos2.Location = New System.Drawing.Point(962, 94)
        Me.txtModelos2.Name = "txtModelos2"
        Me.txtModelos2.ReadOnly = True
        Me.txtModelos2.Size = New System.Drawing.Size(99, 20)
        Me.txtModelos2.TabIndex = 45
        Me.txtModelos2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtModelos4
        '
        Me.txtModelos4.ContextMenuStrip = Me.cmsModelosAfectados
        Me.txtModelos4.Location = New System.Drawing.Point(962, 142)
        Me.txtModelos4.Name = "txtModelos4"
        Me.txtModelos4.ReadOnly = True
        Me.txtModelos4.Size = New System.Drawing.Size(99, 20)
        Me.txtModelos4.TabIndex = 45
        Me.txtModelos4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe4
        '
        Me.txtTipoRe4.Location = New System.Drawing.Point(691, 142)
        Me.txtTipoRe4.Name = "txtTipoRe4"
        Me.txtTipoRe4.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRe4.TabIndex = 63
        Me.txtTipoRe4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe1
        '
        Me.txtCuotaRe1.Enabled = False
        Me.txtCuotaRe1.Location = New System.Drawing.Point(747, 70)
        Me.txtCuotaRe1.Name = "txtCuotaRe1"
        Me.txtCuotaRe1.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaRe1.TabIndex = 43
        Me.txtCuotaRe1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva1
        '
        Me.txtCuotaIva1.Enabled = False
        Me.txtCuotaIva1.Location = New System.Drawing.Point(624, 70)
        Me.txtCuotaIva1.Name = "txtCuotaIva1"
        Me.txtCuotaIva1.Size = New System.Drawing.Size(62, 20)
        Me.txtCuotaIva1.TabIndex = 41
        Me.txtCuotaIva1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(559, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "% IVA"
        '
        'txtBase2
        '
        Me.txtBase2.Location = New System.Drawing.Point(477, 94)
        Me.txtBase2.Name = "txtBase2"
        Me.txtBase2.Size = New System.Drawing.Size(75, 20)
        Me.txtBase2.TabIndex = 46
        Me.txtBase2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(625, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Cuota IVA"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(748, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "Cuota R.E."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(895, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Cuota Ret."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(959, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Modelos Afectados"
        '
        'txtTipoRe1
        '
        Me.txtTipoRe1.Location = New System.Drawing.Point(692, 70)
        Me.txtTipoRe1.Name = "txtTipoRe1"
        Me.txtTipoRe1.Size = New System.Drawing.Size(49, 20)
        Me.txtTipoRe1.TabIndex = 42
        Me.txtTipoRe1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(692, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "% R.E."
        '
        'txtBase1
        '
        Me.txtBase1.Location = New System.Drawing.Point(477, 70)
        Me.txtBase1.Name = "txtBase1"
        Me.txtBase1.Size = New System.Drawing.Size(75, 20)
        Me.txtBase1.TabIndex = 39
        Me.txtBase1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConceptoCuentaContrapartida1
        '
        Me.txtConceptoCuentaContrapartida1.Enabled = False
        Me.txtConceptoCuentaContrapartida1.Location = New System.Drawing.Point(95, 69)
        Me.txtConceptoCuentaContrapartida1.Name = "txtConceptoCuentaContrapartida1"
        Me.txtConceptoCuentaContrapartida1.Size = New System.Drawing.Size(226, 20)
        Me.txtConceptoCuentaContrapartida1.TabIndex = 39
        '
        'txtConceptoCuentaContrapartida2
        '
        Me.txtConceptoCuentaContrapartida2.Enabled = False
        Me.txtConceptoCuentaContrapartida2.Location = New System.Drawing.Point(95, 93)
        Me.txtConceptoCuentaContrapartida2.Name = "txtConceptoCuentaContrapartida2"
        Me.txtConceptoCuentaContrapartida2.Size = New System.Drawing.Size(226, 20)
        Me.txtConceptoCuentaContrapartida2.TabIndex = 39
        '
        'txtConceptoCuentaContrapartida3
        '
        Me.txtConceptoCuentaContrapartida3.Enabled = False
        Me.txtConceptoCuentaContrapartida3.Location = New System.Drawing.Point(95, 117)
        Me.txtConceptoCuentaContrapartida3.Name = "txtConceptoCuentaContrapartida3"
        Me.txtConceptoCuentaContrapartida3.Size = New System.Drawing.Size(226, 20)
        Me.txtConceptoCuentaContrapartida3.TabIndex = 39
        '
        'txtConceptoCuentaContrapartida4
        '
        Me.txtConceptoCuentaContrapartida4.Enabled = False
        Me.txtConceptoCuentaContrapartida4.Location = New System.Drawing.Point(95, 142)
        Me.txtConceptoCuentaContrapartida4.Name = "txtConceptoCuentaContrapartida4"
        Me.txtConceptoCuentaContrapartida4.Size = New System.Drawing.Size(226, 20)
        Me.txtConceptoCuentaContrapartida4.TabIndex = 39
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(878, 25)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(78, 20)
        Me.txtTotal.TabIndex = 36
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(816, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "% Ret."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(798, 29)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Total factura"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(474, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Base Imponible"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 53)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 13)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Contrapartida"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(9, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1052, 2)
        Me.Panel1.TabIndex = 68
        '
        'txtSubcuentaContrapartida1
        '
        Me.txtSubcuentaContrapartida1.Location = New System.Drawing.Point(9, 69)
        Me.txtSubcuentaContrapartida1.Name = "txtSubcuentaContrapartida1"
        Me.txtSubcuentaContrapartida1.Size = New System.Drawing.Size(83, 20)
        Me.txtSubcuentaContrapartida1.TabIndex = 69
        '
        'txtSubcuentaContrapartida2
        '
        Me.txtSubcuentaContrapartida2.Location = New System.Drawing.Point(9, 93)
        Me.txtSubcuentaContrapartida2.Name = "txtSubcuentaContrapartida2"
        Me.txtSubcuentaContrapartida2.Size = New System.Drawing.Size(83, 20)
        Me.txtSubcuentaContrapartida2.TabIndex = 69
        '
        'txtSubcuentaContrapartida3
        '
        Me.txtSubcuentaContrapartida3.Location = New System.Drawing.Point(9, 117)
        Me.txtSubcuentaContrapartida3.Name = "txtSubcuentaContrapartida3"
        Me.txtSubcuentaContrapartida3.Size = New System.Drawing.Size(83, 20)
        Me.txtSubcuentaContrapartida3.TabIndex = 69
        '
        'txtSubcuentaContrapartida4
        '
        Me.txtSubcuentaContrapartida4.Location = New System.Drawing.Point(9, 142)
        Me.txtSubcuentaContrapartida4.Name = "txtSubcuentaContrapartida4"
        Me.txtSubcuentaContrapartida4.Size = New System.Drawing.Size(83, 20)
        Me.txtSubcuentaContrapartida4.TabIndex = 69
        '
        'lbIdSubcuentaContrapartida1
        '
        Me.lbIdSubcuentaContrapartida1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaContrapartida1.Location = New System.Drawing.Point(79, 67)
        Me.lbIdSubcuentaContrapartida1.Name = "lbIdSubcuentaContrapartida1"
        Me.lbIdSubcuentaContrapartida1.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuentaContrapartida1.TabIndex = 70
        Me.lbIdSubcuentaContrapartida1.Visible = False
        '
        'lbIdSubcuentaContrapartida2
        '
        Me.lbIdSubcuentaContrapartida2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaContrapartida2.Location = New System.Drawing.Point(79, 90)
        Me.lbIdSubcuentaContrapartida2.Name = "lbIdSubcuentaContrapartida2"
        Me.lbIdSubcuentaContrapartida2.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuentaContrapartida2.TabIndex = 71
        Me.lbIdSubcuentaContrapartida2.Visible = False
        '
        'lbIdSubcuentaContrapartida3
        '
        Me.lbIdSubcuentaContrapartida3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaContrapartida3.Location = New System.Drawing.Point(79, 113)
        Me.lbIdSubcuentaContrapartida3.Name = "lbIdSubcuentaContrapartida3"
        Me.lbIdSubcuentaContrapartida3.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuentaContrapartida3.TabIndex = 72
        Me.lbIdSubcuentaContrapartida3.Visible = False
        '
        'lbIdSubcuentaContrapartida4
        '
        Me.lbIdSubcuentaContrapartida4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaContrapartida4.Location = New System.Drawing.Point(79, 139)
        Me.lbIdSubcuentaContrapartida4.Name = "lbIdSubcuentaContrapartida4"
        Me.lbIdSubcuentaContrapartida4.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuentaContrapartida4.TabIndex = 73
        Me.lbIdSubcuentaContrapartida4.Visible = False
        '
        'txtTipoIva1
        '
        Me.txtTipoIva1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva1.FormattingEnabled = True
        Me.txtTipoIva1.Location = New System.Drawing.Point(558, 69)
        Me.txtTipoIva1.Name = "txtTipoIva1"
        Me.txtTipoIva1.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoIva1.TabIndex = 40
        '
        'gbCalculo
        '
        Me.gbCalculo.Controls.Add(Me.btnConfigurarImportacion)
        Me.gbCalculo.Controls.Add(Me.lbUsuario)
        Me.gbCalculo.Controls.Add(Me.pnImportacion)
        Me.gbCalculo.Controls.Add(Me.txtTipoRet4)
        Me.gbCalculo.Controls.Add(Me.txtTipoRet3)
        Me.gbCalculo.Controls.Add(Me.txtTipoRet2)
        Me.gbCalculo.Controls.Add(Me.txtTipoRet1)
        Me.gbCalculo.Controls.Add(Me.txtTipoIva4)
        Me.gbCalculo.Controls.Add(Me.txtTipoIva3)
        Me.gbCalculo.Controls.Add(Me.txtTipoIva2)
        Me.gbCalculo.Controls.Add(Me.txtTipoOperacion4)
        Me.gbCalculo.Controls.Add(Me.txtTipoOperacion3)
        Me.gbCalculo.Controls.Add(Me.txtTipoOperacion2)
        Me.gbCalculo.Controls.Add(Me.txtTipoOperacion1)
        Me.gbCalculo.Controls.Add(Me.txtTipoIva1)
        Me.gbCalculo.Controls.Add(Me.lbIdSubcuentaContrapartida4)
        Me.gbCalculo.Controls.Add(Me.lbIdSubcuentaContrapartida3)
        Me.gbCalculo.Controls.Add(Me.lbIdSubcuentaContrapartida2)
        Me.gbCalculo.Controls.Add(Me.lbIdBienInversion4)
        Me.gbCalculo.Controls.Add(Me.lbIdBienInversion3)
        Me.gbCalculo.Controls.Add(Me.lbIdBienInversion2)
        Me.gbCalculo.Controls.Add(Me.lbIdBienInversion1)
        Me.gbCalculo.Controls.Add(Me.lbIdSubcuentaContrapartida1)
        Me.gbCalculo.Controls.Add(Me.txtSubcuentaContrapartida4)
        Me.gbCalculo.Controls.Add(Me.txtSubcuentaContrapartida3)
        Me.gbCalculo.Controls.Add(Me.txtSubcuentaContrapartida2)
        Me.gbCalculo.Controls.Add(Me.txtSubcuentaContrapartida1)
        Me.gbCalculo.Controls.Add(Me.Panel1)
        Me.gbCalculo.Controls.Add(Me.btnBuscarContrapartida4)
        Me.gbCalculo.Controls.Add(Me.btnBuscarContrapartida3)
        Me.gbCalculo.Controls.Add(Me.btnBuscarContrapartida2)
        Me.gbCalculo.Controls.Add(Me.btnBuscarContrapartida1)
        Me.gbCalculo.Controls.Add(Me.Label12)
        Me.gbCalculo.Controls.Add(Me.Label14)
        Me.gbCalculo.Controls.Add(Me.Label4)
        Me.gbCalculo.Controls.Add(Me.Label11)
        Me.gbCalculo.Controls.Add(Me.Label10)
        Me.gbCalculo.Controls.Add(Me.txtTotal)
        Me.gbCalculo.Controls.Add(Me.txtConceptoCuentaContrapartida4)
        Me.gbCalculo.Controls.Add(Me.txtConceptoCuentaContrapartida3)
        Me.gbCalculo.Controls.Add(Me.txtConceptoCuentaContrapartida2)
        Me.gbCalculo.Controls.Add(Me.txtConceptoCuentaContrapartida1)
        Me.gbCalculo.Controls.Add(Me.txtBase1)
        Me.gbCalculo.Controls.Add(Me.Label7)
        Me.gbCalculo.Controls.Add(Me.txtTipoRe1)
        Me.gbCalculo.Controls.Add(Me.Label13)
        Me.gbCalculo.Controls.Add(Me.Label9)
        Me.gbCalculo.Controls.Add(Me.Label8)
        Me.gbCalculo.Controls.Add(Me.Label6)
        Me.gbCalculo.Controls.Add(Me.txtBase2)
        Me.gbCalculo.Controls.Add(Me.Label5)
        Me.gbCalculo.Controls.Add(Me.txtCuotaIva1)
        Me.gbCalculo.Controls.Add(Me.txtCuotaRe1)
        Me.gbCalculo.Controls.Add(Me.txtTipoRe4)
        Me.gbCalculo.Controls.Add(Me.txtModelos4)
        Me.gbCalculo.Controls.Add(Me.txtModelos2)
        Me.gbCalculo.Controls.Add(Me.txtModelos3)
        Me.gbCalculo.Controls.Add(Me.txtModelosTotal)
        Me.gbCalculo.Controls.Add(Me.txtModelos1)
        Me.gbCalculo.Controls.Add(Me.txtCuotaRet1)
        Me.gbCalculo.Controls.Add(Me.txtBase3)
        Me.gbCalculo.Controls.Add(Me.txtCuotaRet4)
        Me.gbCalculo.Controls.Add(Me.txtCuotaIva2)
        Me.gbCalculo.Controls.Add(Me.txtCuotaRe4)
        Me.gbCalculo.Controls.Add(Me.txtCuotaRe2)
        Me.gbCalculo.Controls.Add(Me.txtCuotaIva4)
        Me.gbCalculo.Controls.Add(Me.txtCuotaRet2)
        Me.gbCalculo.Controls.Add(Me.txtTipoRe3)
        Me.gbCalculo.Controls.Add(Me.txtTipoRe2)
        Me.gbCalculo.Controls.Add(Me.txtCuotaRet3)
        Me.gbCalculo.Controls.Add(Me.txtBase4)
        Me.gbCalculo.Controls.Add(Me.txtCuotaRe3)
        Me.gbCalculo.Controls.Add(Me.txtCuotaIva3)
        Me.gbCalculo.Location = New System.Drawing.Point(7, 74)
        Me.gbCalculo.Name = "gbCalculo"
        Me.gbCalculo.Size = New System.Drawing.Size(1068, 190)
        Me.gbCalculo.TabIndex = 76
        Me.gbCalculo.TabStop = False
        '
        'btnConfigurarImportacion
        '
        Me.btnConfigurarImportacion.Image = My.Resources.Resources.cog
        Me.btnConfigurarImportacion.Location = New System.Drawing.Point(937, 163)
        Me.btnConfigurarImportacion.Name = "btnConfigurarImportacion"
        Me.btnConfigurarImportacion.Size = New System.Drawing.Size(22, 22)
        Me.btnConfigurarImportacion.TabIndex = 82
        Me.btnConfigurarImportacion.UseVisualStyleBackColor = True
        Me.btnConfigurarImportacion.Visible = False
        '
        'pnImportacion
        '
        Me.pnImportacion.Controls.Add(Me.lbControlImportacion)
        Me.pnImportacion.Controls.Add(Me.btnSaltarImportacion)
        Me.pnImportacion.Controls.Add(Me.btnPararImportacion)
        Me.pnImportacion.Controls.Add(Me.btnPausarImportacion)
        Me.pnImportacion.Controls.Add(Me.btnContinuarImportacion)
        Me.pnImportacion.Controls.Add(Me.pbTiempoImportacion)
        Me.pnImportacion.Location = New System.Drawing.Point(9, 164)
        Me.pnImportacion.Name = "pnImportacion"
        Me.pnImportacion.Size = New System.Drawing.Size(922, 20)
        Me.pnImportacion.TabIndex = 79
        Me.pnImportacion.Visible = False
        '
        'lbControlImportacion
        '
        Me.lbControlImportacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbControlImportacion.Location = New System.Drawing.Point(900, 2)
        Me.lbControlImportacion.Name = "lbControlImportacion"
        Me.lbControlImportacion.Size = New System.Drawing.Size(18, 16)
        Me.lbControlImportacion.TabIndex = 81
        Me.lbControlImportacion.Visible = False
        '
        'btnSaltarImportacion
        '
        Me.btnSaltarImportacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaltarImportacion.Image = My.Resources.Resources.saltar_12
        Me.btnSaltarImportacion.Location = New System.Drawing.Point(60, -1)
        Me.btnSaltarImportacion.Name = "btnSaltarImportacion"
        Me.btnSaltarImportacion.Size = New System.Drawing.Size(20, 20)
        Me.btnSaltarImportacion.TabIndex = 80
        Me.btnSaltarImportacion.UseVisualStyleBackColor = True
        '
        'btnPararImportacion
        '
        Me.btnPararImportacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPararImportacion.Image = My.Resources.Resources.stop_12
        Me.btnPararImportacion.Location = New System.Drawing.Point(40, -1)
        Me.btnPararImportacion.Name = "btnPararImportacion"
        Me.btnPararImportacion.Size = New System.Drawing.Size(20, 20)
        Me.btnPararImportacion.TabIndex = 80
        Me.btnPararImportacion.UseVisualStyleBackColor = True
        '
        'btnPausarImportacion
        '
        Me.btnPausarImportacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPausarImportacion.Image = My.Resources.Resources.pausa_12
        Me.btnPausarImportacion.Location = New System.Drawing.Point(19, -1)
        Me.btnPausarImportacion.Name = "btnPausarImportacion"
        Me.btnPausarImportacion.Size = New System.Drawing.Size(20, 20)
        Me.btnPausarImportacion.TabIndex = 80
        Me.btnPausarImportacion.UseVisualStyleBackColor = True
        '
        'btnContinuarImportacion
        '
        Me.btnContinuarImportacion.Enabled = False
        Me.btnContinuarImportacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContinuarImportacion.Image = My.Resources.Resources.media_playback_start_7
        Me.btnContinuarImportacion.Location = New System.Drawing.Point(-1, -1)
        Me.btnContinuarImportacion.Name = "btnContinuarImportacion"
        Me.btnContinuarImportacion.Size = New System.Drawing.Size(20, 20)
        Me.btnContinuarImportacion.TabIndex = 80
        Me.btnContinuarImportacion.UseVisualStyleBackColor = True
        '
        'pbTiempoImportacion
        '
        Me.pbTiempoImportacion.ForeColor = System.Drawing.Color.Red
        Me.pbTiempoImportacion.Location = New System.Drawing.Point(86, 6)
        Me.pbTiempoImportacion.Name = "pbTiempoImportacion"
        Me.pbTiempoImportacion.Size = New System.Drawing.Size(832, 8)
        Me.pbTiempoImportacion.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbTiempoImportacion.TabIndex = 79
        '
        'txtTipoRet4
        '
        Me.txtTipoRet4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoRet4.FormattingEnabled = True
        Me.txtTipoRet4.Location = New System.Drawing.Point(815, 142)
        Me.txtTipoRet4.Name = "txtTipoRet4"
        Me.txtTipoRet4.Size = New System.Drawing.Size(73, 21)
        Me.txtTipoRet4.TabIndex = 65
        '
        'txtTipoRet3
        '
        Me.txtTipoRet3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoRet3.FormattingEnabled = True
        Me.txtTipoRet3.Location = New System.Drawing.Point(815, 118)
        Me.txtTipoRet3.Name = "txtTipoRet3"
        Me.txtTipoRet3.Size = New System.Drawing.Size(73, 21)
        Me.txtTipoRet3.TabIndex = 58
        '
        'txtTipoRet2
        '
        Me.txtTipoRet2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoRet2.FormattingEnabled = True
        Me.txtTipoRet2.Location = New System.Drawing.Point(815, 94)
        Me.txtTipoRet2.Name = "txtTipoRet2"
        Me.txtTipoRet2.Size = New System.Drawing.Size(73, 21)
        Me.txtTipoRet2.TabIndex = 51
        '
        'txtTipoRet1
        '
        Me.txtTipoRet1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoRet1.FormattingEnabled = True
        Me.txtTipoRet1.Location = New System.Drawing.Point(815, 70)
        Me.txtTipoRet1.Name = "txtTipoRet1"
        Me.txtTipoRet1.Size = New System.Drawing.Size(73, 21)
        Me.txtTipoRet1.TabIndex = 44
        '
        'txtTipoIva4
        '
        Me.txtTipoIva4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva4.FormattingEnabled = True
        Me.txtTipoIva4.Location = New System.Drawing.Point(558, 142)
        Me.txtTipoIva4.Name = "txtTipoIva4"
        Me.txtTipoIva4.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoIva4.TabIndex = 61
        '
        'txtTipoIva3
        '
        Me.txtTipoIva3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva3.FormattingEnabled = True
        Me.txtTipoIva3.Location = New System.Drawing.Point(558, 118)
        Me.txtTipoIva3.Name = "txtTipoIva3"
        Me.txtTipoIva3.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoIva3.TabIndex = 54
        '
        'txtTipoIva2
        '
        Me.txtTipoIva2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva2.FormattingEnabled = True
        Me.txtTipoIva2.Location = New System.Drawing.Point(558, 94)
        Me.txtTipoIva2.Name = "txtTipoIva2"
        Me.txtTipoIva2.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoIva2.TabIndex = 47
        '
        'txtTipoOperacion4
        '
        Me.txtTipoOperacion4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoOperacion4.DropDownWidth = 250
        Me.txtTipoOperacion4.FormattingEnabled = True
        Me.txtTipoOperacion4.Location = New System.Drawing.Point(346, 142)
        Me.txtTipoOperacion4.Name = "txtTipoOperacion4"
        Me.txtTipoOperacion4.Size = New System.Drawing.Size(125, 21)
        Me.txtTipoOperacion4.TabIndex = 73
        '
        'txtTipoOperacion3
        '
        Me.txtTipoOperacion3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoOperacion3.DropDownWidth = 250
        Me.txtTipoOperacion3.FormattingEnabled = True
        Me.txtTipoOperacion3.Location = New System.Drawing.Point(346, 118)
        Me.txtTipoOperacion3.Name = "txtTipoOperacion3"
        Me.txtTipoOperacion3.Size = New System.Drawing.Size(125, 21)
        Me.txtTipoOperacion3.TabIndex = 72
        '
        'txtTipoOperacion2
        '
        Me.txtTipoOperacion2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoOperacion2.DropDownWidth = 250
        Me.txtTipoOperacion2.FormattingEnabled = True
        Me.txtTipoOperacion2.Location = New System.Drawing.Point(346, 95)
        Me.txtTipoOperacion2.Name = "txtTipoOperacion2"
        Me.txtTipoOperacion2.Size = New System.Drawing.Size(125, 21)
        Me.txtTipoOperacion2.TabIndex = 71
        '
        'txtTipoOperacion1
        '
        Me.txtTipoOperacion1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoOperacion1.DropDownWidth = 250
        Me.txtTipoOperacion1.FormattingEnabled = True
        Me.txtTipoOperacion1.Location = New System.Drawing.Point(346, 71)
        Me.txtTipoOperacion1.Name = "txtTipoOperacion1"
        Me.txtTipoOperacion1.Size = New System.Drawing.Size(125, 21)
        Me.txtTipoOperacion1.TabIndex = 70
        '
        'lbIdBienInversion4
        '
        Me.lbIdBienInversion4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdBienInversion4.Location = New System.Drawing.Point(1041, 139)
        Me.lbIdBienInversion4.Name = "lbIdBienInversion4"
        Me.lbIdBienInversion4.Size = New System.Drawing.Size(27, 18)
        Me.lbIdBienInversion4.TabIndex = 70
        Me.lbIdBienInversion4.Text = "0"
        Me.lbIdBienInversion4.Visible = False
        '
        'lbIdBienInversion3
        '
        Me.lbIdBienInversion3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdBienInversion3.Location = New System.Drawing.Point(1041, 113)
        Me.lbIdBienInversion3.Name = "lbIdBienInversion3"
        Me.lbIdBienInversion3.Size = New System.Drawing.Size(27, 18)
        Me.lbIdBienInversion3.TabIndex = 70
        Me.lbIdBienInversion3.Text = "0"
        Me.lbIdBienInversion3.Visible = False
        '
        'lbIdBienInversion2
        '
        Me.lbIdBienInversion2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdBienInversion2.Location = New System.Drawing.Point(1041, 90)
        Me.lbIdBienInversion2.Name = "lbIdBienInversion2"
        Me.lbIdBienInversion2.Size = New System.Drawing.Size(27, 18)
        Me.lbIdBienInversion2.TabIndex = 70
        Me.lbIdBienInversion2.Text = "0"
        Me.lbIdBienInversion2.Visible = False
        '
        'lbIdBienInversion1
        '
        Me.lbIdBienInversion1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdBienInversion1.Location = New System.Drawing.Point(1041, 67)
        Me.lbIdBienInversion1.Name = "lbIdBienInversion1"
        Me.lbIdBienInversion1.Size = New System.Drawing.Size(27, 18)
        Me.lbIdBienInversion1.TabIndex = 70
        Me.lbIdBienInversion1.Text = "0"
        Me.lbIdBienInversion1.Visible = False
        '
        'btnBuscarContrapartida4
        '
        Me.btnBuscarContrapartida4.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarContrapartida4.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarContrapartida4.Location = New System.Drawing.Point(320, 141)
        Me.btnBuscarContrapartida4.Name = "btnBuscarContrapartida4"
        Me.btnBuscarContrapartida4.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarContrapartida4.TabIndex = 67
        Me.btnBuscarContrapartida4.UseVisualStyleBackColor = False
        '
        'btnBuscarContrapartida3
        '
        Me.btnBuscarContrapartida3.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarContrapartida3.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarContrapartida3.Location = New System.Drawing.Point(320, 116)
        Me.btnBuscarContrapartida3.Name = "btnBuscarContrapartida3"
        Me.btnBuscarContrapartida3.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarContrapartida3.TabIndex = 67
        Me.btnBuscarContrapartida3.UseVisualStyleBackColor = False
        '
        'btnBuscarContrapartida2
        '
        Me.btnBuscarContrapartida2.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarContrapartida2.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarContrapartida2.Location = New System.Drawing.Point(320, 92)
        Me.btnBuscarContrapartida2.Name = "btnBuscarContrapartida2"
        Me.btnBuscarContrapartida2.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarContrapartida2.TabIndex = 67
        Me.btnBuscarContrapartida2.UseVisualStyleBackColor = False
        '
        'btnBuscarContrapartida1
        '
        Me.btnBuscarContrapartida1.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarContrapartida1.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarContrapartida1.Location = New System.Drawing.Point(320, 68)
        Me.btnBuscarContrapartida1.Name = "btnBuscarContrapartida1"
        Me.btnBuscarContrapartida1.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarContrapartida1.TabIndex = 67
        Me.btnBuscarContrapartida1.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(343, 54)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(93, 13)
        Me.Label14.TabIndex = 37
        Me.Label14.Text = "Tipo de operación"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(1049, 248)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 77
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'bwImportacion
        '
        Me.bwImportacion.WorkerReportsProgress = True
        Me.bwImportacion.WorkerSupportsCancellation = True
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(889, 45)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(179, 20)
        Me.txtNumero.TabIndex = 73
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbUsuario
        '
        Me.lbUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUsuario.ForeColor = System.Drawing.Color.Blue
        Me.lbUsuario.Location = New System.Drawing.Point(971, 163)
        Me.lbUsuario.Name = "lbUsuario"
        Me.lbUsuario.Size = New System.Drawing.Size(89, 10)
        Me.lbUsuario.TabIndex = 78
        Me.lbUsuario.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmAsientoImpuestos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1079, 276)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.gbCalculo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbidAsiento)
        Me.Controls.Add(Me.lbejercicio)
        Me.Controls.Add(Me.txtNumero)
        Me.Controls.Add(Me.txtFecha)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAsientoImpuestos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Asiento Impuestos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.cmsModelosAfectados.ResumeLayout(False)
        Me.gbCalculo.ResumeLayout(False)
        Me.gbCalculo.PerformLayout()
        Me.pnImportacion.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
