<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoCompras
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
        components = New ComponentModel.Container()
        Label7 = New Label()
        txtTotalBases = New Label()
        txtTotalIvas = New Label()
        txtTotalRecargos = New Label()
        txtTotalretenciones = New Label()
        txtTotalTotales = New Label()
        chTodos = New CheckBox()
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        GroupBox1 = New GroupBox()
        txtActividad = New ComboBox()
        Label15 = New Label()
        lbTiempoBusqueda = New Label()
        lbDestino = New Label()
        lbid = New Label()
        Label2 = New Label()
        Label3 = New Label()
        txtDesdeFecha = New TextBox()
        lbDesdeEjercicio = New Label()
        txtHastaFecha = New TextBox()
        lbHastaEjercicio = New Label()
        Label1 = New Label()
        udEjercicio = New NumericUpDown()
        txtBuscar = New TextBox()
        txtTipoBusqueda = New ComboBox()
        opNombre = New RadioButton()
        opCif = New RadioButton()
        opNumero = New RadioButton()
        ToolStrip1 = New ToolStrip()
        btnAñadir = New ToolStripButton()
        btnModificar = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btmImpListado = New ToolStripButton()
        btnGuardarPdf = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        tmBusqueda = New Timer(components)
        sfdPdf = New SaveFileDialog()
        GroupBox1.SuspendLayout()
        CType(udEjercicio, ComponentModel.ISupportInitialize).BeginInit()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.Red
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.White
        Label7.Location = New Point(4, 31)
        Label7.Name = "Label7"
        Label7.Size = New Size(933, 16)
        Label7.TabIndex = 69
        Label7.Text = "Listado de Compras"
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' txtTotalBases
        ' 
        txtTotalBases.BackColor = Color.White
        txtTotalBases.Location = New Point(466, 660)
        txtTotalBases.Name = "txtTotalBases"
        txtTotalBases.Size = New Size(89, 18)
        txtTotalBases.TabIndex = 64
        txtTotalBases.Text = "0"
        txtTotalBases.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalIvas
        ' 
        txtTotalIvas.BackColor = Color.White
        txtTotalIvas.Location = New Point(557, 660)
        txtTotalIvas.Name = "txtTotalIvas"
        txtTotalIvas.Size = New Size(79, 18)
        txtTotalIvas.TabIndex = 65
        txtTotalIvas.Text = "0"
        txtTotalIvas.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalRecargos
        ' 
        txtTotalRecargos.BackColor = Color.White
        txtTotalRecargos.Location = New Point(638, 660)
        txtTotalRecargos.Name = "txtTotalRecargos"
        txtTotalRecargos.Size = New Size(79, 18)
        txtTotalRecargos.TabIndex = 66
        txtTotalRecargos.Text = "0"
        txtTotalRecargos.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalretenciones
        ' 
        txtTotalretenciones.BackColor = Color.White
        txtTotalretenciones.Location = New Point(719, 660)
        txtTotalretenciones.Name = "txtTotalretenciones"
        txtTotalretenciones.Size = New Size(78, 18)
        txtTotalretenciones.TabIndex = 67
        txtTotalretenciones.Text = "0"
        txtTotalretenciones.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalTotales
        ' 
        txtTotalTotales.BackColor = Color.White
        txtTotalTotales.Location = New Point(799, 660)
        txtTotalTotales.Name = "txtTotalTotales"
        txtTotalTotales.Size = New Size(90, 18)
        txtTotalTotales.TabIndex = 68
        txtTotalTotales.Text = "0"
        txtTotalTotales.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' chTodos
        ' 
        chTodos.AutoSize = True
        chTodos.Checked = True
        chTodos.CheckState = CheckState.Checked
        chTodos.Location = New Point(7, 662)
        chTodos.Name = "chTodos"
        chTodos.Size = New Size(56, 17)
        chTodos.TabIndex = 63
        chTodos.Text = "Todos"
        chTodos.UseVisualStyleBackColor = True
        ' 
        ' lvListado
        ' 
        lvListado.CheckBoxes = True
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader4, ColumnHeader9, ColumnHeader5})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(5, 148)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(932, 510)
        lvListado.TabIndex = 62
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = ""
        ColumnHeader1.Width = 20
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Fecha"
        ColumnHeader2.Width = 100
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Num."
        ColumnHeader3.TextAlign = HorizontalAlignment.Center
        ColumnHeader3.Width = 110
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Proveedor"
        ColumnHeader4.Width = 550
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "Total"
        ColumnHeader9.TextAlign = HorizontalAlignment.Right
        ColumnHeader9.Width = 90
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "PDF"
        ColumnHeader5.TextAlign = HorizontalAlignment.Center
        ColumnHeader5.Width = 35
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(txtActividad)
        GroupBox1.Controls.Add(Label15)
        GroupBox1.Controls.Add(lbTiempoBusqueda)
        GroupBox1.Controls.Add(lbDestino)
        GroupBox1.Controls.Add(lbid)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtDesdeFecha)
        GroupBox1.Controls.Add(lbDesdeEjercicio)
        GroupBox1.Controls.Add(txtHastaFecha)
        GroupBox1.Controls.Add(lbHastaEjercicio)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(udEjercicio)
        GroupBox1.Controls.Add(txtBuscar)
        GroupBox1.Controls.Add(txtTipoBusqueda)
        GroupBox1.Controls.Add(opNombre)
        GroupBox1.Controls.Add(opCif)
        GroupBox1.Controls.Add(opNumero)
        GroupBox1.Location = New Point(5, 49)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(932, 92)
        GroupBox1.TabIndex = 61
        GroupBox1.TabStop = False
        ' 
        ' txtActividad
        ' 
        txtActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        txtActividad.DropDownStyle = ComboBoxStyle.DropDownList
        txtActividad.FlatStyle = FlatStyle.Flat
        txtActividad.FormattingEnabled = True
        txtActividad.Location = New Point(63, 11)
        txtActividad.Name = "txtActividad"
        txtActividad.Size = New Size(585, 21)
        txtActividad.TabIndex = 95
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(9, 14)
        Label15.Name = "Label15"
        Label15.Size = New Size(54, 13)
        Label15.TabIndex = 94
        Label15.Text = "Actividad:"
        ' 
        ' lbTiempoBusqueda
        ' 
        lbTiempoBusqueda.BorderStyle = BorderStyle.FixedSingle
        lbTiempoBusqueda.Location = New Point(645, 67)
        lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        lbTiempoBusqueda.Size = New Size(12, 17)
        lbTiempoBusqueda.TabIndex = 93
        lbTiempoBusqueda.Text = "0"
        lbTiempoBusqueda.Visible = False
        ' 
        ' lbDestino
        ' 
        lbDestino.BorderStyle = BorderStyle.FixedSingle
        lbDestino.Location = New Point(171, 37)
        lbDestino.Name = "lbDestino"
        lbDestino.Size = New Size(96, 15)
        lbDestino.TabIndex = 7
        lbDestino.Visible = False
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(121, 37)
        lbid.Name = "lbid"
        lbid.Size = New Size(31, 15)
        lbid.TabIndex = 7
        lbid.Visible = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(694, 68)
        Label2.Name = "Label2"
        Label2.Size = New Size(41, 13)
        Label2.TabIndex = 6
        Label2.Text = "Desde:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(821, 68)
        Label3.Name = "Label3"
        Label3.Size = New Size(36, 13)
        Label3.TabIndex = 6
        Label3.Text = "hasta:"
        ' 
        ' txtDesdeFecha
        ' 
        txtDesdeFecha.Location = New Point(735, 65)
        txtDesdeFecha.Name = "txtDesdeFecha"
        txtDesdeFecha.Size = New Size(35, 20)
        txtDesdeFecha.TabIndex = 5
        txtDesdeFecha.Text = "01/01"
        ' 
        ' lbDesdeEjercicio
        ' 
        lbDesdeEjercicio.AutoSize = True
        lbDesdeEjercicio.Location = New Point(768, 68)
        lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        lbDesdeEjercicio.Size = New Size(0, 13)
        lbDesdeEjercicio.TabIndex = 4
        ' 
        ' txtHastaFecha
        ' 
        txtHastaFecha.Location = New Point(860, 65)
        txtHastaFecha.Name = "txtHastaFecha"
        txtHastaFecha.Size = New Size(35, 20)
        txtHastaFecha.TabIndex = 5
        txtHastaFecha.Text = "31/12"
        ' 
        ' lbHastaEjercicio
        ' 
        lbHastaEjercicio.AutoSize = True
        lbHastaEjercicio.Location = New Point(895, 69)
        lbHastaEjercicio.Name = "lbHastaEjercicio"
        lbHastaEjercicio.Size = New Size(0, 13)
        lbHastaEjercicio.TabIndex = 4
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(816, 14)
        Label1.Name = "Label1"
        Label1.Size = New Size(50, 13)
        Label1.TabIndex = 4
        Label1.Text = "Ejercicio:"
        ' 
        ' udEjercicio
        ' 
        udEjercicio.Location = New Point(872, 12)
        udEjercicio.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        udEjercicio.Name = "udEjercicio"
        udEjercicio.Size = New Size(54, 20)
        udEjercicio.TabIndex = 3
        udEjercicio.TextAlign = HorizontalAlignment.Center
        udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        ' 
        ' txtBuscar
        ' 
        txtBuscar.Location = New Point(7, 62)
        txtBuscar.Name = "txtBuscar"
        txtBuscar.Size = New Size(641, 20)
        txtBuscar.TabIndex = 2
        ' 
        ' txtTipoBusqueda
        ' 
        txtTipoBusqueda.FormattingEnabled = True
        txtTipoBusqueda.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        txtTipoBusqueda.Location = New Point(526, 36)
        txtTipoBusqueda.Name = "txtTipoBusqueda"
        txtTipoBusqueda.Size = New Size(122, 21)
        txtTipoBusqueda.TabIndex = 1
        txtTipoBusqueda.Text = "orden alfabetico"
        ' 
        ' opNombre
        ' 
        opNombre.AutoSize = True
        opNombre.Checked = True
        opNombre.Location = New Point(445, 37)
        opNombre.Name = "opNombre"
        opNombre.Size = New Size(80, 17)
        opNombre.TabIndex = 0
        opNombre.TabStop = True
        opNombre.Text = "Nombre por"
        opNombre.TextAlign = ContentAlignment.MiddleRight
        opNombre.UseVisualStyleBackColor = True
        ' 
        ' opCif
        ' 
        opCif.AutoSize = True
        opCif.Location = New Point(357, 37)
        opCif.Name = "opCif"
        opCif.Size = New Size(59, 17)
        opCif.TabIndex = 0
        opCif.TabStop = True
        opCif.Text = "por CIF"
        opCif.UseVisualStyleBackColor = True
        ' 
        ' opNumero
        ' 
        opNumero.AutoSize = True
        opNumero.Location = New Point(7, 35)
        opNumero.Name = "opNumero"
        opNumero.Size = New Size(78, 17)
        opNumero.TabIndex = 0
        opNumero.TabStop = True
        opNumero.Text = "por numero"
        opNumero.UseVisualStyleBackColor = True
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnModificar, btnEliminar, ToolStripSeparator1, btmImpListado, btnGuardarPdf, ToolStripSeparator2})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(943, 25)
        ToolStrip1.TabIndex = 60
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' btnAñadir
        ' 
        btnAñadir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnAñadir.Image = My.Resources.Resources.list_add
        btnAñadir.ImageTransparentColor = Color.Magenta
        btnAñadir.Name = "btnAñadir"
        btnAñadir.Size = New Size(23, 22)
        btnAñadir.Text = "Nueva compra"
        ' 
        ' btnModificar
        ' 
        btnModificar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnModificar.Image = My.Resources.Resources.document_quick_restart
        btnModificar.ImageTransparentColor = Color.Magenta
        btnModificar.Name = "btnModificar"
        btnModificar.Size = New Size(23, 22)
        btnModificar.Text = "Modificar compra"
        ' 
        ' btnEliminar
        ' 
        btnEliminar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnEliminar.Image = My.Resources.Resources.dialog_close_2
        btnEliminar.ImageTransparentColor = Color.Magenta
        btnEliminar.Name = "btnEliminar"
        btnEliminar.Size = New Size(23, 22)
        btnEliminar.Text = "Eliminar compra"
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
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' tmBusqueda
        ' 
        ' 
        ' sfdPdf
        ' 
        ' 
        ' frmListadoCompras
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(943, 682)
        Controls.Add(Label7)
        Controls.Add(txtTotalBases)
        Controls.Add(txtTotalIvas)
        Controls.Add(txtTotalRecargos)
        Controls.Add(txtTotalretenciones)
        Controls.Add(txtTotalTotales)
        Controls.Add(chTodos)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        Controls.Add(ToolStrip1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmListadoCompras"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Listado Compras"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(udEjercicio, ComponentModel.ISupportInitialize).EndInit()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Label7 As Label
    Friend WithEvents txtTotalBases As Label
    Friend WithEvents txtTotalIvas As Label
    Friend WithEvents txtTotalRecargos As Label
    Friend WithEvents txtTotalretenciones As Label
    Friend WithEvents txtTotalTotales As Label
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents lbTiempoBusqueda As Label
    Friend WithEvents lbid As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents lbDesdeEjercicio As Label
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents lbHastaEjercicio As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents txtTipoBusqueda As ComboBox
    Friend WithEvents opNombre As RadioButton
    Friend WithEvents opCif As RadioButton
    Friend WithEvents opNumero As RadioButton
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnModificar As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImpListado As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tmBusqueda As Timer
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents lbDestino As Label
End Class
