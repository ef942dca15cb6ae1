<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmListadoProductosExtincion
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Label7 = New Label()
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        GroupBox1 = New GroupBox()
        lbTiempoBusqueda = New Label()
        lbDestino = New Label()
        txtCriterioBusqueda = New ComboBox()
        lbid = New Label()
        opReferencia = New RadioButton()
        opNombre = New RadioButton()
        txtbusca = New TextBox()
        ToolStrip1 = New ToolStrip()
        ToolStripSeparator1 = New ToolStripSeparator()
        sfdPdf = New SaveFileDialog()
        btnAñadir = New ToolStripButton()
        btnModificar = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        btnImprimir = New ToolStripButton()
        btnPdf = New ToolStripButton()
        tmBusqueda = New Timer(components)
        GroupBox1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.FromArgb(CByte(255), CByte(128), CByte(0))
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.White
        Label7.Location = New Point(4, 30)
        Label7.Name = "Label7"
        Label7.Size = New Size(731, 16)
        Label7.TabIndex = 60
        Label7.Text = "Listado de Productos"
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lvListado
        ' 
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader4, ColumnHeader5, ColumnHeader6})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(6, 113)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(729, 401)
        lvListado.TabIndex = 59
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "id"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Ref."
        ColumnHeader2.Width = 50
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Concepto"
        ColumnHeader3.Width = 380
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Pvp Revisión"
        ColumnHeader4.TextAlign = HorizontalAlignment.Right
        ColumnHeader4.Width = 90
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Pvp Recarga"
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ColumnHeader5.Width = 90
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Pvp Nuevo"
        ColumnHeader6.TextAlign = HorizontalAlignment.Right
        ColumnHeader6.Width = 90
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lbTiempoBusqueda)
        GroupBox1.Controls.Add(lbDestino)
        GroupBox1.Controls.Add(txtCriterioBusqueda)
        GroupBox1.Controls.Add(lbid)
        GroupBox1.Controls.Add(opReferencia)
        GroupBox1.Controls.Add(opNombre)
        GroupBox1.Controls.Add(txtbusca)
        GroupBox1.Location = New Point(4, 48)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(731, 64)
        GroupBox1.TabIndex = 57
        GroupBox1.TabStop = False
        GroupBox1.Text = "Buscar"
        ' 
        ' lbTiempoBusqueda
        ' 
        lbTiempoBusqueda.BorderStyle = BorderStyle.FixedSingle
        lbTiempoBusqueda.Location = New Point(719, 37)
        lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        lbTiempoBusqueda.Size = New Size(12, 17)
        lbTiempoBusqueda.TabIndex = 93
        lbTiempoBusqueda.Text = "0"
        lbTiempoBusqueda.Visible = False
        ' 
        ' lbDestino
        ' 
        lbDestino.BorderStyle = BorderStyle.FixedSingle
        lbDestino.Location = New Point(110, 13)
        lbDestino.Name = "lbDestino"
        lbDestino.Size = New Size(65, 13)
        lbDestino.TabIndex = 4
        lbDestino.Visible = False
        ' 
        ' txtCriterioBusqueda
        ' 
        txtCriterioBusqueda.DropDownStyle = ComboBoxStyle.DropDownList
        txtCriterioBusqueda.FormattingEnabled = True
        txtCriterioBusqueda.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        txtCriterioBusqueda.Location = New Point(541, 14)
        txtCriterioBusqueda.Name = "txtCriterioBusqueda"
        txtCriterioBusqueda.Size = New Size(184, 21)
        txtCriterioBusqueda.TabIndex = 3
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(211, 13)
        lbid.Name = "lbid"
        lbid.Size = New Size(27, 18)
        lbid.TabIndex = 2
        lbid.Visible = False
        ' 
        ' opReferencia
        ' 
        opReferencia.AutoSize = True
        opReferencia.Location = New Point(10, 15)
        opReferencia.Name = "opReferencia"
        opReferencia.Size = New Size(77, 17)
        opReferencia.TabIndex = 1
        opReferencia.Text = "Referencia"
        opReferencia.UseVisualStyleBackColor = True
        ' 
        ' opNombre
        ' 
        opNombre.AutoSize = True
        opNombre.Checked = True
        opNombre.Location = New Point(458, 16)
        opNombre.Name = "opNombre"
        opNombre.Size = New Size(80, 17)
        opNombre.TabIndex = 1
        opNombre.TabStop = True
        opNombre.Text = "Nombre por"
        opNombre.UseVisualStyleBackColor = True
        ' 
        ' txtbusca
        ' 
        txtbusca.Location = New Point(10, 37)
        txtbusca.Name = "txtbusca"
        txtbusca.Size = New Size(715, 20)
        txtbusca.TabIndex = 0
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnModificar, btnEliminar, ToolStripSeparator1, btnImprimir, btnPdf})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(739, 25)
        ToolStrip1.TabIndex = 58
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 25)
        ' 
        ' btnAñadir
        ' 
        btnAñadir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnAñadir.Image = My.Resources.Resources.list_add
        btnAñadir.ImageTransparentColor = Color.Magenta
        btnAñadir.Name = "btnAñadir"
        btnAñadir.Size = New Size(23, 22)
        btnAñadir.Text = "ToolStripButton1"
        ' 
        ' btnModificar
        ' 
        btnModificar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnModificar.Image = My.Resources.Resources.document_quick_restart
        btnModificar.ImageTransparentColor = Color.Magenta
        btnModificar.Name = "btnModificar"
        btnModificar.Size = New Size(23, 22)
        btnModificar.Text = "ToolStripButton1"
        ' 
        ' btnEliminar
        ' 
        btnEliminar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnEliminar.Image = My.Resources.Resources.dialog_close_2
        btnEliminar.ImageTransparentColor = Color.Magenta
        btnEliminar.Name = "btnEliminar"
        btnEliminar.Size = New Size(23, 22)
        btnEliminar.Text = "ToolStripButton1"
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
        ' frmListadoProductosExtincion
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(739, 515)
        Controls.Add(Label7)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        Controls.Add(ToolStrip1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmListadoProductosExtincion"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Listado de Productos de Extincion"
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
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbTiempoBusqueda As Label
    Friend WithEvents lbDestino As Label
    Friend WithEvents txtCriterioBusqueda As ComboBox
    Friend WithEvents lbid As Label
    Friend WithEvents opReferencia As RadioButton
    Friend WithEvents opNombre As RadioButton
    Friend WithEvents txtbusca As TextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnModificar As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents btnPdf As ToolStripButton
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents tmBusqueda As Timer
End Class
