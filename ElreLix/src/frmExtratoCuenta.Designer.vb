<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtratoCuenta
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txttotalDebe = New System.Windows.Forms.TextBox()
        Me.txtTotalHaber = New System.Windows.Forms.TextBox()
        Me.txtTotalSaldo = New System.Windows.Forms.TextBox()
        Me.lbTitulo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chMostraIncidencias = New System.Windows.Forms.CheckBox()
        Me.cbCotejo = New System.Windows.Forms.ComboBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDesdeFecha = New System.Windows.Forms.TextBox()
        Me.txtHastaFecha = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnModificar = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImpListado = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnExportarExcel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnCotejo = New System.Windows.Forms.ToolStripButton()
        Me.lvExtrato = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsOpciones = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BuscarCobroFacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuscarPagoFacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LiquidarDeSaldoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaldarPor570CajaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarDeActividadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarCuentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitarCotejoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.IncidenciaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CobroFacturasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PagoFacturasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApunteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbIdCuenta = New System.Windows.Forms.Label()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.pnCotejado = New System.Windows.Forms.Panel()
        Me.lbCotejadoSaldo = New System.Windows.Forms.Label()
        Me.lbCotejadoHaber = New System.Windows.Forms.Label()
        Me.lbCotejadoDebe = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCuentaAnterior = New System.Windows.Forms.Button()
        Me.btnCuentaPosterior = New System.Windows.Forms.Button()
        Me.txtSeleccionApuntes = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnSeleciconApuntes = New System.Windows.Forms.Panel()
        Me.tmSeleccionApuntes = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.cmsOpciones.SuspendLayout()
        Me.pnCotejado.SuspendLayout()
        Me.pnSeleciconApuntes.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(431, 599)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 74
        Me.Label5.Text = "Saldo final"
        '
        'txttotalDebe
        '
        Me.txttotalDebe.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txttotalDebe.Location = New System.Drawing.Point(493, 599)
        Me.txttotalDebe.Name = "txttotalDebe"
        Me.txttotalDebe.Size = New System.Drawing.Size(85, 13)
        Me.txttotalDebe.TabIndex = 71
        Me.txttotalDebe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalHaber
        '
        Me.txtTotalHaber.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotalHaber.Location = New System.Drawing.Point(584, 599)
        Me.txtTotalHaber.Name = "txtTotalHaber"
        Me.txtTotalHaber.Size = New System.Drawing.Size(85, 13)
        Me.txtTotalHaber.TabIndex = 72
        Me.txtTotalHaber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalSaldo
        '
        Me.txtTotalSaldo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotalSaldo.Location = New System.Drawing.Point(675, 599)
        Me.txtTotalSaldo.Name = "txtTotalSaldo"
        Me.txtTotalSaldo.Size = New System.Drawing.Size(85, 13)
        Me.txtTotalSaldo.TabIndex = 73
        Me.txtTotalSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbTitulo
        '
        Me.lbTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitulo.ForeColor = System.Drawing.Color.White
        Me.lbTitulo.Location = New System.Drawing.Point(7, 32)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(771, 16)
        Me.lbTitulo.TabIndex = 70
        Me.lbTitulo.Text = "Extrato"
        Me.lbTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chMostraIncidencias)
        Me.GroupBox1.Controls.Add(Me.cbCotejo)
        Me.GroupBox1.Controls.Add(Me.txtActividad)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDesdeFecha)
        Me.GroupBox1.Controls.Add(Me.txtHastaFecha)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.udEjercicio)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 51)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(768, 65)
        Me.GroupBox1.TabIndex = 69
        Me.GroupBox1.TabStop = False
        '
        'chMostraIncidencias
        '
        Me.chMostraIncidencias.AutoSize = True
        Me.chMostraIncidencias.Checked = True
        Me.chMostraIncidencias.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chMostraIncidencias.Location = New System.Drawing.Point(505, 40)
        Me.chMostraIncidencias.Name = "chMostraIncidencias"
        Me.chMostraIncidencias.Size = New System.Drawing.Size(117, 17)
        Me.chMostraIncidencias.TabIndex = 101
        Me.chMostraIncidencias.Text = "Mostrar incidencias"
        Me.chMostraIncidencias.UseVisualStyleBackColor = True
        Me.chMostraIncidencias.Visible = False
        '
        'cbCotejo
        '
        Me.cbCotejo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCotejo.FormattingEnabled = True
        Me.cbCotejo.Items.AddRange(New Object() {"Todos", "Cotejados", "No cotejados"})
        Me.cbCotejo.Location = New System.Drawing.Point(378, 38)
        Me.cbCotejo.Name = "cbCotejo"
        Me.cbCotejo.Size = New System.Drawing.Size(121, 21)
        Me.cbCotejo.TabIndex = 99
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(60, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(702, 21)
        Me.txtActividad.TabIndex = 98
        Me.txtActividad.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 97
        Me.Label15.Text = "Actividad:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Desde:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(139, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "hasta:"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.Location = New System.Drawing.Point(45, 38)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(70, 20)
        Me.txtDesdeFecha.TabIndex = 5
        Me.txtDesdeFecha.Text = "01/01"
        Me.txtDesdeFecha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.Location = New System.Drawing.Point(178, 38)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(70, 20)
        Me.txtHastaFecha.TabIndex = 100
        Me.txtHastaFecha.Text = "31/12"
        Me.txtHastaFecha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(652, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(708, 39)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 3
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnModificar, Me.btnEliminar, Me.ToolStripSeparator2, Me.btmImpListado, Me.btnGuardarPdf, Me.btnExportarExcel, Me.ToolStripSeparator1, Me.btnCotejo})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(787, 25)
        Me.ToolStrip1.TabIndex = 68
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = My.Resources.Resources.list_add
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Añadir"
        '
        'btnModificar
        '
        Me.btnModificar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnModificar.Image = My.Resources.Resources.document_quick_restart
        Me.btnModificar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(23, 22)
        Me.btnModificar.Text = "Modificar"
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = My.Resources.Resources.dialog_close_2
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btmImpListado
        '
        Me.btmImpListado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImpListado.Image = My.Resources.Resources.document_print_4
        Me.btmImpListado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImpListado.Name = "btmImpListado"
        Me.btmImpListado.Size = New System.Drawing.Size(23, 22)
        Me.btmImpListado.Text = "Imprimir"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar listado en Pdf"
        '
        'btnExportarExcel
        '
        Me.btnExportarExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExportarExcel.Image = My.Resources.Resources.application_vnd_ms_excel
        Me.btnExportarExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExportarExcel.Name = "btnExportarExcel"
        Me.btnExportarExcel.Size = New System.Drawing.Size(23, 22)
        Me.btnExportarExcel.Text = "Exportar a Excel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnCotejo
        '
        Me.btnCotejo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCotejo.Image = My.Resources.Resources.view_sort_descending
        Me.btnCotejo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCotejo.Name = "btnCotejo"
        Me.btnCotejo.Size = New System.Drawing.Size(23, 22)
        Me.btnCotejo.Text = "Cotejo Automatico"
        '
        'lvExtrato
        '
        Me.lvExtrato.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvExtrato.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader1, Me.ColumnHeader20, Me.ColumnHeader30, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvExtrato.FullRowSelect = True
        Me.lvExtrato.GridLines = True
        Me.lvExtrato.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvExtrato.HideSelection = False
        Me.lvExtrato.Location = New System.Drawing.Point(10, 119)
        Me.lvExtrato.Name = "lvExtrato"
        Me.lvExtrato.Size = New System.Drawing.Size(768, 477)
        Me.lvExtrato.TabIndex = 67
        Me.lvExtrato.UseCompatibleStateImageBehavior = False
        Me.lvExtrato.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "id"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Fecha"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Concepto"
        Me.ColumnHeader20.Width = 400
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Debe"
        Me.ColumnHeader30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader30.Width = 90
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Haber"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Saldo"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "idcotejo"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "idAsiento"
        Me.ColumnHeader5.Width = 0
        '
        'cmsOpciones
        '
        Me.cmsOpciones.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuscarCobroFacturaToolStripMenuItem, Me.BuscarPagoFacturaToolStripMenuItem, Me.LiquidarDeSaldoToolStripMenuItem, Me.SaldarPor570CajaToolStripMenuItem, Me.CambiarDeActividadToolStripMenuItem, Me.CambiarCuentaToolStripMenuItem, Me.QuitarCotejoToolStripMenuItem, Me.ToolStripSeparator3, Me.IncidenciaToolStripMenuItem})
        Me.cmsOpciones.Name = "cmsOpciones"
        Me.cmsOpciones.Size = New System.Drawing.Size(231, 186)
        '
        'BuscarCobroFacturaToolStripMenuItem
        '
        Me.BuscarCobroFacturaToolStripMenuItem.Name = "BuscarCobroFacturaToolStripMenuItem"
        Me.BuscarCobroFacturaToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.BuscarCobroFacturaToolStripMenuItem.Text = "Buscar cobro factura"
        '
        'BuscarPagoFacturaToolStripMenuItem
        '
        Me.BuscarPagoFacturaToolStripMenuItem.Name = "BuscarPagoFacturaToolStripMenuItem"
        Me.BuscarPagoFacturaToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.BuscarPagoFacturaToolStripMenuItem.Text = "Buscar pago factura"
        '
        'LiquidarDeSaldoToolStripMenuItem
        '
        Me.LiquidarDeSaldoToolStripMenuItem.Name = "LiquidarDeSaldoToolStripMenuItem"
        Me.LiquidarDeSaldoToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.LiquidarDeSaldoToolStripMenuItem.Text = "Liquidar de saldo"
        '
        'SaldarPor570CajaToolStripMenuItem
        '
        Me.SaldarPor570CajaToolStripMenuItem.Name = "SaldarPor570CajaToolStripMenuItem"
        Me.SaldarPor570CajaToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.SaldarPor570CajaToolStripMenuItem.Text = "Saldar por (570) CAJA, EUROS"
        '
        'CambiarDeActividadToolStripMenuItem
        '
        Me.CambiarDeActividadToolStripMenuItem.Name = "CambiarDeActividadToolStripMenuItem"
        Me.CambiarDeActividadToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.CambiarDeActividadToolStripMenuItem.Text = "Cambiar de actividad"
        '
        'CambiarCuentaToolStripMenuItem
        '
        Me.CambiarCuentaToolStripMenuItem.Name = "CambiarCuentaToolStripMenuItem"
        Me.CambiarCuentaToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.CambiarCuentaToolStripMenuItem.Text = "Traspasar a cuenta"
        '
        'QuitarCotejoToolStripMenuItem
        '
        Me.QuitarCotejoToolStripMenuItem.Name = "QuitarCotejoToolStripMenuItem"
        Me.QuitarCotejoToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.QuitarCotejoToolStripMenuItem.Text = "Quitar cotejo"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(227, 6)
        '
        'IncidenciaToolStripMenuItem
        '
        Me.IncidenciaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CobroFacturasToolStripMenuItem, Me.PagoFacturasToolStripMenuItem, Me.ApunteToolStripMenuItem})
        Me.IncidenciaToolStripMenuItem.Name = "IncidenciaToolStripMenuItem"
        Me.IncidenciaToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.IncidenciaToolStripMenuItem.Text = "Incidencia"
        '
        'CobroFacturasToolStripMenuItem
        '
        Me.CobroFacturasToolStripMenuItem.Name = "CobroFacturasToolStripMenuItem"
        Me.CobroFacturasToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CobroFacturasToolStripMenuItem.Text = "Cobro facturas"
        '
        'PagoFacturasToolStripMenuItem
        '
        Me.PagoFacturasToolStripMenuItem.Name = "PagoFacturasToolStripMenuItem"
        Me.PagoFacturasToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PagoFacturasToolStripMenuItem.Text = "Pago facturas"
        '
        'ApunteToolStripMenuItem
        '
        Me.ApunteToolStripMenuItem.Name = "ApunteToolStripMenuItem"
        Me.ApunteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ApunteToolStripMenuItem.Text = "Apunte"
        '
        'lbIdCuenta
        '
        Me.lbIdCuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdCuenta.Location = New System.Drawing.Point(42, 32)
        Me.lbIdCuenta.Name = "lbIdCuenta"
        Me.lbIdCuenta.Size = New System.Drawing.Size(31, 15)
        Me.lbIdCuenta.TabIndex = 7
        Me.lbIdCuenta.Visible = False
        '
        'pnCotejado
        '
        Me.pnCotejado.BackColor = System.Drawing.Color.Lime
        Me.pnCotejado.Controls.Add(Me.lbCotejadoSaldo)
        Me.pnCotejado.Controls.Add(Me.lbCotejadoHaber)
        Me.pnCotejado.Controls.Add(Me.lbCotejadoDebe)
        Me.pnCotejado.Controls.Add(Me.Label4)
        Me.pnCotejado.Location = New System.Drawing.Point(9, 118)
        Me.pnCotejado.Name = "pnCotejado"
        Me.pnCotejado.Size = New System.Drawing.Size(768, 19)
        Me.pnCotejado.TabIndex = 75
        Me.pnCotejado.Visible = False
        '
        'lbCotejadoSaldo
        '
        Me.lbCotejadoSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCotejadoSaldo.Location = New System.Drawing.Point(666, 3)
        Me.lbCotejadoSaldo.Name = "lbCotejadoSaldo"
        Me.lbCotejadoSaldo.Size = New System.Drawing.Size(85, 13)
        Me.lbCotejadoSaldo.TabIndex = 0
        Me.lbCotejadoSaldo.Text = "0"
        Me.lbCotejadoSaldo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbCotejadoHaber
        '
        Me.lbCotejadoHaber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCotejadoHaber.Location = New System.Drawing.Point(575, 3)
        Me.lbCotejadoHaber.Name = "lbCotejadoHaber"
        Me.lbCotejadoHaber.Size = New System.Drawing.Size(85, 13)
        Me.lbCotejadoHaber.TabIndex = 0
        Me.lbCotejadoHaber.Text = "0"
        Me.lbCotejadoHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbCotejadoDebe
        '
        Me.lbCotejadoDebe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCotejadoDebe.Location = New System.Drawing.Point(484, 3)
        Me.lbCotejadoDebe.Name = "lbCotejadoDebe"
        Me.lbCotejadoDebe.Size = New System.Drawing.Size(85, 13)
        Me.lbCotejadoDebe.TabIndex = 0
        Me.lbCotejadoDebe.Text = "0"
        Me.lbCotejadoDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Cotejados:"
        '
        'btnCuentaAnterior
        '
        Me.btnCuentaAnterior.Image = My.Resources.Resources._1leftarrow
        Me.btnCuentaAnterior.Location = New System.Drawing.Point(7, 29)
        Me.btnCuentaAnterior.Name = "btnCuentaAnterior"
        Me.btnCuentaAnterior.Size = New System.Drawing.Size(23, 23)
        Me.btnCuentaAnterior.TabIndex = 76
        Me.btnCuentaAnterior.UseVisualStyleBackColor = True
        '
        'btnCuentaPosterior
        '
        Me.btnCuentaPosterior.Image = My.Resources.Resources.arrow_right
        Me.btnCuentaPosterior.Location = New System.Drawing.Point(755, 29)
        Me.btnCuentaPosterior.Name = "btnCuentaPosterior"
        Me.btnCuentaPosterior.Size = New System.Drawing.Size(23, 23)
        Me.btnCuentaPosterior.TabIndex = 76
        Me.btnCuentaPosterior.UseVisualStyleBackColor = True
        '
        'txtSeleccionApuntes
        '
        Me.txtSeleccionApuntes.Location = New System.Drawing.Point(124, 3)
        Me.txtSeleccionApuntes.Name = "txtSeleccionApuntes"
        Me.txtSeleccionApuntes.Size = New System.Drawing.Size(215, 20)
        Me.txtSeleccionApuntes.TabIndex = 77
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 13)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "Seleccion de apuntes:"
        '
        'pnSeleciconApuntes
        '
        Me.pnSeleciconApuntes.Controls.Add(Me.Label6)
        Me.pnSeleciconApuntes.Controls.Add(Me.txtSeleccionApuntes)
        Me.pnSeleciconApuntes.Location = New System.Drawing.Point(9, 597)
        Me.pnSeleciconApuntes.Name = "pnSeleciconApuntes"
        Me.pnSeleciconApuntes.Size = New System.Drawing.Size(356, 26)
        Me.pnSeleciconApuntes.TabIndex = 79
        Me.pnSeleciconApuntes.Visible = False
        '
        'tmSeleccionApuntes
        '
        Me.tmSeleccionApuntes.Interval = 500
        '
        'frmExtratoCuenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(787, 626)
        Me.Controls.Add(Me.pnSeleciconApuntes)
        Me.Controls.Add(Me.btnCuentaAnterior)
        Me.Controls.Add(Me.btnCuentaPosterior)
        Me.Controls.Add(Me.pnCotejado)
        Me.Controls.Add(Me.lbIdCuenta)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txttotalDebe)
        Me.Controls.Add(Me.txtTotalHaber)
        Me.Controls.Add(Me.txtTotalSaldo)
        Me.Controls.Add(Me.lbTitulo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lvExtrato)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmExtratoCuenta"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Extrato de cuenta"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cmsOpciones.ResumeLayout(False)
        Me.pnCotejado.ResumeLayout(False)
        Me.pnCotejado.PerformLayout()
        Me.pnSeleciconApuntes.ResumeLayout(False)
        Me.pnSeleciconApuntes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label5 As Label
    Friend WithEvents txttotalDebe As TextBox
    Friend WithEvents txtTotalHaber As TextBox
    Friend WithEvents txtTotalSaldo As TextBox
    Friend WithEvents lbTitulo As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnModificar As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btmImpListado As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents lvExtrato As ListView
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader30 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents lbIdCuenta As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnCotejo As ToolStripButton
    Friend WithEvents cbCotejo As ComboBox
    Friend WithEvents pnCotejado As Panel
    Friend WithEvents lbCotejadoSaldo As Label
    Friend WithEvents lbCotejadoHaber As Label
    Friend WithEvents lbCotejadoDebe As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btnCuentaPosterior As Button
    Friend WithEvents btnCuentaAnterior As Button
    Friend WithEvents cmsOpciones As ContextMenuStrip
    Friend WithEvents SaldarPor570CajaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents QuitarCotejoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IncidenciaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CobroFacturasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PagoFacturasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ApunteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CambiarCuentaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BuscarCobroFacturaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BuscarPagoFacturaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents btnExportarExcel As ToolStripButton
    Friend WithEvents CambiarDeActividadToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents chMostraIncidencias As CheckBox
    Friend WithEvents LiquidarDeSaldoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents txtSeleccionApuntes As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents pnSeleciconApuntes As Panel
    Friend WithEvents tmSeleccionApuntes As Timer
    Friend WithEvents txtActividad As ComboBox
End Class
