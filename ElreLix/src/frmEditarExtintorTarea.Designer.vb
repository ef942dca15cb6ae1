<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarExtintorTarea
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtNombreComercial = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.lbid = New System.Windows.Forms.Label()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.gbInspeccionAlarmas = New System.Windows.Forms.GroupBox()
        Me.pbInspeccionAlarmas = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.gbInspeccionExtintores = New System.Windows.Forms.GroupBox()
        Me.pbInspeccionExtintores = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.gbInspeccionSeñalizacion = New System.Windows.Forms.GroupBox()
        Me.pbInspeccionSeñalizacion = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.gbCertificadoOperaciones = New System.Windows.Forms.GroupBox()
        Me.pbCertificadoOperaciones = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gbInspeccionBies = New System.Windows.Forms.GroupBox()
        Me.pbInspeccionBies = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gbParteTrabajo = New System.Windows.Forms.GroupBox()
        Me.pbParteTrabajo = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNotas = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.gbInspeccionAlarmas.SuspendLayout()
        CType(Me.pbInspeccionAlarmas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInspeccionExtintores.SuspendLayout()
        CType(Me.pbInspeccionExtintores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInspeccionSeñalizacion.SuspendLayout()
        CType(Me.pbInspeccionSeñalizacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCertificadoOperaciones.SuspendLayout()
        CType(Me.pbCertificadoOperaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInspeccionBies.SuspendLayout()
        CType(Me.pbInspeccionBies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbParteTrabajo.SuspendLayout()
        CType(Me.pbParteTrabajo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtNombreComercial)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.btnBuscarCliente)
        Me.GroupBox2.Controls.Add(Me.txtCif)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 129)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(549, 159)
        Me.GroupBox2.TabIndex = 76
        Me.GroupBox2.TabStop = False
        '
        'txtNombreComercial
        '
        Me.txtNombreComercial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtNombreComercial.FormattingEnabled = True
        Me.txtNombreComercial.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE"})
        Me.txtNombreComercial.Location = New System.Drawing.Point(119, 17)
        Me.txtNombreComercial.Name = "txtNombreComercial"
        Me.txtNombreComercial.Size = New System.Drawing.Size(421, 21)
        Me.txtNombreComercial.TabIndex = 51
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lbidcliente)
        Me.GroupBox4.Controls.Add(Me.lbCif)
        Me.GroupBox4.Controls.Add(Me.lbPoblacion)
        Me.GroupBox4.Controls.Add(Me.lbdireccion)
        Me.GroupBox4.Controls.Add(Me.lbCliente)
        Me.GroupBox4.Location = New System.Drawing.Point(276, 44)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 107)
        Me.GroupBox4.TabIndex = 49
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Datos de Cliente"
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(226, 81)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(27, 15)
        Me.lbidcliente.TabIndex = 2
        Me.lbidcliente.Visible = False
        '
        'lbCif
        '
        Me.lbCif.Location = New System.Drawing.Point(13, 71)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(240, 15)
        Me.lbCif.TabIndex = 2
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(13, 56)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacion.TabIndex = 2
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(13, 41)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(240, 15)
        Me.lbdireccion.TabIndex = 2
        '
        'lbCliente
        '
        Me.lbCliente.Location = New System.Drawing.Point(13, 26)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(240, 15)
        Me.lbCliente.TabIndex = 2
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(93, 17)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 48
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(7, 18)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 47
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(448, 32)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(27, 15)
        Me.lbid.TabIndex = 70
        Me.lbid.Visible = False
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(7, 567)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 74
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.gbInspeccionAlarmas)
        Me.GroupBox3.Controls.Add(Me.gbInspeccionExtintores)
        Me.GroupBox3.Controls.Add(Me.gbInspeccionSeñalizacion)
        Me.GroupBox3.Controls.Add(Me.gbCertificadoOperaciones)
        Me.GroupBox3.Controls.Add(Me.gbInspeccionBies)
        Me.GroupBox3.Controls.Add(Me.gbParteTrabajo)
        Me.GroupBox3.Controls.Add(Me.txtNotas)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 290)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(549, 271)
        Me.GroupBox3.TabIndex = 71
        Me.GroupBox3.TabStop = False
        '
        'gbInspeccionAlarmas
        '
        Me.gbInspeccionAlarmas.Controls.Add(Me.pbInspeccionAlarmas)
        Me.gbInspeccionAlarmas.Controls.Add(Me.Label9)
        Me.gbInspeccionAlarmas.Location = New System.Drawing.Point(5, 172)
        Me.gbInspeccionAlarmas.Name = "gbInspeccionAlarmas"
        Me.gbInspeccionAlarmas.Size = New System.Drawing.Size(535, 33)
        Me.gbInspeccionAlarmas.TabIndex = 1
        Me.gbInspeccionAlarmas.TabStop = False
        '
        'pbInspeccionAlarmas
        '
        Me.pbInspeccionAlarmas.Image = My.Resources.Resources.dialog_accept1
        Me.pbInspeccionAlarmas.Location = New System.Drawing.Point(511, 10)
        Me.pbInspeccionAlarmas.Name = "pbInspeccionAlarmas"
        Me.pbInspeccionAlarmas.Size = New System.Drawing.Size(20, 20)
        Me.pbInspeccionAlarmas.TabIndex = 10
        Me.pbInspeccionAlarmas.TabStop = False
        Me.pbInspeccionAlarmas.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(13, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(139, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Inspección de Alarmas:"
        '
        'gbInspeccionExtintores
        '
        Me.gbInspeccionExtintores.Controls.Add(Me.pbInspeccionExtintores)
        Me.gbInspeccionExtintores.Controls.Add(Me.Label6)
        Me.gbInspeccionExtintores.Location = New System.Drawing.Point(5, 73)
        Me.gbInspeccionExtintores.Name = "gbInspeccionExtintores"
        Me.gbInspeccionExtintores.Size = New System.Drawing.Size(535, 33)
        Me.gbInspeccionExtintores.TabIndex = 1
        Me.gbInspeccionExtintores.TabStop = False
        '
        'pbInspeccionExtintores
        '
        Me.pbInspeccionExtintores.Image = My.Resources.Resources.dialog_accept1
        Me.pbInspeccionExtintores.Location = New System.Drawing.Point(511, 10)
        Me.pbInspeccionExtintores.Name = "pbInspeccionExtintores"
        Me.pbInspeccionExtintores.Size = New System.Drawing.Size(20, 20)
        Me.pbInspeccionExtintores.TabIndex = 10
        Me.pbInspeccionExtintores.TabStop = False
        Me.pbInspeccionExtintores.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(147, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Inspección de Extintores"
        '
        'gbInspeccionSeñalizacion
        '
        Me.gbInspeccionSeñalizacion.Controls.Add(Me.pbInspeccionSeñalizacion)
        Me.gbInspeccionSeñalizacion.Controls.Add(Me.Label8)
        Me.gbInspeccionSeñalizacion.Location = New System.Drawing.Point(5, 139)
        Me.gbInspeccionSeñalizacion.Name = "gbInspeccionSeñalizacion"
        Me.gbInspeccionSeñalizacion.Size = New System.Drawing.Size(535, 33)
        Me.gbInspeccionSeñalizacion.TabIndex = 1
        Me.gbInspeccionSeñalizacion.TabStop = False
        '
        'pbInspeccionSeñalizacion
        '
        Me.pbInspeccionSeñalizacion.Image = My.Resources.Resources.dialog_accept1
        Me.pbInspeccionSeñalizacion.Location = New System.Drawing.Point(511, 10)
        Me.pbInspeccionSeñalizacion.Name = "pbInspeccionSeñalizacion"
        Me.pbInspeccionSeñalizacion.Size = New System.Drawing.Size(20, 20)
        Me.pbInspeccionSeñalizacion.TabIndex = 10
        Me.pbInspeccionSeñalizacion.TabStop = False
        Me.pbInspeccionSeñalizacion.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(167, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Inspección de Señalización:"
        '
        'gbCertificadoOperaciones
        '
        Me.gbCertificadoOperaciones.Controls.Add(Me.pbCertificadoOperaciones)
        Me.gbCertificadoOperaciones.Controls.Add(Me.Label5)
        Me.gbCertificadoOperaciones.Location = New System.Drawing.Point(5, 40)
        Me.gbCertificadoOperaciones.Name = "gbCertificadoOperaciones"
        Me.gbCertificadoOperaciones.Size = New System.Drawing.Size(535, 33)
        Me.gbCertificadoOperaciones.TabIndex = 1
        Me.gbCertificadoOperaciones.TabStop = False
        '
        'pbCertificadoOperaciones
        '
        Me.pbCertificadoOperaciones.Image = My.Resources.Resources.dialog_accept1
        Me.pbCertificadoOperaciones.Location = New System.Drawing.Point(511, 10)
        Me.pbCertificadoOperaciones.Name = "pbCertificadoOperaciones"
        Me.pbCertificadoOperaciones.Size = New System.Drawing.Size(20, 20)
        Me.pbCertificadoOperaciones.TabIndex = 10
        Me.pbCertificadoOperaciones.TabStop = False
        Me.pbCertificadoOperaciones.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(163, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Certificado de operaciones:"
        '
        'gbInspeccionBies
        '
        Me.gbInspeccionBies.Controls.Add(Me.pbInspeccionBies)
        Me.gbInspeccionBies.Controls.Add(Me.Label7)
        Me.gbInspeccionBies.Location = New System.Drawing.Point(5, 106)
        Me.gbInspeccionBies.Name = "gbInspeccionBies"
        Me.gbInspeccionBies.Size = New System.Drawing.Size(535, 33)
        Me.gbInspeccionBies.TabIndex = 1
        Me.gbInspeccionBies.TabStop = False
        '
        'pbInspeccionBies
        '
        Me.pbInspeccionBies.Image = My.Resources.Resources.dialog_accept1
        Me.pbInspeccionBies.Location = New System.Drawing.Point(511, 10)
        Me.pbInspeccionBies.Name = "pbInspeccionBies"
        Me.pbInspeccionBies.Size = New System.Drawing.Size(20, 20)
        Me.pbInspeccionBies.TabIndex = 10
        Me.pbInspeccionBies.TabStop = False
        Me.pbInspeccionBies.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(13, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Inspección de B.I.E.S."
        '
        'gbParteTrabajo
        '
        Me.gbParteTrabajo.Controls.Add(Me.pbParteTrabajo)
        Me.gbParteTrabajo.Controls.Add(Me.Label4)
        Me.gbParteTrabajo.Location = New System.Drawing.Point(5, 7)
        Me.gbParteTrabajo.Name = "gbParteTrabajo"
        Me.gbParteTrabajo.Size = New System.Drawing.Size(535, 33)
        Me.gbParteTrabajo.TabIndex = 1
        Me.gbParteTrabajo.TabStop = False
        '
        'pbParteTrabajo
        '
        Me.pbParteTrabajo.Image = My.Resources.Resources.dialog_accept1
        Me.pbParteTrabajo.Location = New System.Drawing.Point(511, 10)
        Me.pbParteTrabajo.Name = "pbParteTrabajo"
        Me.pbParteTrabajo.Size = New System.Drawing.Size(20, 20)
        Me.pbParteTrabajo.TabIndex = 10
        Me.pbParteTrabajo.TabStop = False
        Me.pbParteTrabajo.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Parte de trabajo:"
        '
        'txtNotas
        '
        Me.txtNotas.Location = New System.Drawing.Point(5, 209)
        Me.txtNotas.Multiline = True
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.Size = New System.Drawing.Size(535, 54)
        Me.txtNotas.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtSerie)
        Me.GroupBox1.Controls.Add(Me.txtNumero)
        Me.GroupBox1.Controls.Add(Me.txtFecha)
        Me.GroupBox1.Controls.Add(Me.lbejercicio)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 89)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(549, 40)
        Me.GroupBox1.TabIndex = 73
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Numero/Serie:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(442, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(148, 14)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(43, 20)
        Me.txtSerie.TabIndex = 8
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(89, 14)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(57, 20)
        Me.txtNumero.TabIndex = 8
        Me.txtNumero.Text = "1"
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(482, 14)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 8
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(515, 17)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(558, 25)
        Me.ToolStrip1.TabIndex = 72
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
        Me.btmImprimir.Text = "Imprimir"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar en PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator2.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Blue
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(4, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(552, 16)
        Me.Label2.TabIndex = 75
        Me.Label2.Text = "Tarea"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Controls.Add(Me.Label10)
        Me.gb1.Location = New System.Drawing.Point(6, 49)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(550, 40)
        Me.gb1.TabIndex = 77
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
        Me.txtActividad.Size = New System.Drawing.Size(481, 21)
        Me.txtActividad.TabIndex = 95
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "Actividad:"
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Location = New System.Drawing.Point(333, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 15)
        Me.Label10.TabIndex = 2
        Me.Label10.Visible = False
        '
        'frmEditarExtintorTarea
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(558, 587)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarExtintorTarea"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Tarea"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gbInspeccionAlarmas.ResumeLayout(False)
        Me.gbInspeccionAlarmas.PerformLayout()
        CType(Me.pbInspeccionAlarmas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInspeccionExtintores.ResumeLayout(False)
        Me.gbInspeccionExtintores.PerformLayout()
        CType(Me.pbInspeccionExtintores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInspeccionSeñalizacion.ResumeLayout(False)
        Me.gbInspeccionSeñalizacion.PerformLayout()
        CType(Me.pbInspeccionSeñalizacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCertificadoOperaciones.ResumeLayout(False)
        Me.gbCertificadoOperaciones.PerformLayout()
        CType(Me.pbCertificadoOperaciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInspeccionBies.ResumeLayout(False)
        Me.gbInspeccionBies.PerformLayout()
        CType(Me.pbInspeccionBies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbParteTrabajo.ResumeLayout(False)
        Me.gbParteTrabajo.PerformLayout()
        CType(Me.pbParteTrabajo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtNombreComercial As ComboBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lbidcliente As Label
    Friend WithEvents lbCif As Label
    Friend WithEvents lbPoblacion As Label
    Friend WithEvents lbdireccion As Label
    Friend WithEvents lbCliente As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents txtCif As TextBox
    Friend WithEvents lbid As Label
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents gbInspeccionAlarmas As GroupBox
    Friend WithEvents pbInspeccionAlarmas As PictureBox
    Friend WithEvents Label9 As Label
    Friend WithEvents gbInspeccionExtintores As GroupBox
    Friend WithEvents pbInspeccionExtintores As PictureBox
    Friend WithEvents Label6 As Label
    Friend WithEvents gbInspeccionSeñalizacion As GroupBox
    Friend WithEvents pbInspeccionSeñalizacion As PictureBox
    Friend WithEvents Label8 As Label
    Friend WithEvents gbCertificadoOperaciones As GroupBox
    Friend WithEvents pbCertificadoOperaciones As PictureBox
    Friend WithEvents Label5 As Label
    Friend WithEvents gbInspeccionBies As GroupBox
    Friend WithEvents pbInspeccionBies As PictureBox
    Friend WithEvents Label7 As Label
    Friend WithEvents gbParteTrabajo As GroupBox
    Friend WithEvents pbParteTrabajo As PictureBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtNotas As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents Label2 As Label
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label10 As Label
End Class
