<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoAsientos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListadoAsientos))
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtMes = New System.Windows.Forms.ComboBox()
        Me.lbTiempoBusqueda = New System.Windows.Forms.Label()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtImporteHasta = New System.Windows.Forms.TextBox()
        Me.txtImporteDesde = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDesdeFecha = New System.Windows.Forms.TextBox()
        Me.lbDesdeEjercicio = New System.Windows.Forms.Label()
        Me.txtHastaFecha = New System.Windows.Forms.TextBox()
        Me.lbHastaEjercicio = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.lbidAsiento = New System.Windows.Forms.Label()
        Me.txtbusca = New System.Windows.Forms.TextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnModificar = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInterpreteTesoreria = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnExportarExcelContaplus = New System.Windows.Forms.ToolStripButton()
        Me.btnExportarExcel1 = New System.Windows.Forms.ToolStripButton()
        Me.btnProgramador = New System.Windows.Forms.ToolStripButton()
        Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.lbSaldoHaber = New System.Windows.Forms.Label()
        Me.lbSaldoDebe = New System.Windows.Forms.Label()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.bgwDescuadre = New System.ComponentModel.BackgroundWorker()
        Me.bgwExportarContaplus = New System.ComponentModel.BackgroundWorker()
        Me.bgwExportarExcel = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(7, 33)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(1172, 18)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "Listado de apuntes"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lvListado
        '
        Me.lvListado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader7, Me.ColumnHeader6, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader8})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.Location = New System.Drawing.Point(7, 147)
        Me.lvListado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(1172, 622)
        Me.lvListado.TabIndex = 59
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "idasiento"
        Me.ColumnHeader7.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Fecha"
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Cuenta"
        Me.ColumnHeader2.Width = 360
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 360
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Debe"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 90
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Haber"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 90
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "idCotejo"
        Me.ColumnHeader8.Width = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtMes)
        Me.GroupBox1.Controls.Add(Me.lbTiempoBusqueda)
        Me.GroupBox1.Controls.Add(Me.txtActividad)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtImporteHasta)
        Me.GroupBox1.Controls.Add(Me.txtImporteDesde)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDesdeFecha)
        Me.GroupBox1.Controls.Add(Me.lbDesdeEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtHastaFecha)
        Me.GroupBox1.Controls.Add(Me.lbHastaEjercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.udEjercicio)
        Me.GroupBox1.Controls.Add(Me.lbidAsiento)
        Me.GroupBox1.Controls.Add(Me.txtbusca)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 54)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(1172, 85)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Buscar"
        '
        'txtMes
        '
        Me.txtMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtMes.FormattingEnabled = True
        Me.txtMes.Items.AddRange(New Object() {"", "Enero", "Febrero", "Marzo", "1º Trimestre", "Abril", "Mayo", "Junio", "2º Trimestre", "Julio", "Agosto", "Septiembre", "3º Trimestre", "Octubre", "Noviembre", "Diciembre", "4º Trimestre"})
        Me.txtMes.Location = New System.Drawing.Point(868, 20)
        Me.txtMes.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtMes.Name = "txtMes"
        Me.txtMes.Size = New System.Drawing.Size(146, 23)
        Me.txtMes.TabIndex = 94
        '
        'lbTiempoBusqueda
        '
        Me.lbTiempoBusqueda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusqueda.Location = New System.Drawing.Point(533, 59)
        Me.lbTiempoBusqueda.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        Me.lbTiempoBusqueda.Size = New System.Drawing.Size(14, 19)
        Me.lbTiempoBusqueda.TabIndex = 93
        Me.lbTiempoBusqueda.Text = "0"
        Me.lbTiempoBusqueda.Visible = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(71, 18)
        Me.txtActividad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(711, 23)
        Me.txtActividad.TabIndex = 89
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 22)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 15)
        Me.Label15.TabIndex = 88
        Me.Label15.Text = "Actividad:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(826, 23)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 15)
        Me.Label6.TabIndex = 86
        Me.Label6.Text = "Mes:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(743, 58)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 15)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "hasta"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(554, 58)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 15)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Importe desde:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(904, 58)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Desde:"
        '
        'txtImporteHasta
        '
        Me.txtImporteHasta.Location = New System.Drawing.Point(784, 54)
        Me.txtImporteHasta.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtImporteHasta.Name = "txtImporteHasta"
        Me.txtImporteHasta.Size = New System.Drawing.Size(87, 23)
        Me.txtImporteHasta.TabIndex = 14
        Me.txtImporteHasta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtImporteDesde
        '
        Me.txtImporteDesde.Location = New System.Drawing.Point(652, 54)
        Me.txtImporteDesde.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtImporteDesde.Name = "txtImporteDesde"
        Me.txtImporteDesde.Size = New System.Drawing.Size(87, 23)
        Me.txtImporteDesde.TabIndex = 12
        Me.txtImporteDesde.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1040, 58)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 15)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "hasta:"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.Location = New System.Drawing.Point(954, 54)
        Me.txtDesdeFecha.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(40, 23)
        Me.txtDesdeFecha.TabIndex = 11
        Me.txtDesdeFecha.Text = "01/01"
        '
        'lbDesdeEjercicio
        '
        Me.lbDesdeEjercicio.AutoSize = True
        Me.lbDesdeEjercicio.Location = New System.Drawing.Point(993, 58)
        Me.lbDesdeEjercicio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        Me.lbDesdeEjercicio.Size = New System.Drawing.Size(0, 15)
        Me.lbDesdeEjercicio.TabIndex = 8
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.Location = New System.Drawing.Point(1085, 54)
        Me.txtHastaFecha.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(40, 23)
        Me.txtHastaFecha.TabIndex = 13
        Me.txtHastaFecha.Text = "31/12"
        '
        'lbHastaEjercicio
        '
        Me.lbHastaEjercicio.AutoSize = True
        Me.lbHastaEjercicio.Location = New System.Drawing.Point(1124, 58)
        Me.lbHastaEjercicio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbHastaEjercicio.Name = "lbHastaEjercicio"
        Me.lbHastaEjercicio.Size = New System.Drawing.Size(0, 15)
        Me.lbHastaEjercicio.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1037, 21)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 15)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(1102, 18)
        Me.udEjercicio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(63, 23)
        Me.udEjercicio.TabIndex = 7
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'lbidAsiento
        '
        Me.lbidAsiento.BackColor = System.Drawing.Color.LightCyan
        Me.lbidAsiento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidAsiento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbidAsiento.Location = New System.Drawing.Point(62, -3)
        Me.lbidAsiento.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbidAsiento.Name = "lbidAsiento"
        Me.lbidAsiento.Size = New System.Drawing.Size(31, 20)
        Me.lbidAsiento.TabIndex = 2
        Me.lbidAsiento.Visible = False
        '
        'txtbusca
        '
        Me.txtbusca.Location = New System.Drawing.Point(7, 57)
        Me.txtbusca.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtbusca.Name = "txtbusca"
        Me.txtbusca.Size = New System.Drawing.Size(540, 23)
        Me.txtbusca.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnModificar, Me.btnEliminar, Me.ToolStripSeparator2, Me.btnInterpreteTesoreria, Me.ToolStripSeparator1, Me.btnImprimir, Me.btnPdf, Me.btnExportarExcelContaplus, Me.btnExportarExcel1, Me.btnProgramador})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1189, 25)
        Me.ToolStrip1.TabIndex = 58
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = My.Resources.Resources.list_add
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nuevo"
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
        'btnInterpreteTesoreria
        '
        Me.btnInterpreteTesoreria.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInterpreteTesoreria.Image = My.Resources.Resources.format_list_ordered
        Me.btnInterpreteTesoreria.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInterpreteTesoreria.Name = "btnInterpreteTesoreria"
        Me.btnInterpreteTesoreria.Size = New System.Drawing.Size(23, 22)
        Me.btnInterpreteTesoreria.Text = "Interprete tesoreria"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = My.Resources.Resources.document_print_4
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimir.Text = "Imprimir"
        '
        'btnPdf
        '
        Me.btnPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPdf.Name = "btnPdf"
        Me.btnPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnPdf.Text = "Exportar a Pdf"
        '
        'btnExportarExcelContaplus
        '
        Me.btnExportarExcelContaplus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExportarExcelContaplus.Image = My.Resources.Resources.application_vnd_ms_excel
        Me.btnExportarExcelContaplus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExportarExcelContaplus.Name = "btnExportarExcelContaplus"
        Me.btnExportarExcelContaplus.Size = New System.Drawing.Size(23, 22)
        Me.btnExportarExcelContaplus.Text = "Exportar Excel"
        Me.btnExportarExcelContaplus.Visible = False
        '
        'btnExportarExcel1
        '
        Me.btnExportarExcel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExportarExcel1.Image = My.Resources.Resources.page_excel
        Me.btnExportarExcel1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExportarExcel1.Name = "btnExportarExcel1"
        Me.btnExportarExcel1.Size = New System.Drawing.Size(23, 22)
        Me.btnExportarExcel1.Text = "Exportar a excel"
        Me.btnExportarExcel1.Visible = False
        '
        'btnProgramador
        '
        Me.btnProgramador.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnProgramador.Image = CType(resources.GetObject("btnProgramador.Image"), System.Drawing.Image)
        Me.btnProgramador.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnProgramador.Name = "btnProgramador"
        Me.btnProgramador.Size = New System.Drawing.Size(23, 22)
        Me.btnProgramador.Text = "Programador"
        Me.btnProgramador.Visible = False
        '
        'lbSaldoHaber
        '
        Me.lbSaldoHaber.Location = New System.Drawing.Point(1049, 773)
        Me.lbSaldoHaber.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbSaldoHaber.Name = "lbSaldoHaber"
        Me.lbSaldoHaber.Size = New System.Drawing.Size(104, 17)
        Me.lbSaldoHaber.TabIndex = 61
        Me.lbSaldoHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbSaldoDebe
        '
        Me.lbSaldoDebe.Location = New System.Drawing.Point(941, 773)
        Me.lbSaldoDebe.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbSaldoDebe.Name = "lbSaldoDebe"
        Me.lbSaldoDebe.Size = New System.Drawing.Size(104, 17)
        Me.lbSaldoDebe.TabIndex = 62
        Me.lbSaldoDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'bgwDescuadre
        '
        Me.bgwDescuadre.WorkerReportsProgress = True
        Me.bgwDescuadre.WorkerSupportsCancellation = True
        '
        'bgwExportarContaplus
        '
        Me.bgwExportarContaplus.WorkerReportsProgress = True
        Me.bgwExportarContaplus.WorkerSupportsCancellation = True
        '
        'bgwExportarExcel
        '
        Me.bgwExportarExcel.WorkerReportsProgress = True
        Me.bgwExportarExcel.WorkerSupportsCancellation = True
        '
        'frmListadoAsientos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1189, 793)
        Me.Controls.Add(Me.lbSaldoHaber)
        Me.Controls.Add(Me.lbSaldoDebe)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmListadoAsientos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Libro diario"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbidAsiento As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnModificar As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents btnPdf As ToolStripButton
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents lbDesdeEjercicio As Label
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents lbHastaEjercicio As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents Label4 As Label
    Friend WithEvents txtImporteHasta As TextBox
    Friend WithEvents txtImporteDesde As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtbusca As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents lbTiempoBusqueda As Label
    Friend WithEvents tmBusqueda As Timer
    Friend WithEvents lbSaldoHaber As Label
    Friend WithEvents lbSaldoDebe As Label
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents bgwDescuadre As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnInterpreteTesoreria As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents bgwExportarContaplus As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnExportarExcelContaplus As ToolStripButton
    Friend WithEvents btnExportarExcel1 As ToolStripButton
    Friend WithEvents bgwExportarExcel As System.ComponentModel.BackgroundWorker
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents btnProgramador As ToolStripButton
    Friend WithEvents txtMes As ComboBox
End Class
