<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoRecibosNomina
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
        components = New System.ComponentModel.Container()
        Label7 = New Label()
        txtTotalImportes = New Label()
        chTodos = New CheckBox()
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        GroupBox1 = New GroupBox()
        txtActividad = New ComboBox()
        Label15 = New Label()
        txtSituacion = New ComboBox()
        txtFormaPago = New ComboBox()
        Label6 = New Label()
        lbid = New Label()
        Label4 = New Label()
        Label2 = New Label()
        Label3 = New Label()
        txtDesdeFecha = New TextBox()
        lbDesdeEjercicio = New Label()
        txtHastaFecha = New TextBox()
        lbHastaEjercicio = New Label()
        Label1 = New Label()
        udEjercicio = New NumericUpDown()
        txtBuscar = New TextBox()
        ToolStrip1 = New ToolStrip()
        btnModificar = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btnImprimir = New ToolStripButton()
        btnPdf = New ToolStripButton()
        tmBusqueda = New Timer(components)
        sfdPdf = New SaveFileDialog()
        GroupBox1.SuspendLayout()
        CType(udEjercicio, ComponentModel.ISupportInitialize).BeginInit()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.Fuchsia
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.White
        Label7.Location = New Point(5, 31)
        Label7.Name = "Label7"
        Label7.Size = New Size(834, 16)
        Label7.TabIndex = 64
        Label7.Text = "Listado de Recibos de Nomina"
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' txtTotalImportes
        ' 
        txtTotalImportes.BackColor = Color.White
        txtTotalImportes.Location = New Point(430, 663)
        txtTotalImportes.Name = "txtTotalImportes"
        txtTotalImportes.Size = New Size(87, 18)
        txtTotalImportes.TabIndex = 63
        txtTotalImportes.Text = "0"
        txtTotalImportes.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' chTodos
        ' 
        chTodos.AutoSize = True
        chTodos.Checked = True
        chTodos.CheckState = CheckState.Checked
        chTodos.Location = New Point(8, 667)
        chTodos.Name = "chTodos"
        chTodos.Size = New Size(56, 17)
        chTodos.TabIndex = 62
        chTodos.Text = "Todos"
        chTodos.UseVisualStyleBackColor = True
        ' 
        ' lvListado
        ' 
        lvListado.CheckBoxes = True
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader4, ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(8, 125)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(831, 535)
        lvListado.TabIndex = 61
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
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Obrero"
        ColumnHeader4.Width = 300
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Importe"
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ColumnHeader5.Width = 90
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Forma de pago"
        ColumnHeader6.Width = 120
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "Situación"
        ColumnHeader7.Width = 100
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "Fecha pago"
        ColumnHeader8.TextAlign = HorizontalAlignment.Right
        ColumnHeader8.Width = 80
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(txtActividad)
        GroupBox1.Controls.Add(Label15)
        GroupBox1.Controls.Add(txtSituacion)
        GroupBox1.Controls.Add(txtFormaPago)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtDesdeFecha)
        GroupBox1.Controls.Add(lbDesdeEjercicio)
        GroupBox1.Controls.Add(txtHastaFecha)
        GroupBox1.Controls.Add(lbHastaEjercicio)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(udEjercicio)
        GroupBox1.Controls.Add(txtBuscar)
        GroupBox1.Location = New Point(8, 53)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(831, 66)
        GroupBox1.TabIndex = 60
        GroupBox1.TabStop = False
        ' 
        ' txtActividad
        ' 
        txtActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        txtActividad.DropDownStyle = ComboBoxStyle.DropDownList
        txtActividad.FlatStyle = FlatStyle.Flat
        txtActividad.FormattingEnabled = True
        txtActividad.Location = New Point(61, 12)
        txtActividad.Name = "txtActividad"
        txtActividad.Size = New Size(387, 21)
        txtActividad.TabIndex = 97
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(7, 15)
        Label15.Name = "Label15"
        Label15.Size = New Size(54, 13)
        Label15.TabIndex = 96
        Label15.Text = "Actividad:"
        ' 
        ' txtSituacion
        ' 
        txtSituacion.DropDownStyle = ComboBoxStyle.DropDownList
        txtSituacion.FormattingEnabled = True
        txtSituacion.Items.AddRange(New Object() {"Pte de pago", "Pagado", "Todos"})
        txtSituacion.Location = New Point(714, 39)
        txtSituacion.Name = "txtSituacion"
        txtSituacion.Size = New Size(111, 21)
        txtSituacion.TabIndex = 11
        ' 
        ' txtFormaPago
        ' 
        txtFormaPago.DropDownStyle = ComboBoxStyle.DropDownList
        txtFormaPago.FormattingEnabled = True
        txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "TRANSFERENCIA", "CHEQUE", "Todas"})
        txtFormaPago.Location = New Point(498, 39)
        txtFormaPago.Name = "txtFormaPago"
        txtFormaPago.Size = New Size(141, 21)
        txtFormaPago.TabIndex = 11
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(658, 42)
        Label6.Name = "Label6"
        Label6.Size = New Size(54, 13)
        Label6.TabIndex = 6
        Label6.Text = "Situacion:"
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(142, 32)
        lbid.Name = "lbid"
        lbid.Size = New Size(31, 15)
        lbid.TabIndex = 7
        lbid.Visible = False
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(416, 42)
        Label4.Name = "Label4"
        Label4.Size = New Size(81, 13)
        Label4.TabIndex = 6
        Label4.Text = "Forma de pago:"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(476, 15)
        Label2.Name = "Label2"
        Label2.Size = New Size(41, 13)
        Label2.TabIndex = 6
        Label2.Text = "Desde:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(588, 15)
        Label3.Name = "Label3"
        Label3.Size = New Size(36, 13)
        Label3.TabIndex = 6
        Label3.Text = "hasta:"
        ' 
        ' txtDesdeFecha
        ' 
        txtDesdeFecha.Location = New Point(519, 12)
        txtDesdeFecha.Name = "txtDesdeFecha"
        txtDesdeFecha.Size = New Size(35, 20)
        txtDesdeFecha.TabIndex = 5
        txtDesdeFecha.Text = "01/01"
        ' 
        ' lbDesdeEjercicio
        ' 
        lbDesdeEjercicio.AutoSize = True
        lbDesdeEjercicio.Location = New Point(552, 15)
        lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        lbDesdeEjercicio.Size = New Size(0, 13)
        lbDesdeEjercicio.TabIndex = 4
        ' 
        ' txtHastaFecha
        ' 
        txtHastaFecha.Location = New Point(625, 12)
        txtHastaFecha.Name = "txtHastaFecha"
        txtHastaFecha.Size = New Size(35, 20)
        txtHastaFecha.TabIndex = 5
        txtHastaFecha.Text = "31/12"
        ' 
        ' lbHastaEjercicio
        ' 
        lbHastaEjercicio.AutoSize = True
        lbHastaEjercicio.Location = New Point(658, 15)
        lbHastaEjercicio.Name = "lbHastaEjercicio"
        lbHastaEjercicio.Size = New Size(0, 13)
        lbHastaEjercicio.TabIndex = 4
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(718, 15)
        Label1.Name = "Label1"
        Label1.Size = New Size(50, 13)
        Label1.TabIndex = 4
        Label1.Text = "Ejercicio:"
        ' 
        ' udEjercicio
        ' 
        udEjercicio.Location = New Point(768, 13)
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
        txtBuscar.Location = New Point(10, 39)
        txtBuscar.Name = "txtBuscar"
        txtBuscar.Size = New Size(400, 20)
        txtBuscar.TabIndex = 0
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnModificar, ToolStripSeparator1, btnImprimir, btnPdf})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(848, 25)
        ToolStrip1.TabIndex = 59
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' btnModificar
        ' 
        btnModificar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnModificar.Image = My.Resources.Resources.document_quick_restart
        btnModificar.ImageTransparentColor = Color.Magenta
        btnModificar.Name = "btnModificar"
        btnModificar.Size = New Size(23, 22)
        btnModificar.Text = "Modificar Recibo"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 25)
        ' 
        ' btnImprimir
        ' 
        btnImprimir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnImprimir.Image = My.Resources.Resources.document_print_4
        btnImprimir.ImageTransparentColor = Color.Magenta
        btnImprimir.Name = "btnImprimir"
        btnImprimir.Size = New Size(23, 22)
        btnImprimir.Text = "Imprimir"
        ' 
        ' btnPdf
        ' 
        btnPdf.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnPdf.Image = My.Resources.Resources.application_pdf_2
        btnPdf.ImageTransparentColor = Color.Magenta
        btnPdf.Name = "btnPdf"
        btnPdf.Size = New Size(23, 22)
        btnPdf.Text = "Guardar Pdf"
        ' 
        ' tmBusqueda
        ' 
        tmBusqueda.Interval = 300
        ' 
        ' frmListadoRecibosNomina
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(848, 685)
        Controls.Add(txtTotalImportes)
        Controls.Add(chTodos)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        Controls.Add(ToolStrip1)
        Controls.Add(lbid)
        Controls.Add(Label7)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmListadoRecibosNomina"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Listado de Recibos de Nomina"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(udEjercicio, ComponentModel.ISupportInitialize).EndInit()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents Label7 As Label
    Friend WithEvents txtTotalImportes As Label
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtSituacion As ComboBox
    Friend WithEvents txtFormaPago As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents lbid As Label
    Friend WithEvents Label4 As Label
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
    Friend WithEvents btnModificar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tmBusqueda As Timer
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents btnPdf As ToolStripButton
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
End Class
