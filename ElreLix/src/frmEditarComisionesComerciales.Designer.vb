<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarComisionesComerciales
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.lvComerciales = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.gbComisiones = New System.Windows.Forms.GroupBox()
        Me.lbTotalComisiones = New System.Windows.Forms.Label()
        Me.lvComisiones = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImpListado = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImprimirMultiple = New System.Windows.Forms.ToolStripButton()
        Me.btnPdfMultiple = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAutofactura = New System.Windows.Forms.ToolStripButton()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lbId = New System.Windows.Forms.Label()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.gbComisiones.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chBloqueo)
        Me.GroupBox1.Controls.Add(Me.lvComerciales)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(292, 523)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Comerciales"
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(6, 501)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 79
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'lvComerciales
        '
        Me.lvComerciales.CheckBoxes = True
        Me.lvComerciales.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader13})
        Me.lvComerciales.FullRowSelect = True
        Me.lvComerciales.GridLines = True
        Me.lvComerciales.HideSelection = False
        Me.lvComerciales.Location = New System.Drawing.Point(6, 16)
        Me.lvComerciales.Name = "lvComerciales"
        Me.lvComerciales.Size = New System.Drawing.Size(280, 479)
        Me.lvComerciales.TabIndex = 66
        Me.lvComerciales.UseCompatibleStateImageBehavior = False
        Me.lvComerciales.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Comercial"
        Me.ColumnHeader2.Width = 260
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "st"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader13.Width = 0
        '
        'gbComisiones
        '
        Me.gbComisiones.Controls.Add(Me.lbTotalComisiones)
        Me.gbComisiones.Controls.Add(Me.lvComisiones)
        Me.gbComisiones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbComisiones.Location = New System.Drawing.Point(306, 72)
        Me.gbComisiones.Name = "gbComisiones"
        Me.gbComisiones.Size = New System.Drawing.Size(969, 523)
        Me.gbComisiones.TabIndex = 0
        Me.gbComisiones.TabStop = False
        Me.gbComisiones.Text = "Comisiones"
        '
        'lbTotalComisiones
        '
        Me.lbTotalComisiones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalComisiones.Location = New System.Drawing.Point(846, 498)
        Me.lbTotalComisiones.Name = "lbTotalComisiones"
        Me.lbTotalComisiones.Size = New System.Drawing.Size(100, 19)
        Me.lbTotalComisiones.TabIndex = 67
        Me.lbTotalComisiones.Text = "0,00"
        Me.lbTotalComisiones.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lvComisiones
        '
        Me.lvComisiones.CheckBoxes = True
        Me.lvComisiones.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader12, Me.ColumnHeader4, Me.ColumnHeader11, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lvComisiones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvComisiones.FullRowSelect = True
        Me.lvComisiones.GridLines = True
        Me.lvComisiones.HideSelection = False
        Me.lvComisiones.Location = New System.Drawing.Point(6, 16)
        Me.lvComisiones.Name = "lvComisiones"
        Me.lvComisiones.Size = New System.Drawing.Size(959, 479)
        Me.lvComisiones.TabIndex = 66
        Me.lvComisiones.UseCompatibleStateImageBehavior = False
        Me.lvComisiones.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "idFactura"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "idRango"
        Me.ColumnHeader12.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Rango"
        Me.ColumnHeader4.Width = 120
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Patrocinador"
        Me.ColumnHeader11.Width = 230
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Fecha"
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Numero"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Cliente"
        Me.ColumnHeader7.Width = 230
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Base Imp."
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "%"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader9.Width = 40
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Comisión"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 80
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Fuchsia
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(5, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(1273, 16)
        Me.Label7.TabIndex = 73
        Me.Label7.Text = "Comisiones"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.btmImpListado, Me.btnGuardarPdf, Me.ToolStripSeparator2, Me.btnImprimirMultiple, Me.btnPdfMultiple, Me.ToolStripSeparator3, Me.btnAutofactura})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1285, 25)
        Me.ToolStrip1.TabIndex = 74
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator2.Visible = False
        '
        'btnImprimirMultiple
        '
        Me.btnImprimirMultiple.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimirMultiple.Image = My.Resources.Resources.print51
        Me.btnImprimirMultiple.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimirMultiple.Name = "btnImprimirMultiple"
        Me.btnImprimirMultiple.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimirMultiple.Text = "Imprimir facturas marcadas"
        Me.btnImprimirMultiple.Visible = False
        '
        'btnPdfMultiple
        '
        Me.btnPdfMultiple.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPdfMultiple.Image = My.Resources.Resources.pdf11
        Me.btnPdfMultiple.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPdfMultiple.Name = "btnPdfMultiple"
        Me.btnPdfMultiple.Size = New System.Drawing.Size(23, 22)
        Me.btnPdfMultiple.Text = "Guardas Pdf de facturas seleccionadas"
        Me.btnPdfMultiple.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnAutofactura
        '
        Me.btnAutofactura.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAutofactura.Image = My.Resources.Resources.format_indent_more
        Me.btnAutofactura.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAutofactura.Name = "btnAutofactura"
        Me.btnAutofactura.Size = New System.Drawing.Size(23, 22)
        Me.btnAutofactura.Text = "Generar autofactura"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(1207, 51)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(68, 20)
        Me.txtFecha.TabIndex = 75
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1162, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "Fecha:"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(1255, 572)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 77
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(41, 49)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(46, 18)
        Me.lbId.TabIndex = 78
        Me.lbId.Visible = False
        '
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'frmEditarComisionesComerciales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1285, 602)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.gbComisiones)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarComisionesComerciales"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Comisiones"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbComisiones.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lvComerciales As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents gbComisiones As System.Windows.Forms.GroupBox
    Friend WithEvents lvComisiones As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbTotalComisiones As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btmImpListado As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImprimirMultiple As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPdfMultiple As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbId As System.Windows.Forms.Label
    Friend WithEvents chBloqueo As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAutofactura As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents sfdPdf As System.Windows.Forms.SaveFileDialog
End Class
