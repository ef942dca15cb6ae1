<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarInmobilizado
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
        Me.lbIdSubcuenta = New System.Windows.Forms.Label()
        Me.txtSubcuenta = New System.Windows.Forms.TextBox()
        Me.btnBuscarSubcuenta = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtConceptoCuenta = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.txtNaturaleza = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtImporte = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtPorcentaje = New System.Windows.Forms.TextBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lbId = New System.Windows.Forms.Label()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImpListado = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnExportarExcel = New System.Windows.Forms.ToolStripButton()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.txtPeriodicidad = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAnterior = New System.Windows.Forms.Button()
        Me.btnPosterior = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.calculationTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbIdSubcuenta
        '
        Me.lbIdSubcuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuenta.Location = New System.Drawing.Point(79, 24)
        Me.lbIdSubcuenta.Name = "lbIdSubcuenta"
        Me.lbIdSubcuenta.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuenta.TabIndex = 75
        Me.lbIdSubcuenta.Visible = False
        '
        'txtSubcuenta
        '
        Me.txtSubcuenta.Location = New System.Drawing.Point(9, 26)
        Me.txtSubcuenta.Name = "txtSubcuenta"
        Me.txtSubcuenta.Size = New System.Drawing.Size(83, 20)
        Me.txtSubcuenta.TabIndex = 0
        '
        'btnBuscarSubcuenta
        '
        Me.btnBuscarSubcuenta.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarSubcuenta.Image = Global.ElreLix.My.Resources.Resources.edit_find_51
        Me.btnBuscarSubcuenta.Location = New System.Drawing.Point(506, 26)
        Me.btnBuscarSubcuenta.Name = "btnBuscarSubcuenta"
        Me.btnBuscarSubcuenta.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarSubcuenta.TabIndex = 73
        Me.btnBuscarSubcuenta.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 13)
        Me.Label12.TabIndex = 71
        Me.Label12.Text = "SubCuenta"
        '
        'txtConceptoCuenta
        '
        Me.txtConceptoCuenta.Enabled = False
        Me.txtConceptoCuenta.Location = New System.Drawing.Point(95, 26)
        Me.txtConceptoCuenta.Name = "txtConceptoCuenta"
        Me.txtConceptoCuenta.Size = New System.Drawing.Size(411, 20)
        Me.txtConceptoCuenta.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "Descripción:"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(9, 65)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(376, 20)
        Me.txtDescripcion.TabIndex = 2
        '
        'txtNaturaleza
        '
        Me.txtNaturaleza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtNaturaleza.FormattingEnabled = True
        Me.txtNaturaleza.Items.AddRange(New Object() {"Inmovilizado material", "Inmovilizado intangible", "Inversiones inmobiliarias"})
        Me.txtNaturaleza.Location = New System.Drawing.Point(391, 65)
        Me.txtNaturaleza.Name = "txtNaturaleza"
        Me.txtNaturaleza.Size = New System.Drawing.Size(135, 21)
        Me.txtNaturaleza.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(388, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 13)
        Me.Label11.TabIndex = 57
        Me.Label11.Text = "Naturaleza"
        '
        'txtImporte
        '
        Me.txtImporte.Location = New System.Drawing.Point(334, 104)
        Me.txtImporte.Name = "txtImporte"
        Me.txtImporte.Size = New System.Drawing.Size(96, 20)
        Me.txtImporte.TabIndex = 5
        Me.txtImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(331, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 13)
        Me.Label13.TabIndex = 60
        Me.Label13.Text = "Valor (anual):"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(9, 104)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(84, 20)
        Me.txtFecha.TabIndex = 4
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 13)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "Fecha de inicio:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(465, 88)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 13)
        Me.Label15.TabIndex = 66
        Me.Label15.Text = "Porcentaje:"
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.Location = New System.Drawing.Point(467, 104)
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Size = New System.Drawing.Size(59, 20)
        Me.txtPorcentaje.TabIndex = 6
        Me.txtPorcentaje.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(8, 183)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(532, 331)
        Me.lvListado.TabIndex = 0
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Coeficiente"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Amortización"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Pendiente"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 150
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = Global.ElreLix.My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(520, 493)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(192, 5)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(30, 18)
        Me.lbId.TabIndex = 75
        Me.lbId.Visible = False
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(262, 5)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(138, 18)
        Me.lbDestino.TabIndex = 75
        Me.lbDestino.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImpListado, Me.btnGuardarPdf, Me.btnExportarExcel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(550, 25)
        Me.ToolStrip1.TabIndex = 76
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = Global.ElreLix.My.Resources.Resources.list_add
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nueva"
        Me.btnAñadir.Visible = False
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = Global.ElreLix.My.Resources.Resources.dialog_close_2
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar"
        Me.btnEliminar.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'btmImpListado
        '
        Me.btmImpListado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImpListado.Image = Global.ElreLix.My.Resources.Resources.document_print_4
        Me.btmImpListado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImpListado.Name = "btmImpListado"
        Me.btmImpListado.Size = New System.Drawing.Size(23, 22)
        Me.btmImpListado.Text = "Imprimir"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = Global.ElreLix.My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar listado en Pdf"
        '
        'btnExportarExcel
        '
        Me.btnExportarExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExportarExcel.Image = Global.ElreLix.My.Resources.Resources.page_excel
        Me.btnExportarExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExportarExcel.Name = "btnExportarExcel"
        Me.btnExportarExcel.Size = New System.Drawing.Size(23, 22)
        Me.btnExportarExcel.Text = "Exportar a excel"
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(11, 495)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 77
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtPeriodicidad)
        Me.gb1.Controls.Add(Me.txtSubcuenta)
        Me.gb1.Controls.Add(Me.txtImporte)
        Me.gb1.Controls.Add(Me.txtFecha)
        Me.gb1.Controls.Add(Me.Label13)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.Label14)
        Me.gb1.Controls.Add(Me.txtNaturaleza)
        Me.gb1.Controls.Add(Me.txtConceptoCuenta)
        Me.gb1.Controls.Add(Me.lbDestino)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Controls.Add(Me.lbId)
        Me.gb1.Controls.Add(Me.Label12)
        Me.gb1.Controls.Add(Me.lbIdSubcuenta)
        Me.gb1.Controls.Add(Me.txtPorcentaje)
        Me.gb1.Controls.Add(Me.txtDescripcion)
        Me.gb1.Controls.Add(Me.btnBuscarSubcuenta)
        Me.gb1.Controls.Add(Me.Label11)
        Me.gb1.Controls.Add(Me.Label4)
        Me.gb1.Location = New System.Drawing.Point(8, 48)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(532, 130)
        Me.gb1.TabIndex = 0
        Me.gb1.TabStop = False
        '
        'txtPeriodicidad
        '
        Me.txtPeriodicidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtPeriodicidad.FormattingEnabled = True
        Me.txtPeriodicidad.Items.AddRange(New Object() {"MENSUAL", "TRIMESTRAL", "ANUAL"})
        Me.txtPeriodicidad.Location = New System.Drawing.Point(99, 103)
        Me.txtPeriodicidad.Name = "txtPeriodicidad"
        Me.txtPeriodicidad.Size = New System.Drawing.Size(136, 21)
        Me.txtPeriodicidad.TabIndex = 76
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(101, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Periodicidad:"
        '
        'btnAnterior
        '
        Me.btnAnterior.Image = Global.ElreLix.My.Resources.Resources._1leftarrow
        Me.btnAnterior.Location = New System.Drawing.Point(7, 27)
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.Size = New System.Drawing.Size(23, 23)
        Me.btnAnterior.TabIndex = 80
        Me.btnAnterior.UseVisualStyleBackColor = True
        Me.btnAnterior.Visible = False
        '
        'btnPosterior
        '
        Me.btnPosterior.Image = Global.ElreLix.My.Resources.Resources.arrow_right
        Me.btnPosterior.Location = New System.Drawing.Point(517, 27)
        Me.btnPosterior.Name = "btnPosterior"
        Me.btnPosterior.Size = New System.Drawing.Size(23, 23)
        Me.btnPosterior.TabIndex = 81
        Me.btnPosterior.UseVisualStyleBackColor = True
        Me.btnPosterior.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(8, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(532, 16)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Inmobilizado"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'calculationTimer
        '
        '
        'frmEditarInmobilizado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(550, 522)
        Me.Controls.Add(Me.btnAnterior)
        Me.Controls.Add(Me.btnPosterior)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lvListado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarInmobilizado"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Inmobilizado"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbIdSubcuenta As Label
    Friend WithEvents txtSubcuenta As TextBox
    Friend WithEvents btnBuscarSubcuenta As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents txtConceptoCuenta As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDescripcion As TextBox
    Friend WithEvents txtNaturaleza As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtImporte As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtPorcentaje As TextBox
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbId As Label
    Friend WithEvents lbDestino As Label
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImpListado As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents btnAnterior As Button
    Friend WithEvents btnPosterior As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents btnExportarExcel As ToolStripButton
    Friend WithEvents txtPeriodicidad As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents calculationTimer As Timer
End Class
