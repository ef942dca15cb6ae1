<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaProductos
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnModificar = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnImportarExcel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnActualizarPrecios = New System.Windows.Forms.ToolStripButton()
        Me.btnAsignarGrupo = New System.Windows.Forms.ToolStripButton()
        Me.ofdImportarExcel = New System.Windows.Forms.OpenFileDialog()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lvServicios = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtGrupo = New System.Windows.Forms.ComboBox()
        Me.txtbusca = New System.Windows.Forms.TextBox()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.lbid = New System.Windows.Forms.Label()
        Me.tcProductos = New System.Windows.Forms.TabControl()
        Me.tpServicios = New System.Windows.Forms.TabPage()
        Me.chServicios = New System.Windows.Forms.CheckBox()
        Me.tpMateriales = New System.Windows.Forms.TabPage()
        Me.lvMateriales = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chMateriales = New System.Windows.Forms.CheckBox()
        Me.tpMaquinaria = New System.Windows.Forms.TabPage()
        Me.lvMaquinaria = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tcProductos.SuspendLayout()
        Me.tpServicios.SuspendLayout()
        Me.tpMateriales.SuspendLayout()
        Me.tpMaquinaria.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnModificar, Me.btnEliminar, Me.ToolStripSeparator1, Me.btnImprimir, Me.btnPdf, Me.btnImportarExcel, Me.ToolStripSeparator2, Me.btnActualizarPrecios, Me.btnAsignarGrupo})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1037, 25)
        Me.ToolStrip1.TabIndex = 54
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
        'btnImportarExcel
        '
        Me.btnImportarExcel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnImportarExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImportarExcel.Image = My.Resources.Resources.importar_excel_24
        Me.btnImportarExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImportarExcel.Name = "btnImportarExcel"
        Me.btnImportarExcel.Size = New System.Drawing.Size(23, 22)
        Me.btnImportarExcel.Text = "Importar de excel"
        Me.btnImportarExcel.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnActualizarPrecios
        '
        Me.btnActualizarPrecios.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnActualizarPrecios.Image = My.Resources.Resources.edit_text_frame_update1
        Me.btnActualizarPrecios.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnActualizarPrecios.Name = "btnActualizarPrecios"
        Me.btnActualizarPrecios.Size = New System.Drawing.Size(23, 22)
        Me.btnActualizarPrecios.Text = "Actualizar precios"
        Me.btnActualizarPrecios.Visible = False
        '
        'btnAsignarGrupo
        '
        Me.btnAsignarGrupo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAsignarGrupo.Image = My.Resources.Resources.distribute_horizontal_margin
        Me.btnAsignarGrupo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAsignarGrupo.Name = "btnAsignarGrupo"
        Me.btnAsignarGrupo.Size = New System.Drawing.Size(23, 22)
        Me.btnAsignarGrupo.Text = "Asignar grupo"
        '
        'ofdImportarExcel
        '
        Me.ofdImportarExcel.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Magenta
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(4, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1029, 16)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "Listado de Productos"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lvServicios
        '
        Me.lvServicios.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lvServicios.CheckBoxes = True
        Me.lvServicios.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader4, Me.ColumnHeader18})
        Me.lvServicios.FullRowSelect = True
        Me.lvServicios.GridLines = True
        Me.lvServicios.HideSelection = False
        Me.lvServicios.Location = New System.Drawing.Point(6, 6)
        Me.lvServicios.Name = "lvServicios"
        Me.lvServicios.Size = New System.Drawing.Size(1012, 387)
        Me.lvServicios.TabIndex = 58
        Me.lvServicios.UseCompatibleStateImageBehavior = False
        Me.lvServicios.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Ref."
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 300
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Detalle"
        Me.ColumnHeader5.Width = 400
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Precio"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "IVA"
        Me.ColumnHeader18.Width = 100
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtGrupo)
        Me.GroupBox1.Controls.Add(Me.txtbusca)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1029, 46)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Buscar"
        '
        'txtGrupo
        '
        Me.txtGrupo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtGrupo.FormattingEnabled = True
        Me.txtGrupo.Location = New System.Drawing.Point(718, 18)
        Me.txtGrupo.Name = "txtGrupo"
        Me.txtGrupo.Size = New System.Drawing.Size(301, 21)
        Me.txtGrupo.TabIndex = 3
        '
        'txtbusca
        '
        Me.txtbusca.Location = New System.Drawing.Point(10, 19)
        Me.txtbusca.Name = "txtbusca"
        Me.txtbusca.Size = New System.Drawing.Size(702, 20)
        Me.txtbusca.TabIndex = 0
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(614, 28)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(175, 13)
        Me.lbDestino.TabIndex = 4
        Me.lbDestino.Visible = False
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(385, 26)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(27, 18)
        Me.lbid.TabIndex = 2
        Me.lbid.Visible = False
        '
        'tcProductos
        '
        Me.tcProductos.Controls.Add(Me.tpServicios)
        Me.tcProductos.Controls.Add(Me.tpMateriales)
        Me.tcProductos.Controls.Add(Me.tpMaquinaria)
        Me.tcProductos.Location = New System.Drawing.Point(4, 90)
        Me.tcProductos.Name = "tcProductos"
        Me.tcProductos.SelectedIndex = 0
        Me.tcProductos.Size = New System.Drawing.Size(1029, 425)
        Me.tcProductos.TabIndex = 60
        '
        'tpServicios
        '
        Me.tpServicios.BackColor = System.Drawing.Color.White
        Me.tpServicios.Controls.Add(Me.lvServicios)
        Me.tpServicios.Controls.Add(Me.chServicios)
        Me.tpServicios.Location = New System.Drawing.Point(4, 22)
        Me.tpServicios.Name = "tpServicios"
        Me.tpServicios.Padding = New System.Windows.Forms.Padding(3)
        Me.tpServicios.Size = New System.Drawing.Size(1021, 399)
        Me.tpServicios.TabIndex = 0
        Me.tpServicios.Text = "Servicios"
        '
        'chServicios
        '
        Me.chServicios.AutoSize = True
        Me.chServicios.Location = New System.Drawing.Point(8, 379)
        Me.chServicios.Name = "chServicios"
        Me.chServicios.Size = New System.Drawing.Size(56, 17)
        Me.chServicios.TabIndex = 61
        Me.chServicios.Text = "Todos"
        Me.chServicios.UseVisualStyleBackColor = True
        '
        'tpMateriales
        '
        Me.tpMateriales.BackColor = System.Drawing.Color.White
        Me.tpMateriales.Controls.Add(Me.lvMateriales)
        Me.tpMateriales.Controls.Add(Me.chMateriales)
        Me.tpMateriales.Location = New System.Drawing.Point(4, 22)
        Me.tpMateriales.Name = "tpMateriales"
        Me.tpMateriales.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMateriales.Size = New System.Drawing.Size(1021, 399)
        Me.tpMateriales.TabIndex = 1
        Me.tpMateriales.Text = "Materiales/Productos"
        '
        'lvMateriales
        '
        Me.lvMateriales.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lvMateriales.CheckBoxes = True
        Me.lvMateriales.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader19, Me.ColumnHeader8, Me.ColumnHeader11, Me.ColumnHeader10, Me.ColumnHeader17})
        Me.lvMateriales.FullRowSelect = True
        Me.lvMateriales.GridLines = True
        Me.lvMateriales.HideSelection = False
        Me.lvMateriales.Location = New System.Drawing.Point(5, 6)
        Me.lvMateriales.Name = "lvMateriales"
        Me.lvMateriales.Size = New System.Drawing.Size(1013, 387)
        Me.lvMateriales.TabIndex = 59
        Me.lvMateriales.UseCompatibleStateImageBehavior = False
        Me.lvMateriales.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = ""
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Ref."
        Me.ColumnHeader7.Width = 90
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Grupo"
        Me.ColumnHeader19.Width = 200
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Concepto"
        Me.ColumnHeader8.Width = 440
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Unidad"
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Precio"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 100
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "IVA"
        Me.ColumnHeader17.Width = 100
        '
        'chMateriales
        '
        Me.chMateriales.AutoSize = True
        Me.chMateriales.Location = New System.Drawing.Point(10, 379)
        Me.chMateriales.Name = "chMateriales"
        Me.chMateriales.Size = New System.Drawing.Size(56, 17)
        Me.chMateriales.TabIndex = 60
        Me.chMateriales.Text = "Todos"
        Me.chMateriales.UseVisualStyleBackColor = True
        '
        'tpMaquinaria
        '
        Me.tpMaquinaria.BackColor = System.Drawing.Color.White
        Me.tpMaquinaria.Controls.Add(Me.lvMaquinaria)
        Me.tpMaquinaria.Location = New System.Drawing.Point(4, 22)
        Me.tpMaquinaria.Name = "tpMaquinaria"
        Me.tpMaquinaria.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMaquinaria.Size = New System.Drawing.Size(1021, 399)
        Me.tpMaquinaria.TabIndex = 2
        Me.tpMaquinaria.Text = "Maquinaria/Aparatos"
        '
        'lvMaquinaria
        '
        Me.lvMaquinaria.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lvMaquinaria.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16})
        Me.lvMaquinaria.FullRowSelect = True
        Me.lvMaquinaria.GridLines = True
        Me.lvMaquinaria.HideSelection = False
        Me.lvMaquinaria.Location = New System.Drawing.Point(5, 6)
        Me.lvMaquinaria.Name = "lvMaquinaria"
        Me.lvMaquinaria.Size = New System.Drawing.Size(1016, 387)
        Me.lvMaquinaria.TabIndex = 60
        Me.lvMaquinaria.UseCompatibleStateImageBehavior = False
        Me.lvMaquinaria.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "id"
        Me.ColumnHeader9.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Ref."
        Me.ColumnHeader12.Width = 120
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Descripción"
        Me.ColumnHeader13.Width = 370
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Marca/Modelo"
        Me.ColumnHeader14.Width = 300
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Precio"
        Me.ColumnHeader15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader15.Width = 100
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "IVA"
        Me.ColumnHeader16.Width = 100
        '
        'frmListaProductos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1037, 517)
        Me.Controls.Add(Me.tcProductos)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmListaProductos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Listado productos"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tcProductos.ResumeLayout(False)
        Me.tpServicios.ResumeLayout(False)
        Me.tpServicios.PerformLayout()
        Me.tpMateriales.ResumeLayout(False)
        Me.tpMateriales.PerformLayout()
        Me.tpMaquinaria.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents ofdImportarExcel As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnAñadir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnModificar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sfdPdf As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tmBusqueda As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvServicios As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbDestino As System.Windows.Forms.Label
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents txtbusca As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tcProductos As System.Windows.Forms.TabControl
    Friend WithEvents tpServicios As System.Windows.Forms.TabPage
    Friend WithEvents tpMateriales As System.Windows.Forms.TabPage
    Friend WithEvents lvMateriales As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tpMaquinaria As System.Windows.Forms.TabPage
    Friend WithEvents lvMaquinaria As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnImportarExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents chMateriales As System.Windows.Forms.CheckBox
    Friend WithEvents chServicios As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnActualizarPrecios As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnHeader19 As ColumnHeader
    Friend WithEvents txtGrupo As ComboBox
    Friend WithEvents btnAsignarGrupo As ToolStripButton
End Class
