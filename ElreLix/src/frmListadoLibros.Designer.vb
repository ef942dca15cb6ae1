Partial Class frmListadoLibros
  Inherits System.Windows.Forms.Form

  'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
  'Se puede modificar usando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    components = New System.ComponentModel.Container()
    txtActividad = New System.Windows.Forms.ComboBox()
    Label15 = New System.Windows.Forms.Label()
    Label1 = New System.Windows.Forms.Label()
    udEjercicio = New System.Windows.Forms.NumericUpDown()
    pnSelecControl = New System.Windows.Forms.Panel()
    btnFacturasEmitidas = New System.Windows.Forms.Button()
    btnFacturasRecibidas = New System.Windows.Forms.Button()
    btnFacturasBienesInversion = New System.Windows.Forms.Button()
    pnPeriodos = New System.Windows.Forms.Panel()
    btnGastos = New System.Windows.Forms.Button()
    btnIngresos = New System.Windows.Forms.Button()
    btnNominas = New System.Windows.Forms.Button()
    ToolStrip1 = New System.Windows.Forms.ToolStrip()
    btnAñadir = New System.Windows.Forms.ToolStripButton()
    btnModificar = New System.Windows.Forms.ToolStripButton()
    btnEliminar = New System.Windows.Forms.ToolStripButton()
    ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    btmImpListado = New System.Windows.Forms.ToolStripButton()
    btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
    btnExportarExcel = New System.Windows.Forms.ToolStripButton()
    btnExportarExcel2 = New System.Windows.Forms.ToolStripSplitButton()
    btnExportarExcelCai = New System.Windows.Forms.ToolStripMenuItem()
    ExcelGestorsolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    ExcelCAICONTAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    btnRequerimientoAeat = New System.Windows.Forms.ToolStripButton()
    btnAeatSii = New System.Windows.Forms.ToolStripButton()
    btnDescargarFacturas = New System.Windows.Forms.ToolStripButton()
    GroupBox2 = New System.Windows.Forms.GroupBox()
    PnLibro = New System.Windows.Forms.Panel()
    sfdPdf = New System.Windows.Forms.SaveFileDialog()
    bwSii = New System.ComponentModel.BackgroundWorker()
    tmBusqueda = New System.Windows.Forms.Timer(components)
    CType(udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
    pnPeriodos.SuspendLayout()
    ToolStrip1.SuspendLayout()
    GroupBox2.SuspendLayout()
    SuspendLayout()
    ' 
    ' txtActividad
    ' 
    txtActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
    txtActividad.DropDownStyle = ComboBoxStyle.DropDownList
    txtActividad.FlatStyle = FlatStyle.Flat
    txtActividad.FormattingEnabled = True
    txtActividad.Location = New Point(59, 8)
    txtActividad.Name = "txtActividad"
    txtActividad.Size = New Size(1012, 21)
    txtActividad.TabIndex = 91
    ' 
    ' Label15
    ' 
    Label15.AutoSize = True
    Label15.Location = New Point(5, 11)
    Label15.Name = "Label15"
    Label15.Size = New Size(54, 13)
    Label15.TabIndex = 90
    Label15.Text = "Actividad:"
    ' 
    ' Label1
    ' 
    Label1.AutoSize = True
    Label1.Location = New Point(1236, 11)
    Label1.Name = "Label1"
    Label1.Size = New Size(50, 13)
    Label1.TabIndex = 4
    Label1.Text = "Ejercicio:"
    ' 
    ' udEjercicio
    ' 
    udEjercicio.Location = New Point(1292, 9)
    udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
    udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
    udEjercicio.Name = "udEjercicio"
    udEjercicio.Size = New Size(54, 20)
    udEjercicio.TabIndex = 3
    udEjercicio.TextAlign = HorizontalAlignment.Center
    udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
    ' 
    ' pnSelecControl
    ' 
    pnSelecControl.BackColor = Color.FromArgb(CByte(192), CByte(0), CByte(192))
    pnSelecControl.Location = New Point(0, 0)
    pnSelecControl.Name = "pnSelecControl"
    pnSelecControl.Size = New Size(144, 31)
    pnSelecControl.TabIndex = 2
    ' 
    ' btnFacturasEmitidas
    ' 
    btnFacturasEmitidas.BackColor = SystemColors.Control
    btnFacturasEmitidas.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
    btnFacturasEmitidas.Location = New Point(3, 3)
    btnFacturasEmitidas.Name = "btnFacturasEmitidas"
    btnFacturasEmitidas.Size = New Size(138, 25)
    btnFacturasEmitidas.TabIndex = 16
    btnFacturasEmitidas.Text = "Facturas emitidas"
    btnFacturasEmitidas.UseVisualStyleBackColor = False
    ' 
    ' btnFacturasRecibidas
    ' 
    btnFacturasRecibidas.BackColor = SystemColors.Control
    btnFacturasRecibidas.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
    btnFacturasRecibidas.Location = New Point(147, 3)
    btnFacturasRecibidas.Name = "btnFacturasRecibidas"
    btnFacturasRecibidas.Size = New Size(138, 25)
    btnFacturasRecibidas.TabIndex = 16
    btnFacturasRecibidas.Text = "Facturas recibidas"
    btnFacturasRecibidas.UseVisualStyleBackColor = False
    ' 
    ' btnFacturasBienesInversion
    ' 
    btnFacturasBienesInversion.BackColor = SystemColors.Control
    btnFacturasBienesInversion.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
    btnFacturasBienesInversion.Location = New Point(723, 3)
    btnFacturasBienesInversion.Name = "btnFacturasBienesInversion"
    btnFacturasBienesInversion.Size = New Size(138, 25)
    btnFacturasBienesInversion.TabIndex = 16
    btnFacturasBienesInversion.Text = "Facturas B. Inversión"
    btnFacturasBienesInversion.UseVisualStyleBackColor = False
    ' 
    ' pnPeriodos
    ' 
    pnPeriodos.Controls.Add(btnGastos)
    pnPeriodos.Controls.Add(btnIngresos)
    pnPeriodos.Controls.Add(btnNominas)
    pnPeriodos.Controls.Add(btnFacturasBienesInversion)
    pnPeriodos.Controls.Add(btnFacturasRecibidas)
    pnPeriodos.Controls.Add(btnFacturasEmitidas)
    pnPeriodos.Controls.Add(pnSelecControl)
    pnPeriodos.Location = New Point(6, 28)
    pnPeriodos.Name = "pnPeriodos"
    pnPeriodos.Size = New Size(1355, 31)
    pnPeriodos.TabIndex = 63
    ' 
    ' btnGastos
    ' 
    btnGastos.BackColor = SystemColors.Control
    btnGastos.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
    btnGastos.Location = New Point(579, 3)
    btnGastos.Name = "btnGastos"
    btnGastos.Size = New Size(138, 25)
    btnGastos.TabIndex = 16
    btnGastos.Text = "Gastos"
    btnGastos.UseVisualStyleBackColor = False
    ' 
    ' btnIngresos
    ' 
    btnIngresos.BackColor = SystemColors.Control
    btnIngresos.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
    btnIngresos.Location = New Point(435, 3)
    btnIngresos.Name = "btnIngresos"
    btnIngresos.Size = New Size(138, 25)
    btnIngresos.TabIndex = 16
    btnIngresos.Text = "Ingresos"
    btnIngresos.UseVisualStyleBackColor = False
    ' 
    ' btnNominas
    ' 
    btnNominas.BackColor = SystemColors.Control
    btnNominas.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
    btnNominas.Location = New Point(291, 3)
    btnNominas.Name = "btnNominas"
    btnNominas.Size = New Size(138, 25)
    btnNominas.TabIndex = 16
    btnNominas.Text = "Nominas"
    btnNominas.UseVisualStyleBackColor = False
    ' 
    ' ToolStrip1
    ' 
    ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnModificar, btnEliminar, ToolStripSeparator1, btmImpListado, btnGuardarPdf, btnExportarExcel, btnExportarExcel2, ToolStripSeparator2, btnDescargarFacturas, btnRequerimientoAeat, btnAeatSii})
    ToolStrip1.Location = New Point(0, 0)
    ToolStrip1.Name = "ToolStrip1"
    ToolStrip1.Size = New Size(1366, 25)
    ToolStrip1.TabIndex = 64
    ToolStrip1.Text = "ToolStrip1"
    ' 
    ' btnAñadir
    ' 
    btnAñadir.DisplayStyle = ToolStripItemDisplayStyle.Image
    btnAñadir.Image = My.Resources.Resources.list_add
    btnAñadir.ImageTransparentColor = Color.Magenta
    btnAñadir.Name = "btnAñadir"
    btnAñadir.Size = New Size(23, 22)
    btnAñadir.Text = "Nuevo"
    ' 
    ' btnModificar
    ' 
    btnModificar.DisplayStyle = ToolStripItemDisplayStyle.Image
    btnModificar.Image = My.Resources.Resources.document_quick_restart
    btnModificar.ImageTransparentColor = Color.Magenta
    btnModificar.Name = "btnModificar"
    btnModificar.Size = New Size(23, 22)
    btnModificar.Text = "Modificar"
    ' 
    ' btnEliminar
    ' 
    btnEliminar.DisplayStyle = ToolStripItemDisplayStyle.Image
    btnEliminar.Image = My.Resources.Resources.dialog_close_2
    btnEliminar.ImageTransparentColor = Color.Magenta
    btnEliminar.Name = "btnEliminar"
    btnEliminar.Size = New Size(23, 22)
    btnEliminar.Text = "Eliminar"
    ' 
    ' ToolStripSeparator1
    ' 
    ToolStripSeparator1.Name = "ToolStripSeparator1"
    ToolStripSeparator1.Size = New Size(6, 25)
    ' 
    ' btmImpListado
    ' 
    btmImpListado.DisplayStyle = ToolStripItemDisplayStyle.Image
    btmImpListado.Image = My.Resources.Resources.document_print_4
    btmImpListado.ImageTransparentColor = Color.Magenta
    btmImpListado.Name = "btmImpListado"
    btmImpListado.Size = New Size(23, 22)
    btmImpListado.Text = "Imprimir"
    ' 
    ' btnGuardarPdf
    ' 
    btnGuardarPdf.DisplayStyle = ToolStripItemDisplayStyle.Image
    btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
    btnGuardarPdf.ImageTransparentColor = Color.Magenta
    btnGuardarPdf.Name = "btnGuardarPdf"
    btnGuardarPdf.Size = New Size(23, 22)
    btnGuardarPdf.Text = "Guardar listado en Pdf"
    ' 
    ' btnExportarExcel
    ' 
    btnExportarExcel.DisplayStyle = ToolStripItemDisplayStyle.Image
    btnExportarExcel.Image = My.Resources.Resources.application_vnd_ms_excel
    btnExportarExcel.ImageTransparentColor = Color.Magenta
    btnExportarExcel.Name = "btnExportarExcel"
    btnExportarExcel.Size = New Size(23, 22)
    btnExportarExcel.Text = "Exportar a excel"
    ' 
    ' btnExportarExcel2
    ' 
    btnExportarExcel2.DisplayStyle = ToolStripItemDisplayStyle.Image
    btnExportarExcel2.DropDownItems.AddRange(New ToolStripItem() {btnExportarExcelCai, ExcelGestorsolToolStripMenuItem, ExcelCAICONTAToolStripMenuItem})
    btnExportarExcel2.Image = My.Resources.Resources.application_vnd_ms_excel
    btnExportarExcel2.ImageTransparentColor = Color.Magenta
    btnExportarExcel2.Name = "btnExportarExcel2"
    btnExportarExcel2.Size = New Size(32, 22)
    btnExportarExcel2.Text = "Exportar a Excel"
    ' 
    ' btnExportarExcelCai
    ' 
    btnExportarExcelCai.Name = "btnExportarExcelCai"
    btnExportarExcelCai.Size = New Size(162, 22)
    btnExportarExcelCai.Text = "Excel CAI"
    ' 
    ' ExcelGestorsolToolStripMenuItem
    ' 
    ExcelGestorsolToolStripMenuItem.Name = "ExcelGestorsolToolStripMenuItem"
    ExcelGestorsolToolStripMenuItem.Size = New Size(162, 22)
    ExcelGestorsolToolStripMenuItem.Text = "Excel Gestorsol"
    ' 
    ' ExcelCAICONTAToolStripMenuItem
    ' 
    ExcelCAICONTAToolStripMenuItem.Name = "ExcelCAICONTAToolStripMenuItem"
    ExcelCAICONTAToolStripMenuItem.Size = New Size(162, 22)
    ExcelCAICONTAToolStripMenuItem.Text = "Excel CAICONTA"
    ' 
    ' ToolStripSeparator2
    ' 
    ToolStripSeparator2.Name = "ToolStripSeparator2"
    ToolStripSeparator2.Size = New Size(6, 25)
    ' 
    ' btnRequerimientoAeat
    ' 
    btnRequerimientoAeat.DisplayStyle = ToolStripItemDisplayStyle.Image
    btnRequerimientoAeat.Image = My.Resources.Resources.aeat_16
    btnRequerimientoAeat.ImageTransparentColor = Color.Magenta
    btnRequerimientoAeat.Name = "btnRequerimientoAeat"
    btnRequerimientoAeat.Size = New Size(23, 22)
    btnRequerimientoAeat.Text = "Requerimiento AEAT"
    btnRequerimientoAeat.Visible = False
    ' 
    ' btnAeatSii
    ' 
    btnAeatSii.DisplayStyle = ToolStripItemDisplayStyle.Image
    btnAeatSii.Image = My.Resources.Resources.SII_24
    btnAeatSii.ImageTransparentColor = Color.Magenta
    btnAeatSii.Name = "btnAeatSii"
    btnAeatSii.Size = New Size(23, 22)
    btnAeatSii.Text = "SII"
    btnAeatSii.Visible = False
    ' 
    ' btnDescargarFacturas
    ' 
    btnDescargarFacturas.Image = My.Resources.Resources.download_3
    btnDescargarFacturas.ImageTransparentColor = Color.Magenta
    btnDescargarFacturas.Name = "btnDescargarFacturas"
    btnDescargarFacturas.Size = New Size(122, 22)
    btnDescargarFacturas.Text = "Descargar facturas"
    btnDescargarFacturas.ToolTipText = "Descarga todas las facturas del listado (las hechas con el programa se generan)"
    btnDescargarFacturas.Visible = False
    ' 
    ' GroupBox2
    ' 
    GroupBox2.Controls.Add(txtActividad)
    GroupBox2.Controls.Add(Label15)
    GroupBox2.Controls.Add(udEjercicio)
    GroupBox2.Controls.Add(Label1)
    GroupBox2.Location = New Point(6, 60)
    GroupBox2.Name = "GroupBox2"
    GroupBox2.Size = New Size(1355, 33)
    GroupBox2.TabIndex = 65
    GroupBox2.TabStop = False
    ' 
    ' PnLibro
    ' 
    PnLibro.BackColor = Color.White
    PnLibro.Location = New Point(6, 94)
    PnLibro.Name = "PnLibro"
    PnLibro.Size = New Size(1355, 586)
    PnLibro.TabIndex = 66
    ' 
    ' sfdPdf
    ' 
    ' 
    ' bwSii
    ' 
    bwSii.WorkerReportsProgress = True
    bwSii.WorkerSupportsCancellation = True
    ' 
    ' tmBusqueda
    ' 
    tmBusqueda.Interval = 500
    ' 
    ' frmListadoLibros
    ' 
    AutoScaleDimensions = New SizeF(6F, 13F)
    AutoScaleMode = AutoScaleMode.Font
    BackColor = Color.White
    ClientSize = New Size(1366, 692)
    Controls.Add(PnLibro)
    Controls.Add(GroupBox2)
    Controls.Add(ToolStrip1)
    Controls.Add(pnPeriodos)
    FormBorderStyle = FormBorderStyle.FixedToolWindow
    Name = "frmListadoLibros"
    ShowInTaskbar = False
    StartPosition = FormStartPosition.CenterParent
    Text = "Libros"
    CType(udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
    pnPeriodos.ResumeLayout(False)
    ToolStrip1.ResumeLayout(False)
    ToolStrip1.PerformLayout()
    GroupBox2.ResumeLayout(False)
    GroupBox2.PerformLayout()
    ResumeLayout(False)
    PerformLayout()
  End Sub

  Friend WithEvents txtActividad As ComboBox
  Friend WithEvents Label15 As Label
  Friend WithEvents Label1 As Label
  Friend WithEvents udEjercicio As NumericUpDown
  Friend WithEvents pnSelecControl As Panel
  Friend WithEvents btnFacturasEmitidas As Button
  Friend WithEvents btnFacturasRecibidas As Button
  Friend WithEvents btnFacturasBienesInversion As Button
End Class
