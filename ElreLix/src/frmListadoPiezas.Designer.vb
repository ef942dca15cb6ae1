<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoPiezas
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmListadoPiezas))
        lvMateriales = New ListView()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader11 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        ColumnHeader17 = New ColumnHeader()
        Label1 = New Label()
        GroupBox1 = New GroupBox()
        lbTiempoBusqueda = New Label()
        lbDestino = New Label()
        lbid = New Label()
        txtbusca = New TextBox()
        ToolStrip1 = New ToolStrip()
        btnAñadir = New ToolStripButton()
        btnModificar = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btnImprimir = New ToolStripButton()
        btnPdf = New ToolStripButton()
        btnImportarExcel = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        ToolStripButton1 = New ToolStripButton()
        tmBusqueda = New Timer(components)
        GroupBox1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' lvMateriales
        ' 
        lvMateriales.AccessibleRole = AccessibleRole.None
        lvMateriales.CheckBoxes = True
        lvMateriales.Columns.AddRange(New ColumnHeader() {ColumnHeader6, ColumnHeader8, ColumnHeader11, ColumnHeader10, ColumnHeader17})
        lvMateriales.FullRowSelect = True
        lvMateriales.GridLines = True
        lvMateriales.HideSelection = False
        lvMateriales.Location = New Point(5, 91)
        lvMateriales.Name = "lvMateriales"
        lvMateriales.Size = New Size(819, 405)
        lvMateriales.TabIndex = 59
        lvMateriales.UseCompatibleStateImageBehavior = False
        lvMateriales.View = View.Details
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = ""
        ColumnHeader6.Width = 0
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "Concepto"
        ColumnHeader8.Width = 540
        ' 
        ' ColumnHeader11
        ' 
        ColumnHeader11.Text = "Unidad"
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "Precio"
        ColumnHeader10.TextAlign = HorizontalAlignment.Right
        ColumnHeader10.Width = 100
        ' 
        ' ColumnHeader17
        ' 
        ColumnHeader17.Text = "Fecha Precio"
        ColumnHeader17.Width = 90
        ' 
        ' Label1
        ' 
        Label1.BackColor = Color.FromArgb(CByte(0), CByte(51), CByte(153))
        Label1.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = Color.White
        Label1.Location = New Point(5, 28)
        Label1.Name = "Label1"
        Label1.Size = New Size(819, 16)
        Label1.TabIndex = 63
        Label1.Text = "Listado de Piezas"
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lbTiempoBusqueda)
        GroupBox1.Controls.Add(lbDestino)
        GroupBox1.Controls.Add(lbid)
        GroupBox1.Controls.Add(txtbusca)
        GroupBox1.Location = New Point(5, 43)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(819, 46)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Buscar"
        ' 
        ' lbTiempoBusqueda
        ' 
        lbTiempoBusqueda.BorderStyle = BorderStyle.FixedSingle
        lbTiempoBusqueda.Location = New Point(697, 19)
        lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        lbTiempoBusqueda.Size = New Size(12, 17)
        lbTiempoBusqueda.TabIndex = 93
        lbTiempoBusqueda.Text = "0"
        lbTiempoBusqueda.Visible = False
        ' 
        ' lbDestino
        ' 
        lbDestino.BorderStyle = BorderStyle.FixedSingle
        lbDestino.Location = New Point(558, 1)
        lbDestino.Name = "lbDestino"
        lbDestino.Size = New Size(65, 13)
        lbDestino.TabIndex = 4
        lbDestino.Visible = False
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(525, -2)
        lbid.Name = "lbid"
        lbid.Size = New Size(27, 18)
        lbid.TabIndex = 2
        lbid.Visible = False
        ' 
        ' txtbusca
        ' 
        txtbusca.Location = New Point(7, 19)
        txtbusca.Name = "txtbusca"
        txtbusca.Size = New Size(806, 20)
        txtbusca.TabIndex = 0
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnModificar, btnEliminar, ToolStripSeparator1, btnImprimir, btnPdf, btnImportarExcel, ToolStripSeparator2, ToolStripButton1})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(832, 25)
        ToolStrip1.TabIndex = 61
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
        ' btnImportarExcel
        ' 
        btnImportarExcel.Alignment = ToolStripItemAlignment.Right
        btnImportarExcel.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnImportarExcel.Image = My.Resources.Resources.importar_excel_24
        btnImportarExcel.ImageTransparentColor = Color.Magenta
        btnImportarExcel.Name = "btnImportarExcel"
        btnImportarExcel.Size = New Size(23, 22)
        btnImportarExcel.Text = "Importar de excel"
        btnImportarExcel.Visible = False
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ToolStripSeparator2.Visible = False
        ' 
        ' ToolStripButton1
        ' 
        ToolStripButton1.DisplayStyle = ToolStripItemDisplayStyle.Image
        ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), Image)
        ToolStripButton1.ImageTransparentColor = Color.Magenta
        ToolStripButton1.Name = "ToolStripButton1"
        ToolStripButton1.Size = New Size(23, 22)
        ToolStripButton1.Text = "ToolStripButton1"
        ToolStripButton1.Visible = False
        ' 
        ' frmListadoPiezas
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(832, 500)
        Controls.Add(lvMateriales)
        Controls.Add(Label1)
        Controls.Add(GroupBox1)
        Controls.Add(ToolStrip1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmListadoPiezas"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Piezas"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lvMateriales As ListView
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents ColumnHeader17 As ColumnHeader
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbTiempoBusqueda As Label
    Friend WithEvents lbDestino As Label
    Friend WithEvents lbid As Label
    Friend WithEvents txtbusca As TextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnModificar As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents btnPdf As ToolStripButton
    Friend WithEvents btnImportarExcel As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tmBusqueda As Timer
    Friend WithEvents ToolStripButton1 As ToolStripButton
End Class
