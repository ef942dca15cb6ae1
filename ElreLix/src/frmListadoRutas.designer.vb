<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListadoRutas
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
        Label7 = New Label()
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        GroupBox1 = New GroupBox()
        Label1 = New Label()
        txtCriterioBusqueda = New ComboBox()
        lbDestino = New Label()
        lbid = New Label()
        opNombre = New RadioButton()
        txtbusca = New TextBox()
        ToolStrip1 = New ToolStrip()
        btnAñadir = New ToolStripButton()
        btnModificar = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btnImprimir = New ToolStripButton()
        btnPdf = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        btnDuplicarRuta = New ToolStripButton()
        GroupBox1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.Blue
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.White
        Label7.Location = New Point(4, 31)
        Label7.Name = "Label7"
        Label7.Size = New Size(437, 16)
        Label7.TabIndex = 56
        Label7.Text = "Listado de Rutas"
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lvListado
        ' 
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader4, ColumnHeader2})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(6, 122)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(435, 387)
        lvListado.TabIndex = 55
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "id"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Nombre"
        ColumnHeader4.Width = 350
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Paradas"
        ColumnHeader2.TextAlign = HorizontalAlignment.Right
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(txtCriterioBusqueda)
        GroupBox1.Controls.Add(lbDestino)
        GroupBox1.Controls.Add(lbid)
        GroupBox1.Controls.Add(opNombre)
        GroupBox1.Controls.Add(txtbusca)
        GroupBox1.Location = New Point(4, 49)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(437, 64)
        GroupBox1.TabIndex = 53
        GroupBox1.TabStop = False
        GroupBox1.Text = "Buscar"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(196, 15)
        Label1.Name = "Label1"
        Label1.Size = New Size(42, 13)
        Label1.TabIndex = 5
        Label1.Text = "Criterio:"
        Label1.TextAlign = ContentAlignment.TopRight
        ' 
        ' txtCriterioBusqueda
        ' 
        txtCriterioBusqueda.DropDownStyle = ComboBoxStyle.DropDownList
        txtCriterioBusqueda.FormattingEnabled = True
        txtCriterioBusqueda.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        txtCriterioBusqueda.Location = New Point(241, 12)
        txtCriterioBusqueda.Name = "txtCriterioBusqueda"
        txtCriterioBusqueda.Size = New Size(190, 21)
        txtCriterioBusqueda.TabIndex = 3
        ' 
        ' lbDestino
        ' 
        lbDestino.BorderStyle = BorderStyle.FixedSingle
        lbDestino.Location = New Point(111, 16)
        lbDestino.Name = "lbDestino"
        lbDestino.Size = New Size(79, 18)
        lbDestino.TabIndex = 2
        lbDestino.Visible = False
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(78, 14)
        lbid.Name = "lbid"
        lbid.Size = New Size(27, 18)
        lbid.TabIndex = 2
        lbid.Visible = False
        ' 
        ' opNombre
        ' 
        opNombre.AutoSize = True
        opNombre.Checked = True
        opNombre.Location = New Point(8, 14)
        opNombre.Name = "opNombre"
        opNombre.Size = New Size(62, 17)
        opNombre.TabIndex = 1
        opNombre.TabStop = True
        opNombre.Text = "Nombre"
        opNombre.UseVisualStyleBackColor = True
        ' 
        ' txtbusca
        ' 
        txtbusca.Location = New Point(10, 37)
        txtbusca.Name = "txtbusca"
        txtbusca.Size = New Size(421, 20)
        txtbusca.TabIndex = 0
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnModificar, btnEliminar, ToolStripSeparator1, btnImprimir, btnPdf, ToolStripSeparator2, btnDuplicarRuta})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(448, 25)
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
        btnImprimir.Visible = False
        ' 
        ' btnPdf
        ' 
        btnPdf.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnPdf.Image = My.Resources.Resources.application_pdf_2
        btnPdf.ImageTransparentColor = Color.Magenta
        btnPdf.Name = "btnPdf"
        btnPdf.Size = New Size(23, 22)
        btnPdf.Text = "Exportar a Pdf"
        btnPdf.Visible = False
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ToolStripSeparator2.Visible = False
        ' 
        ' btnDuplicarRuta
        ' 
        btnDuplicarRuta.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnDuplicarRuta.Image = My.Resources.Resources.edit_copy_6
        btnDuplicarRuta.ImageTransparentColor = Color.Magenta
        btnDuplicarRuta.Name = "btnDuplicarRuta"
        btnDuplicarRuta.Size = New Size(23, 22)
        btnDuplicarRuta.Text = "Duplicar ruta"
        ' 
        ' frmListadoRutas
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(448, 517)
        Controls.Add(Label7)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        Controls.Add(ToolStrip1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmListadoRutas"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Listado de Rutas"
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
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCriterioBusqueda As ComboBox
    Friend WithEvents lbid As Label
    Friend WithEvents opNombre As RadioButton
    Friend WithEvents txtbusca As TextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnModificar As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents btnPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents lbDestino As Label
    Friend WithEvents btnDuplicarRuta As ToolStripButton
End Class
