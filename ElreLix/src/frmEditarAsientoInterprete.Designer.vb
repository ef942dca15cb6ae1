Partial Class frmEditarAsientoInterprete
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.txtTipoDocumento = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.gbSubcuenta = New System.Windows.Forms.GroupBox()
        Me.lbTiempoBusqueda = New System.Windows.Forms.Label()
        Me.lbsujerenciaSubcuenta = New System.Windows.Forms.Label()
        Me.btnEditarSujeto = New System.Windows.Forms.Button()
        Me.btnBuscarSubcuenta = New System.Windows.Forms.Button()
        Me.lbConceptoCuenta = New System.Windows.Forms.Label()
        Me.lbCifSujeto = New System.Windows.Forms.Label()
        Me.lbIdSujeto = New System.Windows.Forms.Label()
        Me.lbRevisarDocumento = New System.Windows.Forms.Label()
        Me.lbIdSubcuenta = New System.Windows.Forms.Label()
        Me.txtConceptoSubcuenta = New System.Windows.Forms.TextBox()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSubcuenta = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gbCalculo = New System.Windows.Forms.GroupBox()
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
        Me.txtTipoIva1 = New System.Windows.Forms.ComboBox()
        Me.lbIdSubcuentaContrapartida4 = New System.Windows.Forms.Label()
        Me.lbIdSubcuentaContrapartida3 = New System.Windows.Forms.Label()
        Me.lbIdSubcuentaContrapartida2 = New System.Windows.Forms.Label()
        Me.lbIdBienInversion4 = New System.Windows.Forms.Label()
        Me.lbIdBienInversion3 = New System.Windows.Forms.Label()
        Me.lbIdBienInversion2 = New System.Windows.Forms.Label()
        Me.lbIdBienInversion1 = New System.Windows.Forms.Label()
        Me.lbIdSubcuentaContrapartida1 = New System.Windows.Forms.Label()
        Me.txtSubcuentaContrapartida4 = New System.Windows.Forms.TextBox()
        Me.txtSubcuentaContrapartida3 = New System.Windows.Forms.TextBox()
        Me.txtSubcuentaContrapartida2 = New System.Windows.Forms.TextBox()
        Me.txtSubcuentaContrapartida1 = New System.Windows.Forms.TextBox()
        Me.pnInterprete = New System.Windows.Forms.Panel()
        Me.btnBuscarContrapartida4 = New System.Windows.Forms.Button()
        Me.btnBuscarContrapartida3 = New System.Windows.Forms.Button()
        Me.btnBuscarContrapartida2 = New System.Windows.Forms.Button()
        Me.btnBuscarContrapartida1 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.txtConceptoCuentaContrapartida4 = New System.Windows.Forms.TextBox()
        Me.txtConceptoCuentaContrapartida3 = New System.Windows.Forms.TextBox()
        Me.txtConceptoCuentaContrapartida2 = New System.Windows.Forms.TextBox()
        Me.txtConceptoCuentaContrapartida1 = New System.Windows.Forms.TextBox()
        Me.txtBase1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTipoRe1 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBase2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCuotaIva1 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe1 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe4 = New System.Windows.Forms.TextBox()
        Me.txtModelos4 = New System.Windows.Forms.TextBox()
        Me.txtModelos2 = New System.Windows.Forms.TextBox()
        Me.txtModelos3 = New System.Windows.Forms.TextBox()
        Me.txtModelosTotal = New System.Windows.Forms.TextBox()
        Me.cmsModelosAfectados = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmBorrar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm347 = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtModelos1 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet1 = New System.Windows.Forms.TextBox()
        Me.txtBase3 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet2 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe3 = New System.Windows.Forms.TextBox()
        Me.txtTipoRe2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet3 = New System.Windows.Forms.TextBox()
        Me.txtBase4 = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe3 = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.cmsEjercicio = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EjercicioActualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.pnEditor = New System.Windows.Forms.Panel()
        Me.lvInterprete = New System.Windows.Forms.ListView()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsInterprete = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EliminarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerAsientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsInterpretar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CentrarEInterpretarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmBusquedaConceptoSubcuenta = New System.Windows.Forms.Timer(Me.components)
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.ofdBuscar = New System.Windows.Forms.OpenFileDialog()
        Me.btnAñadirDocumento = New System.Windows.Forms.Button()
        Me.lbIdDuplicada = New System.Windows.Forms.Label()
        Me.lbInterprete = New System.Windows.Forms.Label()
        Me.pbInterprete = New System.Windows.Forms.PictureBox()
        Me.pnControlesInterprete = New System.Windows.Forms.Panel()
        Me.btnInterpretar = New System.Windows.Forms.Button()
        Me.btnGravar = New System.Windows.Forms.Button()
        Me.btnDescomponerPdf = New System.Windows.Forms.Button()
        Me.btnEliminarDocumento = New System.Windows.Forms.Button()
        Me.btnDescargarDocumento = New System.Windows.Forms.Button()
        Me.btnCentrarDocumento = New System.Windows.Forms.Button()
        Me.btnInterpretacionIa = New System.Windows.Forms.Button()
        Me.btnInterpretarAutomatico = New System.Windows.Forms.Button()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.pnPaginas = New System.Windows.Forms.Panel()
        Me.lbTipoPdf = New System.Windows.Forms.Label()
        Me.chAuto = New System.Windows.Forms.CheckBox()
        Me.lbTotalPaginas = New System.Windows.Forms.Label()
        Me.lbPagina = New System.Windows.Forms.Label()
        Me.btnMaginaMas = New System.Windows.Forms.Button()
        Me.btnPaginaMenos = New System.Windows.Forms.Button()
        Me.gbInterprete = New System.Windows.Forms.GroupBox()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.gb1.SuspendLayout()
        Me.gbSubcuenta.SuspendLayout()
        Me.gbCalculo.SuspendLayout()
        Me.cmsModelosAfectados.SuspendLayout()
        Me.cmsEjercicio.SuspendLayout()
        Me.pnEditor.SuspendLayout()
        Me.cmsInterprete.SuspendLayout()
        Me.cmsInterpretar.SuspendLayout()
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnControlesInterprete.SuspendLayout()
        Me.pnPaginas.SuspendLayout()
        Me.gbInterprete.SuspendLayout()
        Me.SuspendLayout()
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.lbDestino)
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.txtTipoDocumento)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Location = New System.Drawing.Point(2, 2)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(1146, 40)
        Me.gb1.TabIndex = 72
        Me.gb1.TabStop = False
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(48, 0)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(100, 16)
        Me.lbDestino.TabIndex = 70
        Me.lbDestino.Visible = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(60, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(909, 21)
        Me.txtActividad.TabIndex = 14
        Me.txtActividad.TabStop = False
        '
        'txtTipoDocumento
        '
        Me.txtTipoDocumento.BackColor = System.Drawing.Color.White
        Me.txtTipoDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoDocumento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtTipoDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDocumento.ForeColor = System.Drawing.Color.Blue
        Me.txtTipoDocumento.FormattingEnabled = True
        Me.txtTipoDocumento.Items.AddRange(New Object() {"Fact. Recibida", "Fact. Expedida"})
        Me.txtTipoDocumento.Location = New System.Drawing.Point(975, 13)
        Me.txtTipoDocumento.Name = "txtTipoDocumento"
        Me.txtTipoDocumento.Size = New System.Drawing.Size(165, 21)
        Me.txtTipoDocumento.TabIndex = 69
        Me.txtTipoDocumento.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Actividad:"
        '
        'gbSubcuenta
        '
        Me.gbSubcuenta.Controls.Add(Me.lbTiempoBusqueda)
        Me.gbSubcuenta.Controls.Add(Me.lbsujerenciaSubcuenta)
        Me.gbSubcuenta.Controls.Add(Me.btnEditarSujeto)
        Me.gbSubcuenta.Controls.Add(Me.btnBuscarSubcuenta)
        Me.gbSubcuenta.Controls.Add(Me.lbConceptoCuenta)
        Me.gbSubcuenta.Controls.Add(Me.lbCifSujeto)
        Me.gbSubcuenta.Controls.Add(Me.lbIdSujeto)
        Me.gbSubcuenta.Controls.Add(Me.lbRevisarDocumento)
        Me.gbSubcuenta.Controls.Add(Me.lbIdSubcuenta)
        Me.gbSubcuenta.Controls.Add(Me.txtConceptoSubcuenta)
        Me.gbSubcuenta.Controls.Add(Me.lbConcepto)
        Me.gbSubcuenta.Controls.Add(Me.Label1)
        Me.gbSubcuenta.Controls.Add(Me.txtSubcuenta)
        Me.gbSubcuenta.Location = New System.Drawing.Point(2, 41)
        Me.gbSubcuenta.Name = "gbSubcuenta"
        Me.gbSubcuenta.Size = New System.Drawing.Size(914, 72)
        Me.gbSubcuenta.TabIndex = 78
        Me.gbSubcuenta.TabStop = False
        '
        'lbTiempoBusqueda
        '
        Me.lbTiempoBusqueda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusqueda.Location = New System.Drawing.Point(841, 41)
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
        Me.lbsujerenciaSubcuenta.Size = New System.Drawing.Size(796, 11)
        Me.lbsujerenciaSubcuenta.TabIndex = 71
        Me.lbsujerenciaSubcuenta.Visible = False
        '
        'btnEditarSujeto
        '
        Me.btnEditarSujeto.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditarSujeto.Image = My.Resources.Resources.draw_freehand
        Me.btnEditarSujeto.Location = New System.Drawing.Point(869, 42)
        Me.btnEditarSujeto.Name = "btnEditarSujeto"
        Me.btnEditarSujeto.Size = New System.Drawing.Size(20, 20)
        Me.btnEditarSujeto.TabIndex = 34
        Me.btnEditarSujeto.UseVisualStyleBackColor = False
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
        'lbCifSujeto
        '
        Me.lbCifSujeto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCifSujeto.Location = New System.Drawing.Point(500, 14)
        Me.lbCifSujeto.Name = "lbCifSujeto"
        Me.lbCifSujeto.Size = New System.Drawing.Size(114, 18)
        Me.lbCifSujeto.TabIndex = 32
        Me.lbCifSujeto.Visible = False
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
        'lbRevisarDocumento
        '
        Me.lbRevisarDocumento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRevisarDocumento.Location = New System.Drawing.Point(840, 7)
        Me.lbRevisarDocumento.Name = "lbRevisarDocumento"
        Me.lbRevisarDocumento.Size = New System.Drawing.Size(30, 18)
        Me.lbRevisarDocumento.TabIndex = 32
        Me.lbRevisarDocumento.Visible = False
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
        Me.txtConceptoSubcuenta.Size = New System.Drawing.Size(796, 20)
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
        Me.Label3.Location = New System.Drawing.Point(922, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 80
        Me.Label3.Text = "Numero"
        '
        'gbCalculo
        '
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
        Me.gbCalculo.Controls.Add(Me.pnInterprete)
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
        Me.gbCalculo.Location = New System.Drawing.Point(2, 113)
        Me.gbCalculo.Name = "gbCalculo"
        Me.gbCalculo.Size = New System.Drawing.Size(1146, 172)
        Me.gbCalculo.TabIndex = 85
        Me.gbCalculo.TabStop = False
        '
        'txtTipoRet4
        '
        Me.txtTipoRet4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoRet4.FormattingEnabled = True
        Me.txtTipoRet4.Location = New System.Drawing.Point(893, 143)
        Me.txtTipoRet4.Name = "txtTipoRet4"
        Me.txtTipoRet4.Size = New System.Drawing.Size(61, 21)
        Me.txtTipoRet4.TabIndex = 65
        '
        'txtTipoRet3
        '
        Me.txtTipoRet3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoRet3.FormattingEnabled = True
        Me.txtTipoRet3.Location = New System.Drawing.Point(893, 119)
        Me.txtTipoRet3.Name = "txtTipoRet3"
        Me.txtTipoRet3.Size = New System.Drawing.Size(61, 21)
        Me.txtTipoRet3.TabIndex = 58
        '
        'txtTipoRet2
        '
        Me.txtTipoRet2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoRet2.FormattingEnabled = True
        Me.txtTipoRet2.Location = New System.Drawing.Point(893, 95)
        Me.txtTipoRet2.Name = "txtTipoRet2"
        Me.txtTipoRet2.Size = New System.Drawing.Size(61, 21)
        Me.txtTipoRet2.TabIndex = 51
        '
        'txtTipoRet1
        '
        Me.txtTipoRet1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoRet1.FormattingEnabled = True
        Me.txtTipoRet1.Location = New System.Drawing.Point(893, 71)
        Me.txtTipoRet1.Name = "txtTipoRet1"
        Me.txtTipoRet1.Size = New System.Drawing.Size(61, 21)
        Me.txtTipoRet1.TabIndex = 44
        '
        'txtTipoIva4
        '
        Me.txtTipoIva4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva4.FormattingEnabled = True
        Me.txtTipoIva4.Location = New System.Drawing.Point(613, 144)
        Me.txtTipoIva4.Name = "txtTipoIva4"
        Me.txtTipoIva4.Size = New System.Drawing.Size(63, 21)
        Me.txtTipoIva4.TabIndex = 61
        '
        'txtTipoIva3
        '
        Me.txtTipoIva3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva3.FormattingEnabled = True
        Me.txtTipoIva3.Location = New System.Drawing.Point(613, 120)
        Me.txtTipoIva3.Name = "txtTipoIva3"
        Me.txtTipoIva3.Size = New System.Drawing.Size(63, 21)
        Me.txtTipoIva3.TabIndex = 54
        '
        'txtTipoIva2
        '
        Me.txtTipoIva2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva2.FormattingEnabled = True
        Me.txtTipoIva2.Location = New System.Drawing.Point(613, 96)
        Me.txtTipoIva2.Name = "txtTipoIva2"
        Me.txtTipoIva2.Size = New System.Drawing.Size(63, 21)
        Me.txtTipoIva2.TabIndex = 47
        '
        'txtTipoOperacion4
        '
        Me.txtTipoOperacion4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoOperacion4.DropDownWidth = 250
        Me.txtTipoOperacion4.FormattingEnabled = True
        Me.txtTipoOperacion4.Location = New System.Drawing.Point(380, 143)
        Me.txtTipoOperacion4.Name = "txtTipoOperacion4"
        Me.txtTipoOperacion4.Size = New System.Drawing.Size(135, 21)
        Me.txtTipoOperacion4.TabIndex = 73
        '
        'txtTipoOperacion3
        '
        Me.txtTipoOperacion3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoOperacion3.DropDownWidth = 250
        Me.txtTipoOperacion3.FormattingEnabled = True
        Me.txtTipoOperacion3.Location = New System.Drawing.Point(380, 119)
        Me.txtTipoOperacion3.Name = "txtTipoOperacion3"
        Me.txtTipoOperacion3.Size = New System.Drawing.Size(135, 21)
        Me.txtTipoOperacion3.TabIndex = 72
        '
        'txtTipoOperacion2
        '
        Me.txtTipoOperacion2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoOperacion2.DropDownWidth = 250
        Me.txtTipoOperacion2.FormattingEnabled = True
        Me.txtTipoOperacion2.Location = New System.Drawing.Point(380, 95)
        Me.txtTipoOperacion2.Name = "txtTipoOperacion2"
        Me.txtTipoOperacion2.Size = New System.Drawing.Size(135, 21)
        Me.txtTipoOperacion2.TabIndex = 71
        '
        'txtTipoOperacion1
        '
        Me.txtTipoOperacion1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoOperacion1.DropDownWidth = 250
        Me.txtTipoOperacion1.FormattingEnabled = True
        Me.txtTipoOperacion1.Location = New System.Drawing.Point(380, 71)
        Me.txtTipoOperacion1.Name = "txtTipoOperacion1"
        Me.txtTipoOperacion1.Size = New System.Drawing.Size(135, 21)
        Me.txtTipoOperacion1.TabIndex = 70
        '
        'txtTipoIva1
        '
        Me.txtTipoIva1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoIva1.FormattingEnabled = True
        Me.txtTipoIva1.Location = New System.Drawing.Point(613, 71)
        Me.txtTipoIva1.Name = "txtTipoIva1"
        Me.txtTipoIva1.Size = New System.Drawing.Size(63, 21)
        Me.txtTipoIva1.TabIndex = 40
        '
        'lbIdSubcuentaContrapartida4
        '
        Me.lbIdSubcuentaContrapartida4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaContrapartida4.Location = New System.Drawing.Point(69, 139)
        Me.lbIdSubcuentaContrapartida4.Name = "lbIdSubcuentaContrapartida4"
        Me.lbIdSubcuentaContrapartida4.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuentaContrapartida4.TabIndex = 73
        Me.lbIdSubcuentaContrapartida4.Visible = False
        '
        'lbIdSubcuentaContrapartida3
        '
        Me.lbIdSubcuentaContrapartida3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaContrapartida3.Location = New System.Drawing.Point(69, 113)
        Me.lbIdSubcuentaContrapartida3.Name = "lbIdSubcuentaContrapartida3"
        Me.lbIdSubcuentaContrapartida3.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuentaContrapartida3.TabIndex = 72
        Me.lbIdSubcuentaContrapartida3.Visible = False
        '
        'lbIdSubcuentaContrapartida2
        '
        Me.lbIdSubcuentaContrapartida2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaContrapartida2.Location = New System.Drawing.Point(69, 90)
        Me.lbIdSubcuentaContrapartida2.Name = "lbIdSubcuentaContrapartida2"
        Me.lbIdSubcuentaContrapartida2.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuentaContrapartida2.TabIndex = 71
        Me.lbIdSubcuentaContrapartida2.Visible = False
        '
        'lbIdBienInversion4
        '
        Me.lbIdBienInversion4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdBienInversion4.Location = New System.Drawing.Point(1123, 139)
        Me.lbIdBienInversion4.Name = "lbIdBienInversion4"
        Me.lbIdBienInversion4.Size = New System.Drawing.Size(27, 18)
        Me.lbIdBienInversion4.TabIndex = 70
        Me.lbIdBienInversion4.Text = "0"
        Me.lbIdBienInversion4.Visible = False
        '
        'lbIdBienInversion3
        '
        Me.lbIdBienInversion3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdBienInversion3.Location = New System.Drawing.Point(1123, 113)
        Me.lbIdBienInversion3.Name = "lbIdBienInversion3"
        Me.lbIdBienInversion3.Size = New System.Drawing.Size(27, 18)
        Me.lbIdBienInversion3.TabIndex = 70
        Me.lbIdBienInversion3.Text = "0"
        Me.lbIdBienInversion3.Visible = False
        '
        'lbIdBienInversion2
        '
        Me.lbIdBienInversion2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdBienInversion2.Location = New System.Drawing.Point(1123, 90)
        Me.lbIdBienInversion2.Name = "lbIdBienInversion2"
        Me.lbIdBienInversion2.Size = New System.Drawing.Size(27, 18)
        Me.lbIdBienInversion2.TabIndex = 70
        Me.lbIdBienInversion2.Text = "0"
        Me.lbIdBienInversion2.Visible = False
        '
        'lbIdBienInversion1
        '
        Me.lbIdBienInversion1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdBienInversion1.Location = New System.Drawing.Point(1123, 67)
        Me.lbIdBienInversion1.Name = "lbIdBienInversion1"
        Me.lbIdBienInversion1.Size = New System.Drawing.Size(27, 18)
        Me.lbIdBienInversion1.TabIndex = 70
        Me.lbIdBienInversion1.Text = "0"
        Me.lbIdBienInversion1.Visible = False
        '
        'lbIdSubcuentaContrapartida1
        '
        Me.lbIdSubcuentaContrapartida1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaContrapartida1.Location = New System.Drawing.Point(69, 67)
        Me.lbIdSubcuentaContrapartida1.Name = "lbIdSubcuentaContrapartida1"
        Me.lbIdSubcuentaContrapartida1.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuentaContrapartida1.TabIndex = 70
        Me.lbIdSubcuentaContrapartida1.Visible = False
        '
        'txtSubcuentaContrapartida4
        '
        Me.txtSubcuentaContrapartida4.Location = New System.Drawing.Point(9, 142)
        Me.txtSubcuentaContrapartida4.Name = "txtSubcuentaContrapartida4"
        Me.txtSubcuentaContrapartida4.Size = New System.Drawing.Size(72, 20)
        Me.txtSubcuentaContrapartida4.TabIndex = 69
        '
        'txtSubcuentaContrapartida3
        '
        Me.txtSubcuentaContrapartida3.Location = New System.Drawing.Point(9, 117)
        Me.txtSubcuentaContrapartida3.Name = "txtSubcuentaContrapartida3"
        Me.txtSubcuentaContrapartida3.Size = New System.Drawing.Size(72, 20)
        Me.txtSubcuentaContrapartida3.TabIndex = 69
        '
        'txtSubcuentaContrapartida2
        '
        Me.txtSubcuentaContrapartida2.Location = New System.Drawing.Point(9, 93)
        Me.txtSubcuentaContrapartida2.Name = "txtSubcuentaContrapartida2"
        Me.txtSubcuentaContrapartida2.Size = New System.Drawing.Size(72, 20)
        Me.txtSubcuentaContrapartida2.TabIndex = 69
        '
        'txtSubcuentaContrapartida1
        '
        Me.txtSubcuentaContrapartida1.Location = New System.Drawing.Point(9, 69)
        Me.txtSubcuentaContrapartida1.Name = "txtSubcuentaContrapartida1"
        Me.txtSubcuentaContrapartida1.Size = New System.Drawing.Size(72, 20)
        Me.txtSubcuentaContrapartida1.TabIndex = 69
        '
        'pnInterprete
        '
        Me.pnInterprete.BackColor = System.Drawing.Color.Blue
        Me.pnInterprete.Location = New System.Drawing.Point(9, 48)
        Me.pnInterprete.Name = "pnInterprete"
        Me.pnInterprete.Size = New System.Drawing.Size(1134, 2)
        Me.pnInterprete.TabIndex = 68
        '
        'btnBuscarContrapartida4
        '
        Me.btnBuscarContrapartida4.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarContrapartida4.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarContrapartida4.Location = New System.Drawing.Point(354, 141)
        Me.btnBuscarContrapartida4.Name = "btnBuscarContrapartida4"
        Me.btnBuscarContrapartida4.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarContrapartida4.TabIndex = 67
        Me.btnBuscarContrapartida4.UseVisualStyleBackColor = False
        '
        'btnBuscarContrapartida3
        '
        Me.btnBuscarContrapartida3.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarContrapartida3.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarContrapartida3.Location = New System.Drawing.Point(354, 116)
        Me.btnBuscarContrapartida3.Name = "btnBuscarContrapartida3"
        Me.btnBuscarContrapartida3.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarContrapartida3.TabIndex = 67
        Me.btnBuscarContrapartida3.UseVisualStyleBackColor = False
        '
        'btnBuscarContrapartida2
        '
        Me.btnBuscarContrapartida2.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarContrapartida2.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarContrapartida2.Location = New System.Drawing.Point(354, 92)
        Me.btnBuscarContrapartida2.Name = "btnBuscarContrapartida2"
        Me.btnBuscarContrapartida2.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarContrapartida2.TabIndex = 67
        Me.btnBuscarContrapartida2.UseVisualStyleBackColor = False
        '
        'btnBuscarContrapartida1
        '
        Me.btnBuscarContrapartida1.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarContrapartida1.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarContrapartida1.Location = New System.Drawing.Point(354, 68)
        Me.btnBuscarContrapartida1.Name = "btnBuscarContrapartida1"
        Me.btnBuscarContrapartida1.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarContrapartida1.TabIndex = 67
        Me.btnBuscarContrapartida1.UseVisualStyleBackColor = False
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
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(377, 54)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(93, 13)
        Me.Label14.TabIndex = 37
        Me.Label14.Text = "Tipo de operación"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(524, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Base Imponible"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(862, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Total factura"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(894, 55)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "% Ret."
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(942, 26)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(78, 20)
        Me.txtTotal.TabIndex = 36
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConceptoCuentaContrapartida4
        '
        Me.txtConceptoCuentaContrapartida4.Enabled = False
        Me.txtConceptoCuentaContrapartida4.Location = New System.Drawing.Point(87, 142)
        Me.txtConceptoCuentaContrapartida4.Name = "txtConceptoCuentaContrapartida4"
        Me.txtConceptoCuentaContrapartida4.Size = New System.Drawing.Size(268, 20)
        Me.txtConceptoCuentaContrapartida4.TabIndex = 39
        '
        'txtConceptoCuentaContrapartida3
        '
        Me.txtConceptoCuentaContrapartida3.Enabled = False
        Me.txtConceptoCuentaContrapartida3.Location = New System.Drawing.Point(87, 117)
        Me.txtConceptoCuentaContrapartida3.Name = "txtConceptoCuentaContrapartida3"
        Me.txtConceptoCuentaContrapartida3.Size = New System.Drawing.Size(268, 20)
        Me.txtConceptoCuentaContrapartida3.TabIndex = 39
        '
        'txtConceptoCuentaContrapartida2
        '
        Me.txtConceptoCuentaContrapartida2.Enabled = False
        Me.txtConceptoCuentaContrapartida2.Location = New System.Drawing.Point(87, 93)
        Me.txtConceptoCuentaContrapartida2.Name = "txtConceptoCuentaContrapartida2"
        Me.txtConceptoCuentaContrapartida2.Size = New System.Drawing.Size(268, 20)
        Me.txtConceptoCuentaContrapartida2.TabIndex = 39
        '
        'txtConceptoCuentaContrapartida1
        '
        Me.txtConceptoCuentaContrapartida1.Enabled = False
        Me.txtConceptoCuentaContrapartida1.Location = New System.Drawing.Point(87, 69)
        Me.txtConceptoCuentaContrapartida1.Name = "txtConceptoCuentaContrapartida1"
        Me.txtConceptoCuentaContrapartida1.Size = New System.Drawing.Size(268, 20)
        Me.txtConceptoCuentaContrapartida1.TabIndex = 39
        '
        'txtBase1
        '
        Me.txtBase1.Location = New System.Drawing.Point(521, 71)
        Me.txtBase1.Name = "txtBase1"
        Me.txtBase1.Size = New System.Drawing.Size(86, 20)
        Me.txtBase1.TabIndex = 39
        Me.txtBase1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(759, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "% R.E."
        '
        'txtTipoRe1
        '
        Me.txtTipoRe1.Location = New System.Drawing.Point(759, 71)
        Me.txtTipoRe1.Name = "txtTipoRe1"
        Me.txtTipoRe1.Size = New System.Drawing.Size(49, 20)
        Me.txtTipoRe1.TabIndex = 42
        Me.txtTipoRe1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(1023, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Modelos Afectados"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(959, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Cuota Ret."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(811, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "Cuota R.E."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(679, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Cuota IVA"
        '
        'txtBase2
        '
        Me.txtBase2.Location = New System.Drawing.Point(521, 95)
        Me.txtBase2.Name = "txtBase2"
        Me.txtBase2.Size = New System.Drawing.Size(86, 20)
        Me.txtBase2.TabIndex = 46
        Me.txtBase2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(614, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "% IVA"
        '
        'txtCuotaIva1
        '
        Me.txtCuotaIva1.Enabled = False
        Me.txtCuotaIva1.Location = New System.Drawing.Point(682, 71)
        Me.txtCuotaIva1.Name = "txtCuotaIva1"
        Me.txtCuotaIva1.Size = New System.Drawing.Size(71, 20)
        Me.txtCuotaIva1.TabIndex = 41
        Me.txtCuotaIva1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe1
        '
        Me.txtCuotaRe1.Enabled = False
        Me.txtCuotaRe1.Location = New System.Drawing.Point(814, 71)
        Me.txtCuotaRe1.Name = "txtCuotaRe1"
        Me.txtCuotaRe1.Size = New System.Drawing.Size(73, 20)
        Me.txtCuotaRe1.TabIndex = 43
        Me.txtCuotaRe1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe4
        '
        Me.txtTipoRe4.Location = New System.Drawing.Point(758, 143)
        Me.txtTipoRe4.Name = "txtTipoRe4"
        Me.txtTipoRe4.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRe4.TabIndex = 63
        Me.txtTipoRe4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtModelos4
        '
        Me.txtModelos4.Enabled = False
        Me.txtModelos4.Location = New System.Drawing.Point(1026, 142)
        Me.txtModelos4.Name = "txtModelos4"
        Me.txtModelos4.Size = New System.Drawing.Size(117, 20)
        Me.txtModelos4.TabIndex = 45
        Me.txtModelos4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtModelos2
        '
        Me.txtModelos2.Enabled = False
        Me.txtModelos2.Location = New System.Drawing.Point(1026, 94)
        Me.txtModelos2.Name = "txtModelos2"
        Me.txtModelos2.Size = New System.Drawing.Size(117, 20)
        Me.txtModelos2.TabIndex = 45
        Me.txtModelos2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtModelos3
        '
        Me.txtModelos3.Enabled = False
        Me.txtModelos3.Location = New System.Drawing.Point(1026, 119)
        Me.txtModelos3.Name = "txtModelos3"
        Me.txtModelos3.Size = New System.Drawing.Size(117, 20)
        Me.txtModelos3.TabIndex = 45
        Me.txtModelos3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtModelosTotal
        '
        Me.txtModelosTotal.ContextMenuStrip = Me.cmsModelosAfectados
        Me.txtModelosTotal.Location = New System.Drawing.Point(1026, 26)
        Me.txtModelosTotal.Name = "txtModelosTotal"
        Me.txtModelosTotal.ReadOnly = True
        Me.txtModelosTotal.Size = New System.Drawing.Size(117, 20)
        Me.txtModelosTotal.TabIndex = 67
        Me.txtModelosTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'txtModelos1
        '
        Me.txtModelos1.Enabled = False
        Me.txtModelos1.Location = New System.Drawing.Point(1026, 71)
        Me.txtModelos1.Name = "txtModelos1"
        Me.txtModelos1.Size = New System.Drawing.Size(117, 20)
        Me.txtModelos1.TabIndex = 45
        Me.txtModelos1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet1
        '
        Me.txtCuotaRet1.Enabled = False
        Me.txtCuotaRet1.Location = New System.Drawing.Point(960, 71)
        Me.txtCuotaRet1.Name = "txtCuotaRet1"
        Me.txtCuotaRet1.Size = New System.Drawing.Size(60, 20)
        Me.txtCuotaRet1.TabIndex = 45
        Me.txtCuotaRet1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBase3
        '
        Me.txtBase3.Location = New System.Drawing.Point(521, 119)
        Me.txtBase3.Name = "txtBase3"
        Me.txtBase3.Size = New System.Drawing.Size(86, 20)
        Me.txtBase3.TabIndex = 53
        Me.txtBase3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet4
        '
        Me.txtCuotaRet4.Enabled = False
        Me.txtCuotaRet4.Location = New System.Drawing.Point(960, 143)
        Me.txtCuotaRet4.Name = "txtCuotaRet4"
        Me.txtCuotaRet4.Size = New System.Drawing.Size(60, 20)
        Me.txtCuotaRet4.TabIndex = 66
        Me.txtCuotaRet4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva2
        '
        Me.txtCuotaIva2.Enabled = False
        Me.txtCuotaIva2.Location = New System.Drawing.Point(682, 95)
        Me.txtCuotaIva2.Name = "txtCuotaIva2"
        Me.txtCuotaIva2.Size = New System.Drawing.Size(71, 20)
        Me.txtCuotaIva2.TabIndex = 48
        Me.txtCuotaIva2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe4
        '
        Me.txtCuotaRe4.Enabled = False
        Me.txtCuotaRe4.Location = New System.Drawing.Point(814, 143)
        Me.txtCuotaRe4.Name = "txtCuotaRe4"
        Me.txtCuotaRe4.Size = New System.Drawing.Size(73, 20)
        Me.txtCuotaRe4.TabIndex = 64
        Me.txtCuotaRe4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe2
        '
        Me.txtCuotaRe2.Enabled = False
        Me.txtCuotaRe2.Location = New System.Drawing.Point(814, 95)
        Me.txtCuotaRe2.Name = "txtCuotaRe2"
        Me.txtCuotaRe2.Size = New System.Drawing.Size(73, 20)
        Me.txtCuotaRe2.TabIndex = 50
        Me.txtCuotaRe2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva4
        '
        Me.txtCuotaIva4.Enabled = False
        Me.txtCuotaIva4.Location = New System.Drawing.Point(682, 143)
        Me.txtCuotaIva4.Name = "txtCuotaIva4"
        Me.txtCuotaIva4.Size = New System.Drawing.Size(71, 20)
        Me.txtCuotaIva4.TabIndex = 62
        Me.txtCuotaIva4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet2
        '
        Me.txtCuotaRet2.Enabled = False
        Me.txtCuotaRet2.Location = New System.Drawing.Point(960, 95)
        Me.txtCuotaRet2.Name = "txtCuotaRet2"
        Me.txtCuotaRet2.Size = New System.Drawing.Size(60, 20)
        Me.txtCuotaRet2.TabIndex = 52
        Me.txtCuotaRet2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe3
        '
        Me.txtTipoRe3.Location = New System.Drawing.Point(758, 119)
        Me.txtTipoRe3.Name = "txtTipoRe3"
        Me.txtTipoRe3.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRe3.TabIndex = 56
        Me.txtTipoRe3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTipoRe2
        '
        Me.txtTipoRe2.Location = New System.Drawing.Point(758, 95)
        Me.txtTipoRe2.Name = "txtTipoRe2"
        Me.txtTipoRe2.Size = New System.Drawing.Size(50, 20)
        Me.txtTipoRe2.TabIndex = 49
        Me.txtTipoRe2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet3
        '
        Me.txtCuotaRet3.Enabled = False
        Me.txtCuotaRet3.Location = New System.Drawing.Point(960, 119)
        Me.txtCuotaRet3.Name = "txtCuotaRet3"
        Me.txtCuotaRet3.Size = New System.Drawing.Size(60, 20)
        Me.txtCuotaRet3.TabIndex = 59
        Me.txtCuotaRet3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBase4
        '
        Me.txtBase4.Location = New System.Drawing.Point(521, 143)
        Me.txtBase4.Name = "txtBase4"
        Me.txtBase4.Size = New System.Drawing.Size(86, 20)
        Me.txtBase4.TabIndex = 60
        Me.txtBase4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe3
        '
        Me.txtCuotaRe3.Enabled = False
        Me.txtCuotaRe3.Location = New System.Drawing.Point(814, 119)
        Me.txtCuotaRe3.Name = "txtCuotaRe3"
        Me.txtCuotaRe3.Size = New System.Drawing.Size(73, 20)
        Me.txtCuotaRe3.TabIndex = 57
        Me.txtCuotaRe3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva3
        '
        Me.txtCuotaIva3.Enabled = False
        Me.txtCuotaIva3.Location = New System.Drawing.Point(682, 119)
        Me.txtCuotaIva3.Name = "txtCuotaIva3"
        Me.txtCuotaIva3.Size = New System.Drawing.Size(71, 20)
        Me.txtCuotaIva3.TabIndex = 55
        Me.txtCuotaIva3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(922, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Fecha"
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(1115, 44)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(30, 18)
        Me.lbId.TabIndex = 84
        Me.lbId.Visible = False
        '
        'lbejercicio
        '
        Me.lbejercicio.ContextMenuStrip = Me.cmsEjercicio
        Me.lbejercicio.Location = New System.Drawing.Point(1000, 61)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(49, 13)
        Me.lbejercicio.TabIndex = 83
        '
        'cmsEjercicio
        '
        Me.cmsEjercicio.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EjercicioActualToolStripMenuItem})
        Me.cmsEjercicio.Name = "cmsEjercicio"
        Me.cmsEjercicio.Size = New System.Drawing.Size(154, 26)
        '
        'EjercicioActualToolStripMenuItem
        '
        Me.EjercicioActualToolStripMenuItem.Name = "EjercicioActualToolStripMenuItem"
        Me.EjercicioActualToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.EjercicioActualToolStripMenuItem.Text = "Ejercicio actual"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(966, 81)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(179, 20)
        Me.txtNumero.TabIndex = 82
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(966, 58)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 81
        '
        'pnEditor
        '
        Me.pnEditor.Controls.Add(Me.gb1)
        Me.pnEditor.Controls.Add(Me.gbSubcuenta)
        Me.pnEditor.Controls.Add(Me.txtFecha)
        Me.pnEditor.Controls.Add(Me.Label3)
        Me.pnEditor.Controls.Add(Me.txtNumero)
        Me.pnEditor.Controls.Add(Me.gbCalculo)
        Me.pnEditor.Controls.Add(Me.lbejercicio)
        Me.pnEditor.Controls.Add(Me.Label2)
        Me.pnEditor.Controls.Add(Me.lbId)
        Me.pnEditor.Location = New System.Drawing.Point(12, 9)
        Me.pnEditor.Name = "pnEditor"
        Me.pnEditor.Size = New System.Drawing.Size(1151, 305)
        Me.pnEditor.TabIndex = 86
        '
        'lvInterprete
        '
        Me.lvInterprete.AllowDrop = True
        Me.lvInterprete.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvInterprete.ContextMenuStrip = Me.cmsInterprete
        Me.lvInterprete.FullRowSelect = True
        Me.lvInterprete.GridLines = True
        Me.lvInterprete.HideSelection = False
        Me.lvInterprete.Location = New System.Drawing.Point(12, 316)
        Me.lvInterprete.Name = "lvInterprete"
        Me.lvInterprete.Size = New System.Drawing.Size(1152, 340)
        Me.lvInterprete.TabIndex = 87
        Me.lvInterprete.UseCompatibleStateImageBehavior = False
        Me.lvInterprete.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = ""
        Me.ColumnHeader13.Width = 0
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Fecha"
        Me.ColumnHeader14.Width = 70
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Documento"
        Me.ColumnHeader15.Width = 450
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Incidencia"
        Me.ColumnHeader16.Width = 610
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "idDuplicado"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Interpretado Ia"
        Me.ColumnHeader2.Width = 0
        '
        'cmsInterprete
        '
        Me.cmsInterprete.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EliminarToolStripMenuItem, Me.VerAsientoToolStripMenuItem, Me.VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem})
        Me.cmsInterprete.Name = "cmsInterprete"
        Me.cmsInterprete.Size = New System.Drawing.Size(307, 70)
        '
        'EliminarToolStripMenuItem
        '
        Me.EliminarToolStripMenuItem.Name = "EliminarToolStripMenuItem"
        Me.EliminarToolStripMenuItem.Size = New System.Drawing.Size(306, 22)
        Me.EliminarToolStripMenuItem.Text = "Eliminar"
        '
        'VerAsientoToolStripMenuItem
        '
        Me.VerAsientoToolStripMenuItem.Name = "VerAsientoToolStripMenuItem"
        Me.VerAsientoToolStripMenuItem.Size = New System.Drawing.Size(306, 22)
        Me.VerAsientoToolStripMenuItem.Text = "Ver asiento ya registrado"
        '
        'VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem
        '
        Me.VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem.Name = "VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem"
        Me.VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem.Size = New System.Drawing.Size(306, 22)
        Me.VincularDocumentoAlAsientoYaRegistradoToolStripMenuItem.Text = "Vincular documento al asiento ya registrado"
        '
        'cmsInterpretar
        '
        Me.cmsInterpretar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CentrarEInterpretarToolStripMenuItem})
        Me.cmsInterpretar.Name = "cmsInterpretar"
        Me.cmsInterpretar.Size = New System.Drawing.Size(181, 26)
        '
        'CentrarEInterpretarToolStripMenuItem
        '
        Me.CentrarEInterpretarToolStripMenuItem.Name = "CentrarEInterpretarToolStripMenuItem"
        Me.CentrarEInterpretarToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CentrarEInterpretarToolStripMenuItem.Text = "Centrar e interpretar"
        '
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'ofdBuscar
        '
        Me.ofdBuscar.FileName = "OpenFileDialog1"
        Me.ofdBuscar.Multiselect = True
        '
        'btnAñadirDocumento
        '
        Me.btnAñadirDocumento.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirDocumento.Location = New System.Drawing.Point(1136, 318)
        Me.btnAñadirDocumento.Name = "btnAñadirDocumento"
        Me.btnAñadirDocumento.Size = New System.Drawing.Size(26, 26)
        Me.btnAñadirDocumento.TabIndex = 115
        Me.btnAñadirDocumento.UseVisualStyleBackColor = True
        '
        'lbIdDuplicada
        '
        Me.lbIdDuplicada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdDuplicada.Location = New System.Drawing.Point(6, 0)
        Me.lbIdDuplicada.Name = "lbIdDuplicada"
        Me.lbIdDuplicada.Size = New System.Drawing.Size(30, 18)
        Me.lbIdDuplicada.TabIndex = 84
        Me.lbIdDuplicada.Visible = False
        '
        'lbInterprete
        '
        Me.lbInterprete.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInterprete.Location = New System.Drawing.Point(18, 15)
        Me.lbInterprete.Name = "lbInterprete"
        Me.lbInterprete.Size = New System.Drawing.Size(300, 29)
        Me.lbInterprete.TabIndex = 1
        '
        'pbInterprete
        '
        Me.pbInterprete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbInterprete.Location = New System.Drawing.Point(6, 43)
        Me.pbInterprete.Name = "pbInterprete"
        Me.pbInterprete.Size = New System.Drawing.Size(452, 600)
        Me.pbInterprete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbInterprete.TabIndex = 109
        Me.pbInterprete.TabStop = False
        '
        'pnControlesInterprete
        '
        Me.pnControlesInterprete.Controls.Add(Me.btnInterpretar)
        Me.pnControlesInterprete.Controls.Add(Me.btnGravar)
        Me.pnControlesInterprete.Controls.Add(Me.btnDescomponerPdf)
        Me.pnControlesInterprete.Controls.Add(Me.btnEliminarDocumento)
        Me.pnControlesInterprete.Controls.Add(Me.btnDescargarDocumento)
        Me.pnControlesInterprete.Controls.Add(Me.btnCentrarDocumento)
        Me.pnControlesInterprete.Controls.Add(Me.btnInterpretacionIa)
        Me.pnControlesInterprete.Controls.Add(Me.btnInterpretarAutomatico)
        Me.pnControlesInterprete.Location = New System.Drawing.Point(136, 8)
        Me.pnControlesInterprete.Name = "pnControlesInterprete"
        Me.pnControlesInterprete.Size = New System.Drawing.Size(320, 34)
        Me.pnControlesInterprete.TabIndex = 111
        '
        'btnInterpretar
        '
        Me.btnInterpretar.ContextMenuStrip = Me.cmsInterpretar
        Me.btnInterpretar.Image = My.Resources.Resources.edit_find_and_replace_2
        Me.btnInterpretar.Location = New System.Drawing.Point(252, 3)
        Me.btnInterpretar.Name = "btnInterpretar"
        Me.btnInterpretar.Size = New System.Drawing.Size(30, 30)
        Me.btnInterpretar.TabIndex = 107
        Me.btnInterpretar.UseVisualStyleBackColor = True
        '
        'btnGravar
        '
        Me.btnGravar.Image = My.Resources.Resources.dialog_accept
        Me.btnGravar.Location = New System.Drawing.Point(285, 3)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(30, 30)
        Me.btnGravar.TabIndex = 107
        Me.btnGravar.UseVisualStyleBackColor = True
        '
        'btnDescomponerPdf
        '
        Me.btnDescomponerPdf.Image = My.Resources.Resources.view_list_icons
        Me.btnDescomponerPdf.Location = New System.Drawing.Point(0, 4)
        Me.btnDescomponerPdf.Name = "btnDescomponerPdf"
        Me.btnDescomponerPdf.Size = New System.Drawing.Size(30, 30)
        Me.btnDescomponerPdf.TabIndex = 107
        Me.btnDescomponerPdf.UseVisualStyleBackColor = True
        Me.btnDescomponerPdf.Visible = False
        '
        'btnEliminarDocumento
        '
        Me.btnEliminarDocumento.Image = My.Resources.Resources.edit_delete_21
        Me.btnEliminarDocumento.Location = New System.Drawing.Point(201, 3)
        Me.btnEliminarDocumento.Name = "btnEliminarDocumento"
        Me.btnEliminarDocumento.Size = New System.Drawing.Size(30, 30)
        Me.btnEliminarDocumento.TabIndex = 107
        Me.btnEliminarDocumento.UseVisualStyleBackColor = True
        '
        'btnDescargarDocumento
        '
        Me.btnDescargarDocumento.Image = My.Resources.Resources.document_open_51
        Me.btnDescargarDocumento.Location = New System.Drawing.Point(164, 3)
        Me.btnDescargarDocumento.Name = "btnDescargarDocumento"
        Me.btnDescargarDocumento.Size = New System.Drawing.Size(30, 30)
        Me.btnDescargarDocumento.TabIndex = 107
        Me.btnDescargarDocumento.UseVisualStyleBackColor = True
        '
        'btnCentrarDocumento
        '
        Me.btnCentrarDocumento.Image = My.Resources.Resources.edit_5
        Me.btnCentrarDocumento.Location = New System.Drawing.Point(87, 3)
        Me.btnCentrarDocumento.Name = "btnCentrarDocumento"
        Me.btnCentrarDocumento.Size = New System.Drawing.Size(30, 30)
        Me.btnCentrarDocumento.TabIndex = 107
        Me.btnCentrarDocumento.UseVisualStyleBackColor = True
        Me.btnCentrarDocumento.Visible = False
        '
        'btnInterpretacionIa
        '
        Me.btnInterpretacionIa.Image = My.Resources.Resources.document_properties
        Me.btnInterpretacionIa.Location = New System.Drawing.Point(128, 3)
        Me.btnInterpretacionIa.Name = "btnInterpretacionIa"
        Me.btnInterpretacionIa.Size = New System.Drawing.Size(30, 30)
        Me.btnInterpretacionIa.TabIndex = 107
        Me.btnInterpretacionIa.UseVisualStyleBackColor = True
        Me.btnInterpretacionIa.Visible = False
        '
        'btnInterpretarAutomatico
        '
        Me.btnInterpretarAutomatico.Image = My.Resources.Resources.media_playback_start_71
        Me.btnInterpretarAutomatico.Location = New System.Drawing.Point(51, 3)
        Me.btnInterpretarAutomatico.Name = "btnInterpretarAutomatico"
        Me.btnInterpretarAutomatico.Size = New System.Drawing.Size(30, 30)
        Me.btnInterpretarAutomatico.TabIndex = 107
        Me.btnInterpretarAutomatico.UseVisualStyleBackColor = True
        Me.btnInterpretarAutomatico.Visible = False
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(0, 23)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(27, 21)
        Me.lbFila.TabIndex = 114
        Me.lbFila.Visible = False
        '
        'pnPaginas
        '
        Me.pnPaginas.Controls.Add(Me.lbTipoPdf)
        Me.pnPaginas.Controls.Add(Me.chAuto)
        Me.pnPaginas.Controls.Add(Me.lbTotalPaginas)
        Me.pnPaginas.Controls.Add(Me.lbPagina)
        Me.pnPaginas.Controls.Add(Me.btnMaginaMas)
        Me.pnPaginas.Controls.Add(Me.btnPaginaMenos)
        Me.pnPaginas.Location = New System.Drawing.Point(264, 44)
        Me.pnPaginas.Name = "pnPaginas"
        Me.pnPaginas.Size = New System.Drawing.Size(194, 19)
        Me.pnPaginas.TabIndex = 115
        '
        'lbTipoPdf
        '
        Me.lbTipoPdf.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipoPdf.Location = New System.Drawing.Point(3, 4)
        Me.lbTipoPdf.Name = "lbTipoPdf"
        Me.lbTipoPdf.Size = New System.Drawing.Size(51, 10)
        Me.lbTipoPdf.TabIndex = 84
        Me.lbTipoPdf.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chAuto
        '
        Me.chAuto.AutoSize = True
        Me.chAuto.Checked = True
        Me.chAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chAuto.Location = New System.Drawing.Point(143, 2)
        Me.chAuto.Name = "chAuto"
        Me.chAuto.Size = New System.Drawing.Size(48, 16)
        Me.chAuto.TabIndex = 2
        Me.chAuto.Text = "Auto"
        Me.chAuto.UseVisualStyleBackColor = True
        '
        'lbTotalPaginas
        '
        Me.lbTotalPaginas.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalPaginas.Location = New System.Drawing.Point(110, 4)
        Me.lbTotalPaginas.Name = "lbTotalPaginas"
        Me.lbTotalPaginas.Size = New System.Drawing.Size(22, 10)
        Me.lbTotalPaginas.TabIndex = 1
        Me.lbTotalPaginas.Text = "/10"
        Me.lbTotalPaginas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbPagina
        '
        Me.lbPagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPagina.Location = New System.Drawing.Point(77, 4)
        Me.lbPagina.Name = "lbPagina"
        Me.lbPagina.Size = New System.Drawing.Size(11, 10)
        Me.lbPagina.TabIndex = 1
        Me.lbPagina.Text = "1"
        Me.lbPagina.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMaginaMas
        '
        Me.btnMaginaMas.Image = My.Resources.Resources.arrow_right
        Me.btnMaginaMas.Location = New System.Drawing.Point(90, 0)
        Me.btnMaginaMas.Name = "btnMaginaMas"
        Me.btnMaginaMas.Size = New System.Drawing.Size(20, 20)
        Me.btnMaginaMas.TabIndex = 0
        Me.btnMaginaMas.UseVisualStyleBackColor = True
        '
        'btnPaginaMenos
        '
        Me.btnPaginaMenos.Image = My.Resources.Resources._1leftarrow
        Me.btnPaginaMenos.Location = New System.Drawing.Point(57, 0)
        Me.btnPaginaMenos.Name = "btnPaginaMenos"
        Me.btnPaginaMenos.Size = New System.Drawing.Size(20, 20)
        Me.btnPaginaMenos.TabIndex = 0
        Me.btnPaginaMenos.UseVisualStyleBackColor = True
        '
        'gbInterprete
        '
        Me.gbInterprete.BackColor = System.Drawing.Color.White
        Me.gbInterprete.Controls.Add(Me.pnPaginas)
        Me.gbInterprete.Controls.Add(Me.lbFila)
        Me.gbInterprete.Controls.Add(Me.pnControlesInterprete)
        Me.gbInterprete.Controls.Add(Me.pbInterprete)
        Me.gbInterprete.Controls.Add(Me.lbInterprete)
        Me.gbInterprete.Controls.Add(Me.lbIdDuplicada)
        Me.gbInterprete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbInterprete.ForeColor = System.Drawing.Color.Blue
        Me.gbInterprete.Location = New System.Drawing.Point(1169, 9)
        Me.gbInterprete.Name = "gbInterprete"
        Me.gbInterprete.Size = New System.Drawing.Size(462, 647)
        Me.gbInterprete.TabIndex = 110
        Me.gbInterprete.TabStop = False
        '
        'btnEliminar
        '
        Me.btnEliminar.Image = My.Resources.Resources.delete16
        Me.btnEliminar.Location = New System.Drawing.Point(1109, 318)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(26, 26)
        Me.btnEliminar.TabIndex = 115
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'frmEditarAsientoInterprete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1635, 658)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.btnAñadirDocumento)
        Me.Controls.Add(Me.gbInterprete)
        Me.Controls.Add(Me.lvInterprete)
        Me.Controls.Add(Me.pnEditor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarAsientoInterprete"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Interprete +"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.gbSubcuenta.ResumeLayout(False)
        Me.gbSubcuenta.PerformLayout()
        Me.gbCalculo.ResumeLayout(False)
        Me.gbCalculo.PerformLayout()
        Me.cmsModelosAfectados.ResumeLayout(False)
        Me.cmsEjercicio.ResumeLayout(False)
        Me.pnEditor.ResumeLayout(False)
        Me.pnEditor.PerformLayout()
        Me.cmsInterprete.ResumeLayout(False)
        Me.cmsInterpretar.ResumeLayout(False)
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnControlesInterprete.ResumeLayout(False)
        Me.pnPaginas.ResumeLayout(False)
        Me.pnPaginas.PerformLayout()
        Me.gbInterprete.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
