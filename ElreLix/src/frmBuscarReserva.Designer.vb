<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscarReserva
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscarReserva))
        Label7 = New Label()
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        GroupBox1 = New GroupBox()
        Label2 = New Label()
        Label3 = New Label()
        txtDesdeFecha = New TextBox()
        txtHastaFecha = New TextBox()
        txtbusca = New TextBox()
        destino = New Label()
        lbid = New Label()
        ToolStrip1 = New ToolStrip()
        btnAñadir = New ToolStripButton()
        btnModificar = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btnImprimir = New ToolStripButton()
        btnPdf = New ToolStripButton()
        btnExportarExcel = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        BtnImportarExcel = New ToolStripButton()
        btnRenumerar = New ToolStripButton()
        tmBusca = New Timer(components)
        sfdPdf = New SaveFileDialog()
        ColumnHeader8 = New ColumnHeader()
        GroupBox1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.Green
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.White
        Label7.Location = New Point(10, 29)
        Label7.Name = "Label7"
        Label7.Size = New Size(804, 16)
        Label7.TabIndex = 56
        Label7.Text = "Listado de Reservas"
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lvListado
        ' 
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader5, ColumnHeader4, ColumnHeader2, ColumnHeader3, ColumnHeader6, ColumnHeader7, ColumnHeader8})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(12, 89)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(802, 418)
        lvListado.TabIndex = 55
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "id"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Ref."
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ColumnHeader5.Width = 40
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Titular contrato"
        ColumnHeader4.Width = 250
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Habitación"
        ColumnHeader2.Width = 150
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Entrada"
        ColumnHeader3.Width = 90
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Salida"
        ColumnHeader6.Width = 90
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "Fact."
        ColumnHeader7.TextAlign = HorizontalAlignment.Center
        ColumnHeader7.Width = 40
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtDesdeFecha)
        GroupBox1.Controls.Add(txtHastaFecha)
        GroupBox1.Controls.Add(txtbusca)
        GroupBox1.Location = New Point(10, 47)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(804, 42)
        GroupBox1.TabIndex = 53
        GroupBox1.TabStop = False
        GroupBox1.Text = "Buscar"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(575, 19)
        Label2.Name = "Label2"
        Label2.Size = New Size(41, 13)
        Label2.TabIndex = 11
        Label2.Text = "Desde:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(694, 19)
        Label3.Name = "Label3"
        Label3.Size = New Size(36, 13)
        Label3.TabIndex = 12
        Label3.Text = "hasta:"
        ' 
        ' txtDesdeFecha
        ' 
        txtDesdeFecha.Location = New Point(617, 16)
        txtDesdeFecha.Name = "txtDesdeFecha"
        txtDesdeFecha.Size = New Size(65, 20)
        txtDesdeFecha.TabIndex = 9
        txtDesdeFecha.Text = "01/01/2025"
        ' 
        ' txtHastaFecha
        ' 
        txtHastaFecha.Location = New Point(733, 16)
        txtHastaFecha.Name = "txtHastaFecha"
        txtHastaFecha.Size = New Size(65, 20)
        txtHastaFecha.TabIndex = 10
        txtHastaFecha.Text = "31/12/2025"
        ' 
        ' txtbusca
        ' 
        txtbusca.Location = New Point(10, 16)
        txtbusca.Name = "txtbusca"
        txtbusca.Size = New Size(559, 20)
        txtbusca.TabIndex = 0
        ' 
        ' destino
        ' 
        destino.BorderStyle = BorderStyle.FixedSingle
        destino.Location = New Point(67, 27)
        destino.Name = "destino"
        destino.Size = New Size(113, 14)
        destino.TabIndex = 4
        destino.Visible = False
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(34, 25)
        lbid.Name = "lbid"
        lbid.Size = New Size(27, 18)
        lbid.TabIndex = 2
        lbid.Visible = False
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnModificar, btnEliminar, ToolStripSeparator1, btnImprimir, btnPdf, btnExportarExcel, ToolStripSeparator2, BtnImportarExcel, btnRenumerar})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(818, 25)
        ToolStrip1.TabIndex = 54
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
        btnPdf.Text = "Exportar a Pdf"
        ' 
        ' btnExportarExcel
        ' 
        btnExportarExcel.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnExportarExcel.Image = My.Resources.Resources.application_vnd_ms_excel
        btnExportarExcel.ImageTransparentColor = Color.Magenta
        btnExportarExcel.Name = "btnExportarExcel"
        btnExportarExcel.Size = New Size(23, 22)
        btnExportarExcel.Text = "Exportar a excel"
        btnExportarExcel.Visible = False
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' BtnImportarExcel
        ' 
        BtnImportarExcel.Alignment = ToolStripItemAlignment.Right
        BtnImportarExcel.DisplayStyle = ToolStripItemDisplayStyle.Image
        BtnImportarExcel.Image = My.Resources.Resources.importar_excel_24
        BtnImportarExcel.ImageTransparentColor = Color.Magenta
        BtnImportarExcel.Name = "BtnImportarExcel"
        BtnImportarExcel.Size = New Size(23, 22)
        BtnImportarExcel.ToolTipText = "Importar datos de excel"
        BtnImportarExcel.Visible = False
        ' 
        ' btnRenumerar
        ' 
        btnRenumerar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnRenumerar.Image = CType(resources.GetObject("btnRenumerar.Image"), Image)
        btnRenumerar.ImageTransparentColor = Color.Magenta
        btnRenumerar.Name = "btnRenumerar"
        btnRenumerar.Size = New Size(23, 22)
        btnRenumerar.Text = "ToolStripButton1"
        ' 
        ' tmBusca
        ' 
        tmBusca.Interval = 500
        ' 
        ' sfdPdf
        ' 
        sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        sfdPdf.Title = "Guardar Pdf"
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "Telefono"
        ColumnHeader8.TextAlign = HorizontalAlignment.Center
        ColumnHeader8.Width = 120
        ' 
        ' frmBuscarReserva
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(818, 512)
        Controls.Add(destino)
        Controls.Add(lbid)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        Controls.Add(ToolStrip1)
        Controls.Add(Label7)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmBuscarReserva"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Buscar Reserva"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents Label7 As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents destino As Label
    Friend WithEvents lbid As Label
    Friend WithEvents txtbusca As TextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnModificar As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents btnPdf As ToolStripButton
    Friend WithEvents btnExportarExcel As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents BtnImportarExcel As ToolStripButton
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents tmBusca As Timer
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents btnRenumerar As ToolStripButton
    Friend WithEvents ColumnHeader8 As ColumnHeader
End Class
