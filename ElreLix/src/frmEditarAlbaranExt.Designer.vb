<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarAlbaranExt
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
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.chFacturado = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnImportarPresupuesto = New System.Windows.Forms.Button()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtObra = New System.Windows.Forms.TextBox()
        Me.txtNombreComercial = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.chRecargo = New System.Windows.Forms.CheckBox()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnEnviarEmail = New System.Windows.Forms.ToolStripButton()
        Me.gb4 = New System.Windows.Forms.GroupBox()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.btnModificarEspecificaciones = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtEspecificaciones = New System.Windows.Forms.TextBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbidProyecto = New System.Windows.Forms.Label()
        Me.btnEliminarPartida = New System.Windows.Forms.Button()
        Me.btnModificarPartida = New System.Windows.Forms.Button()
        Me.btnAñadirPartida = New System.Windows.Forms.Button()
        Me.lvTotales = New System.Windows.Forms.ListView()
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.gbFirmaCliente = New System.Windows.Forms.GroupBox()
        Me.pbFirma = New System.Windows.Forms.PictureBox()
        Me.gb2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb4.SuspendLayout()
        Me.gb3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.gbFirmaCliente.SuspendLayout()
        CType(Me.pbFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(15, 688)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 74
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'chFacturado
        '
        Me.chFacturado.AutoSize = True
        Me.chFacturado.BackColor = System.Drawing.Color.Green
        Me.chFacturado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chFacturado.ForeColor = System.Drawing.Color.Pink
        Me.chFacturado.Location = New System.Drawing.Point(1130, 27)
        Me.chFacturado.Name = "chFacturado"
        Me.chFacturado.Size = New System.Drawing.Size(111, 17)
        Me.chFacturado.TabIndex = 76
        Me.chFacturado.Text = "Pte de facturar"
        Me.chFacturado.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Green
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1250, 18)
        Me.Label2.TabIndex = 75
        Me.Label2.Text = "Albaran"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnImportarPresupuesto
        '
        Me.btnImportarPresupuesto.BackColor = System.Drawing.SystemColors.Control
        Me.btnImportarPresupuesto.Image = My.Resources.Resources.application_put
        Me.btnImportarPresupuesto.Location = New System.Drawing.Point(1136, 12)
        Me.btnImportarPresupuesto.Name = "btnImportarPresupuesto"
        Me.btnImportarPresupuesto.Size = New System.Drawing.Size(23, 23)
        Me.btnImportarPresupuesto.TabIndex = 5
        Me.btnImportarPresupuesto.UseVisualStyleBackColor = False
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.Label4)
        Me.gb2.Controls.Add(Me.txtObra)
        Me.gb2.Controls.Add(Me.txtNombreComercial)
        Me.gb2.Controls.Add(Me.GroupBox4)
        Me.gb2.Controls.Add(Me.btnBuscarCliente)
        Me.gb2.Controls.Add(Me.txtCif)
        Me.gb2.Location = New System.Drawing.Point(6, 84)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(1009, 122)
        Me.gb2.TabIndex = 70
        Me.gb2.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Obra:"
        '
        'txtObra
        '
        Me.txtObra.Location = New System.Drawing.Point(45, 95)
        Me.txtObra.Name = "txtObra"
        Me.txtObra.Size = New System.Drawing.Size(687, 20)
        Me.txtObra.TabIndex = 47
        '
        'txtNombreComercial
        '
        Me.txtNombreComercial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtNombreComercial.FormattingEnabled = True
        Me.txtNombreComercial.Location = New System.Drawing.Point(121, 18)
        Me.txtNombreComercial.Name = "txtNombreComercial"
        Me.txtNombreComercial.Size = New System.Drawing.Size(611, 21)
        Me.txtNombreComercial.TabIndex = 46
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lbidcliente)
        Me.GroupBox4.Controls.Add(Me.lbCif)
        Me.GroupBox4.Controls.Add(Me.lbPoblacion)
        Me.GroupBox4.Controls.Add(Me.lbdireccion)
        Me.GroupBox4.Controls.Add(Me.lbCliente)
        Me.GroupBox4.Controls.Add(Me.chRecargo)
        Me.GroupBox4.Location = New System.Drawing.Point(738, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 107)
        Me.GroupBox4.TabIndex = 29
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
        Me.lbCif.Location = New System.Drawing.Point(13, 65)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(240, 15)
        Me.lbCif.TabIndex = 2
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(13, 50)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacion.TabIndex = 2
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(13, 35)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(240, 15)
        Me.lbdireccion.TabIndex = 2
        '
        'lbCliente
        '
        Me.lbCliente.Location = New System.Drawing.Point(13, 20)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(240, 15)
        Me.lbCliente.TabIndex = 2
        '
        'chRecargo
        '
        Me.chRecargo.AutoSize = True
        Me.chRecargo.Location = New System.Drawing.Point(13, 84)
        Me.chRecargo.Name = "chRecargo"
        Me.chRecargo.Size = New System.Drawing.Size(113, 17)
        Me.chRecargo.TabIndex = 1
        Me.chRecargo.Text = "Rec. Equivalencia"
        Me.chRecargo.UseVisualStyleBackColor = True
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(95, 18)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 28
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(9, 19)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 0
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Controls.Add(Me.lbId)
        Me.gb1.Location = New System.Drawing.Point(6, 44)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(1247, 40)
        Me.gb1.TabIndex = 73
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
        Me.txtActividad.Size = New System.Drawing.Size(1178, 21)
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
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(333, 1)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(61, 15)
        Me.lbId.TabIndex = 2
        Me.lbId.Visible = False
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(91, 18)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Numero/Serie:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'txtSerie
        '
        Me.txtSerie.Location = New System.Drawing.Point(156, 43)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(65, 20)
        Me.txtSerie.TabIndex = 8
        Me.txtSerie.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(91, 43)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(65, 20)
        Me.txtNumero.TabIndex = 8
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(124, 21)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.ToolStripSeparator2, Me.btnEnviarEmail})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1259, 25)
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
        Me.btnAñadir.Visible = False
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = My.Resources.Resources.dialog_close_2
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar factura"
        Me.btnEliminar.Visible = False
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
        '
        'btnEnviarEmail
        '
        Me.btnEnviarEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarEmail.Image = My.Resources.Resources.email_go
        Me.btnEnviarEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnviarEmail.Name = "btnEnviarEmail"
        Me.btnEnviarEmail.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarEmail.Text = "Enviar por email"
        '
        'gb4
        '
        Me.gb4.Controls.Add(Me.Label3)
        Me.gb4.Controls.Add(Me.lbejercicio)
        Me.gb4.Controls.Add(Me.txtFecha)
        Me.gb4.Controls.Add(Me.Label1)
        Me.gb4.Controls.Add(Me.txtSerie)
        Me.gb4.Controls.Add(Me.txtNumero)
        Me.gb4.Location = New System.Drawing.Point(1021, 84)
        Me.gb4.Name = "gb4"
        Me.gb4.Size = New System.Drawing.Size(232, 122)
        Me.gb4.TabIndex = 78
        Me.gb4.TabStop = False
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.gbFirmaCliente)
        Me.gb3.Controls.Add(Me.Label12)
        Me.gb3.Controls.Add(Me.btnImportarPresupuesto)
        Me.gb3.Controls.Add(Me.txtTotal)
        Me.gb3.Controls.Add(Me.btnModificarEspecificaciones)
        Me.gb3.Controls.Add(Me.GroupBox5)
        Me.gb3.Controls.Add(Me.lvListado)
        Me.gb3.Controls.Add(Me.lbidProyecto)
        Me.gb3.Controls.Add(Me.btnEliminarPartida)
        Me.gb3.Controls.Add(Me.btnModificarPartida)
        Me.gb3.Controls.Add(Me.btnAñadirPartida)
        Me.gb3.Controls.Add(Me.lvTotales)
        Me.gb3.Location = New System.Drawing.Point(6, 208)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(1247, 507)
        Me.gb3.TabIndex = 79
        Me.gb3.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(734, 483)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(353, 16)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "Total albaran..............................................................."
        '
        'txtTotal
        '
        Me.txtTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(1127, 479)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(114, 22)
        Me.txtTotal.TabIndex = 72
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnModificarEspecificaciones
        '
        Me.btnModificarEspecificaciones.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarEspecificaciones.Image = My.Resources.Resources.draw_freehand
        Me.btnModificarEspecificaciones.Location = New System.Drawing.Point(712, 399)
        Me.btnModificarEspecificaciones.Name = "btnModificarEspecificaciones"
        Me.btnModificarEspecificaciones.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarEspecificaciones.TabIndex = 15
        Me.btnModificarEspecificaciones.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtEspecificaciones)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 399)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(719, 102)
        Me.GroupBox5.TabIndex = 71
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Especificaciones"
        '
        'txtEspecificaciones
        '
        Me.txtEspecificaciones.BackColor = System.Drawing.Color.White
        Me.txtEspecificaciones.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEspecificaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEspecificaciones.Location = New System.Drawing.Point(6, 15)
        Me.txtEspecificaciones.Multiline = True
        Me.txtEspecificaciones.Name = "txtEspecificaciones"
        Me.txtEspecificaciones.ReadOnly = True
        Me.txtEspecificaciones.Size = New System.Drawing.Size(707, 81)
        Me.txtEspecificaciones.TabIndex = 66
        '
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 41)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(1235, 352)
        Me.lvListado.TabIndex = 18
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "referencia"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 320
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Detalle"
        Me.ColumnHeader2.Width = 450
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cant."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 50
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Precio"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Subtotal"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Dto"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 50
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Total"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "IVA"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 50
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Ret."
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 50
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "idProducto"
        Me.ColumnHeader11.Width = 0
        '
        'lbidProyecto
        '
        Me.lbidProyecto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidProyecto.Location = New System.Drawing.Point(661, 12)
        Me.lbidProyecto.Name = "lbidProyecto"
        Me.lbidProyecto.Size = New System.Drawing.Size(30, 13)
        Me.lbidProyecto.TabIndex = 17
        Me.lbidProyecto.Visible = False
        '
        'btnEliminarPartida
        '
        Me.btnEliminarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarPartida.Location = New System.Drawing.Point(1169, 12)
        Me.btnEliminarPartida.Name = "btnEliminarPartida"
        Me.btnEliminarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarPartida.TabIndex = 5
        Me.btnEliminarPartida.UseVisualStyleBackColor = False
        '
        'btnModificarPartida
        '
        Me.btnModificarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarPartida.Location = New System.Drawing.Point(1194, 12)
        Me.btnModificarPartida.Name = "btnModificarPartida"
        Me.btnModificarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarPartida.TabIndex = 4
        Me.btnModificarPartida.UseVisualStyleBackColor = False
        '
        'btnAñadirPartida
        '
        Me.btnAñadirPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirPartida.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirPartida.Location = New System.Drawing.Point(1218, 12)
        Me.btnAñadirPartida.Name = "btnAñadirPartida"
        Me.btnAñadirPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirPartida.TabIndex = 3
        Me.btnAñadirPartida.UseVisualStyleBackColor = False
        '
        'lvTotales
        '
        Me.lvTotales.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvTotales.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29})
        Me.lvTotales.FullRowSelect = True
        Me.lvTotales.GridLines = True
        Me.lvTotales.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTotales.HideSelection = False
        Me.lvTotales.Location = New System.Drawing.Point(731, 399)
        Me.lvTotales.Name = "lvTotales"
        Me.lvTotales.Size = New System.Drawing.Size(510, 76)
        Me.lvTotales.TabIndex = 10
        Me.lvTotales.UseCompatibleStateImageBehavior = False
        Me.lvTotales.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "id"
        Me.ColumnHeader21.Width = 0
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "B. Imponible"
        Me.ColumnHeader22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader22.Width = 90
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "%"
        Me.ColumnHeader23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader23.Width = 40
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "IVA"
        Me.ColumnHeader24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader24.Width = 70
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "%"
        Me.ColumnHeader25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader25.Width = 40
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "R.E."
        Me.ColumnHeader26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader26.Width = 70
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "%"
        Me.ColumnHeader27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader27.Width = 40
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "Ret."
        Me.ColumnHeader28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader28.Width = 70
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Total"
        Me.ColumnHeader29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader29.Width = 90
        '
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'gbFirmaCliente
        '
        Me.gbFirmaCliente.Controls.Add(Me.pbFirma)
        Me.gbFirmaCliente.Location = New System.Drawing.Point(6, 399)
        Me.gbFirmaCliente.Name = "gbFirmaCliente"
        Me.gbFirmaCliente.Size = New System.Drawing.Size(187, 102)
        Me.gbFirmaCliente.TabIndex = 74
        Me.gbFirmaCliente.TabStop = False
        Me.gbFirmaCliente.Text = "Firma cliente"
        Me.gbFirmaCliente.Visible = False
        '
        'pbFirma
        '
        Me.pbFirma.Location = New System.Drawing.Point(6, 13)
        Me.pbFirma.Name = "pbFirma"
        Me.pbFirma.Size = New System.Drawing.Size(179, 84)
        Me.pbFirma.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbFirma.TabIndex = 70
        Me.pbFirma.TabStop = False
        '
        'frmEditarAlbaranExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1259, 721)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.gb4)
        Me.Controls.Add(Me.chFacturado)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarAlbaranExt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Albaran"
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb4.ResumeLayout(False)
        Me.gb4.PerformLayout()
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.gbFirmaCliente.ResumeLayout(False)
        CType(Me.pbFirma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents chFacturado As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnImportarPresupuesto As Button
    Friend WithEvents gb2 As GroupBox
    Friend WithEvents txtNombreComercial As ComboBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lbidcliente As Label
    Friend WithEvents lbCif As Label
    Friend WithEvents lbPoblacion As Label
    Friend WithEvents lbdireccion As Label
    Friend WithEvents lbCliente As Label
    Friend WithEvents chRecargo As CheckBox
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents txtCif As TextBox
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbId As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnEnviarEmail As ToolStripButton
    Friend WithEvents gb4 As GroupBox
    Friend WithEvents gb3 As GroupBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents btnModificarEspecificaciones As Button
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents txtEspecificaciones As TextBox
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents lbidProyecto As Label
    Friend WithEvents btnEliminarPartida As Button
    Friend WithEvents btnModificarPartida As Button
    Friend WithEvents btnAñadirPartida As Button
    Friend WithEvents lvTotales As ListView
    Friend WithEvents ColumnHeader21 As ColumnHeader
    Friend WithEvents ColumnHeader22 As ColumnHeader
    Friend WithEvents ColumnHeader23 As ColumnHeader
    Friend WithEvents ColumnHeader24 As ColumnHeader
    Friend WithEvents ColumnHeader25 As ColumnHeader
    Friend WithEvents ColumnHeader26 As ColumnHeader
    Friend WithEvents ColumnHeader27 As ColumnHeader
    Friend WithEvents ColumnHeader28 As ColumnHeader
    Friend WithEvents ColumnHeader29 As ColumnHeader
    Friend WithEvents Label4 As Label
    Friend WithEvents txtObra As TextBox
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents gbFirmaCliente As GroupBox
    Friend WithEvents pbFirma As PictureBox
End Class
