<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoNominasVisor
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoNominasVisor))
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtMes = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDesdeFecha = New System.Windows.Forms.TextBox()
        Me.lbDesdeEjercicio = New System.Windows.Forms.Label()
        Me.txtHastaFecha = New System.Windows.Forms.TextBox()
        Me.lbHastaEjercicio = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnModificar = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImpListado = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDescargarNominas = New System.Windows.Forms.ToolStripButton()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.gbInterprete = New System.Windows.Forms.GroupBox()
        Me.pbInterprete = New System.Windows.Forms.PictureBox()
        Me.txtTotalBruto = New System.Windows.Forms.Label()
        Me.txtTotalLiquido = New System.Windows.Forms.Label()
        Me.txtTotalCosteEmpresa = New System.Windows.Forms.Label()
        Me.txtTotalTc1 = New System.Windows.Forms.Label()
        Me.txtTotalSegEmpresa = New System.Windows.Forms.Label()
        Me.txtTotalIrppf = New System.Windows.Forms.Label()
        Me.chTodos = New System.Windows.Forms.CheckBox()
        Me.pnPieLv = New System.Windows.Forms.Panel()
        Me.tmBuscar = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.gbInterprete.SuspendLayout()
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPieLv.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Magenta
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(8, 36)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(1004, 18)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "Listado de Nominas"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtActividad)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtMes)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDesdeFecha)
        Me.GroupBox1.Controls.Add(Me.lbDesdeEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtHastaFecha)
        Me.GroupBox1.Controls.Add(Me.lbHastaEjercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.udEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtBuscar)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 55)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(1003, 75)
        Me.GroupBox1.TabIndex = 71
        Me.GroupBox1.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(74, 10)
        Me.txtActividad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(586, 23)
        Me.txtActividad.TabIndex = 97
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 14)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 15)
        Me.Label15.TabIndex = 96
        Me.Label15.Text = "Actividad:"
        '
        'txtMes
        '
        Me.txtMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtMes.FormattingEnabled = True
        Me.txtMes.Items.AddRange(New Object() {"", "Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"})
        Me.txtMes.Location = New System.Drawing.Point(747, 10)
        Me.txtMes.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtMes.Name = "txtMes"
        Me.txtMes.Size = New System.Drawing.Size(109, 23)
        Me.txtMes.TabIndex = 87
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(707, 14)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 15)
        Me.Label5.TabIndex = 86
        Me.Label5.Text = "Mes:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(708, 47)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Desde:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(866, 47)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "hasta:"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.Location = New System.Drawing.Point(756, 44)
        Me.txtDesdeFecha.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(40, 23)
        Me.txtDesdeFecha.TabIndex = 5
        Me.txtDesdeFecha.Text = "01/01"
        '
        'lbDesdeEjercicio
        '
        Me.lbDesdeEjercicio.AutoSize = True
        Me.lbDesdeEjercicio.Location = New System.Drawing.Point(794, 47)
        Me.lbDesdeEjercicio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        Me.lbDesdeEjercicio.Size = New System.Drawing.Size(0, 15)
        Me.lbDesdeEjercicio.TabIndex = 4
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.Location = New System.Drawing.Point(911, 44)
        Me.txtHastaFecha.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(40, 23)
        Me.txtHastaFecha.TabIndex = 5
        Me.txtHastaFecha.Text = "31/12"
        '
        'lbHastaEjercicio
        '
        Me.lbHastaEjercicio.AutoSize = True
        Me.lbHastaEjercicio.Location = New System.Drawing.Point(950, 47)
        Me.lbHastaEjercicio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbHastaEjercicio.Name = "lbHastaEjercicio"
        Me.lbHastaEjercicio.Size = New System.Drawing.Size(0, 15)
        Me.lbHastaEjercicio.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(863, 14)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(929, 12)
        Me.udEjercicio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(63, 23)
        Me.udEjercicio.TabIndex = 3
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(8, 40)
        Me.txtBuscar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(652, 23)
        Me.txtBuscar.TabIndex = 2
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnModificar, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImpListado, Me.btnGuardarPdf, Me.ToolStripSeparator2, Me.btnDescargarNominas})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1566, 25)
        Me.ToolStrip1.TabIndex = 70
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = CType(resources.GetObject("btnAñadir.Image"), System.Drawing.Image)
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nueva factura"
        '
        'btnModificar
        '
        Me.btnModificar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnModificar.Image = My.Resources.Resources.document_quick_restart
        Me.btnModificar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(23, 22)
        Me.btnModificar.Text = "Modificar factura"
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = CType(resources.GetObject("btnEliminar.Image"), System.Drawing.Image)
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
        'btmImpListado
        '
        Me.btmImpListado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImpListado.Image = CType(resources.GetObject("btmImpListado.Image"), System.Drawing.Image)
        Me.btmImpListado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImpListado.Name = "btmImpListado"
        Me.btmImpListado.Size = New System.Drawing.Size(23, 22)
        Me.btmImpListado.Text = "Limprimir"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = CType(resources.GetObject("btnGuardarPdf.Image"), System.Drawing.Image)
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar listado en Pdf"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnDescargarNominas
        '
        Me.btnDescargarNominas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDescargarNominas.Image = My.Resources.Resources.download_3
        Me.btnDescargarNominas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDescargarNominas.Name = "btnDescargarNominas"
        Me.btnDescargarNominas.Size = New System.Drawing.Size(23, 22)
        Me.btnDescargarNominas.Text = "Descargar nóminas marcadas"
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader3, Me.ColumnHeader10})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.Location = New System.Drawing.Point(9, 135)
        Me.lvListado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(1003, 622)
        Me.lvListado.TabIndex = 73
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 20
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.Width = 70
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Obrero"
        Me.ColumnHeader4.Width = 270
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Bruto"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Liquido"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Coste Emp."
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "TC1"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "IRPF"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "S.S. Emp."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "idAsiento"
        Me.ColumnHeader10.Width = 0
        '
        'gbInterprete
        '
        Me.gbInterprete.BackColor = System.Drawing.Color.White
        Me.gbInterprete.Controls.Add(Me.pbInterprete)
        Me.gbInterprete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbInterprete.ForeColor = System.Drawing.Color.Blue
        Me.gbInterprete.Location = New System.Drawing.Point(1020, 28)
        Me.gbInterprete.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbInterprete.Name = "gbInterprete"
        Me.gbInterprete.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbInterprete.Size = New System.Drawing.Size(540, 762)
        Me.gbInterprete.TabIndex = 119
        Me.gbInterprete.TabStop = False
        '
        'pbInterprete
        '
        Me.pbInterprete.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pbInterprete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbInterprete.Location = New System.Drawing.Point(6, 16)
        Me.pbInterprete.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pbInterprete.Name = "pbInterprete"
        Me.pbInterprete.Size = New System.Drawing.Size(527, 737)
        Me.pbInterprete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbInterprete.TabIndex = 110
        Me.pbInterprete.TabStop = False
        '
        'txtTotalBruto
        '
        Me.txtTotalBruto.BackColor = System.Drawing.Color.White
        Me.txtTotalBruto.Location = New System.Drawing.Point(425, 5)
        Me.txtTotalBruto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtTotalBruto.Name = "txtTotalBruto"
        Me.txtTotalBruto.Size = New System.Drawing.Size(92, 21)
        Me.txtTotalBruto.TabIndex = 120
        Me.txtTotalBruto.Text = "0"
        Me.txtTotalBruto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalLiquido
        '
        Me.txtTotalLiquido.BackColor = System.Drawing.Color.White
        Me.txtTotalLiquido.Location = New System.Drawing.Point(522, 5)
        Me.txtTotalLiquido.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtTotalLiquido.Name = "txtTotalLiquido"
        Me.txtTotalLiquido.Size = New System.Drawing.Size(90, 21)
        Me.txtTotalLiquido.TabIndex = 121
        Me.txtTotalLiquido.Text = "0"
        Me.txtTotalLiquido.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalCosteEmpresa
        '
        Me.txtTotalCosteEmpresa.BackColor = System.Drawing.Color.White
        Me.txtTotalCosteEmpresa.Location = New System.Drawing.Point(616, 5)
        Me.txtTotalCosteEmpresa.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtTotalCosteEmpresa.Name = "txtTotalCosteEmpresa"
        Me.txtTotalCosteEmpresa.Size = New System.Drawing.Size(88, 21)
        Me.txtTotalCosteEmpresa.TabIndex = 122
        Me.txtTotalCosteEmpresa.Text = "0"
        Me.txtTotalCosteEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalTc1
        '
        Me.txtTotalTc1.BackColor = System.Drawing.Color.White
        Me.txtTotalTc1.Location = New System.Drawing.Point(707, 5)
        Me.txtTotalTc1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtTotalTc1.Name = "txtTotalTc1"
        Me.txtTotalTc1.Size = New System.Drawing.Size(89, 21)
        Me.txtTotalTc1.TabIndex = 123
        Me.txtTotalTc1.Text = "0"
        Me.txtTotalTc1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalSegEmpresa
        '
        Me.txtTotalSegEmpresa.BackColor = System.Drawing.Color.White
        Me.txtTotalSegEmpresa.Location = New System.Drawing.Point(897, 5)
        Me.txtTotalSegEmpresa.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtTotalSegEmpresa.Name = "txtTotalSegEmpresa"
        Me.txtTotalSegEmpresa.Size = New System.Drawing.Size(93, 21)
        Me.txtTotalSegEmpresa.TabIndex = 124
        Me.txtTotalSegEmpresa.Text = "0"
        Me.txtTotalSegEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalIrppf
        '
        Me.txtTotalIrppf.BackColor = System.Drawing.Color.White
        Me.txtTotalIrppf.Location = New System.Drawing.Point(799, 5)
        Me.txtTotalIrppf.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtTotalIrppf.Name = "txtTotalIrppf"
        Me.txtTotalIrppf.Size = New System.Drawing.Size(93, 21)
        Me.txtTotalIrppf.TabIndex = 125
        Me.txtTotalIrppf.Text = "0"
        Me.txtTotalIrppf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chTodos
        '
        Me.chTodos.AutoSize = True
        Me.chTodos.Checked = True
        Me.chTodos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chTodos.Location = New System.Drawing.Point(10, 7)
        Me.chTodos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(58, 19)
        Me.chTodos.TabIndex = 126
        Me.chTodos.Text = "Todos"
        Me.chTodos.UseVisualStyleBackColor = True
        '
        'pnPieLv
        '
        Me.pnPieLv.Controls.Add(Me.chTodos)
        Me.pnPieLv.Controls.Add(Me.txtTotalBruto)
        Me.pnPieLv.Controls.Add(Me.txtTotalLiquido)
        Me.pnPieLv.Controls.Add(Me.txtTotalCosteEmpresa)
        Me.pnPieLv.Controls.Add(Me.txtTotalTc1)
        Me.pnPieLv.Controls.Add(Me.txtTotalSegEmpresa)
        Me.pnPieLv.Controls.Add(Me.txtTotalIrppf)
        Me.pnPieLv.Location = New System.Drawing.Point(4, 757)
        Me.pnPieLv.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnPieLv.Name = "pnPieLv"
        Me.pnPieLv.Size = New System.Drawing.Size(1016, 30)
        Me.pnPieLv.TabIndex = 127
        '
        'tmBuscar
        '
        Me.tmBuscar.Interval = 500
        '
        'frmListadoNominasVisor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1566, 796)
        Me.Controls.Add(Me.pnPieLv)
        Me.Controls.Add(Me.gbInterprete)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmListadoNominasVisor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Listado Nominas"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gbInterprete.ResumeLayout(False)
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPieLv.ResumeLayout(False)
        Me.pnPieLv.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtMes As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents lbDesdeEjercicio As Label
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents lbHastaEjercicio As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnModificar As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImpListado As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnDescargarNominas As ToolStripButton
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents gbInterprete As GroupBox
    Friend WithEvents txtTotalBruto As Label
    Friend WithEvents txtTotalLiquido As Label
    Friend WithEvents txtTotalCosteEmpresa As Label
    Friend WithEvents txtTotalTc1 As Label
    Friend WithEvents txtTotalSegEmpresa As Label
    Friend WithEvents txtTotalIrppf As Label
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents pnPieLv As Panel
    Friend WithEvents pbInterprete As PictureBox
    Friend WithEvents tmBuscar As Timer
End Class
