<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarInspeccionSeñalizacion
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
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.dgvActa = New System.Windows.Forms.DataGridView()
        Me.clmId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmPeriodicidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmSi = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clmn_a = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clmNo = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.lbid = New System.Windows.Forms.Label()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbDireccionInstalacion = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.txtNombreComercial = New System.Windows.Forms.ComboBox()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.txtFechaRevisonTrimestral = New System.Windows.Forms.TextBox()
        Me.txtFechaRevisonAnual = New System.Windows.Forms.TextBox()
        Me.lbd = New System.Windows.Forms.Label()
        Me.txtFechaRevision = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFechaPuestaMarcha = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.lbIdTarea = New System.Windows.Forms.Label()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.gb2.SuspendLayout()
        CType(Me.dgvActa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.Location = New System.Drawing.Point(12, 586)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 81
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.txtObservaciones)
        Me.gb2.Location = New System.Drawing.Point(9, 521)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(821, 86)
        Me.gb2.TabIndex = 80
        Me.gb2.TabStop = False
        Me.gb2.Text = "Observaciones"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(9, 14)
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(805, 69)
        Me.txtObservaciones.TabIndex = 0
        '
        'dgvActa
        '
        Me.dgvActa.AllowUserToAddRows = False
        Me.dgvActa.AllowUserToDeleteRows = False
        Me.dgvActa.BackgroundColor = System.Drawing.Color.White
        Me.dgvActa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvActa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmId, Me.clmPeriodicidad, Me.clmConcepto, Me.clmSi, Me.clmn_a, Me.clmNo})
        Me.dgvActa.Enabled = False
        Me.dgvActa.Location = New System.Drawing.Point(9, 216)
        Me.dgvActa.MultiSelect = False
        Me.dgvActa.Name = "dgvActa"
        Me.dgvActa.ReadOnly = True
        Me.dgvActa.RowHeadersVisible = False
        Me.dgvActa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvActa.Size = New System.Drawing.Size(843, 303)
        Me.dgvActa.TabIndex = 75
        '
        'clmId
        '
        Me.clmId.Frozen = True
        Me.clmId.HeaderText = "id"
        Me.clmId.Name = "clmId"
        Me.clmId.ReadOnly = True
        Me.clmId.Visible = False
        Me.clmId.Width = 50
        '
        'clmPeriodicidad
        '
        Me.clmPeriodicidad.Frozen = True
        Me.clmPeriodicidad.HeaderText = "Periodicidad"
        Me.clmPeriodicidad.Name = "clmPeriodicidad"
        Me.clmPeriodicidad.ReadOnly = True
        Me.clmPeriodicidad.Width = 70
        '
        'clmConcepto
        '
        Me.clmConcepto.Frozen = True
        Me.clmConcepto.HeaderText = "Concepto"
        Me.clmConcepto.Name = "clmConcepto"
        Me.clmConcepto.ReadOnly = True
        Me.clmConcepto.Width = 660
        '
        'clmSi
        '
        Me.clmSi.HeaderText = "Si"
        Me.clmSi.Name = "clmSi"
        Me.clmSi.ReadOnly = True
        Me.clmSi.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clmSi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.clmSi.Width = 30
        '
        'clmn_a
        '
        Me.clmn_a.HeaderText = "N/A"
        Me.clmn_a.Name = "clmn_a"
        Me.clmn_a.ReadOnly = True
        Me.clmn_a.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clmn_a.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.clmn_a.Width = 30
        '
        'clmNo
        '
        Me.clmNo.HeaderText = "No"
        Me.clmNo.Name = "clmNo"
        Me.clmNo.ReadOnly = True
        Me.clmNo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clmNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.clmNo.Width = 30
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(751, 34)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(27, 15)
        Me.lbid.TabIndex = 76
        Me.lbid.Visible = False
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.GroupBox1)
        Me.gb1.Controls.Add(Me.txtFechaRevisonTrimestral)
        Me.gb1.Controls.Add(Me.txtFechaRevisonAnual)
        Me.gb1.Controls.Add(Me.lbd)
        Me.gb1.Controls.Add(Me.txtFechaRevision)
        Me.gb1.Controls.Add(Me.Label4)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Controls.Add(Me.txtFechaPuestaMarcha)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.lbejercicio)
        Me.gb1.Location = New System.Drawing.Point(9, 90)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(821, 121)
        Me.gb1.TabIndex = 78
        Me.gb1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbDireccionInstalacion)
        Me.GroupBox1.Controls.Add(Me.btnBuscarCliente)
        Me.GroupBox1.Controls.Add(Me.lbidcliente)
        Me.GroupBox1.Controls.Add(Me.txtNombreComercial)
        Me.GroupBox1.Controls.Add(Me.txtCif)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(533, 75)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Localización de la instalación"
        '
        'lbDireccionInstalacion
        '
        Me.lbDireccionInstalacion.Location = New System.Drawing.Point(6, 48)
        Me.lbDireccionInstalacion.Name = "lbDireccionInstalacion"
        Me.lbDireccionInstalacion.Size = New System.Drawing.Size(521, 14)
        Me.lbDireccionInstalacion.TabIndex = 55
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(92, 18)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 53
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(373, 4)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(27, 15)
        Me.lbidcliente.TabIndex = 62
        Me.lbidcliente.Visible = False
        '
        'txtNombreComercial
        '
        Me.txtNombreComercial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtNombreComercial.FormattingEnabled = True
        Me.txtNombreComercial.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE"})
        Me.txtNombreComercial.Location = New System.Drawing.Point(118, 18)
        Me.txtNombreComercial.Name = "txtNombreComercial"
        Me.txtNombreComercial.Size = New System.Drawing.Size(409, 21)
        Me.txtNombreComercial.TabIndex = 54
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(6, 19)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 52
        '
        'txtFechaRevisonTrimestral
        '
        Me.txtFechaRevisonTrimestral.Location = New System.Drawing.Point(742, 92)
        Me.txtFechaRevisonTrimestral.Name = "txtFechaRevisonTrimestral"
        Me.txtFechaRevisonTrimestral.Size = New System.Drawing.Size(73, 20)
        Me.txtFechaRevisonTrimestral.TabIndex = 9
        '
        'txtFechaRevisonAnual
        '
        Me.txtFechaRevisonAnual.Location = New System.Drawing.Point(742, 66)
        Me.txtFechaRevisonAnual.Name = "txtFechaRevisonAnual"
        Me.txtFechaRevisonAnual.Size = New System.Drawing.Size(73, 20)
        Me.txtFechaRevisonAnual.TabIndex = 9
        '
        'lbd
        '
        Me.lbd.Location = New System.Drawing.Point(548, 95)
        Me.lbd.Name = "lbd"
        Me.lbd.Size = New System.Drawing.Size(188, 13)
        Me.lbd.TabIndex = 8
        Me.lbd.Text = "Fecha de la ultima revisión trimestral:"
        Me.lbd.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFechaRevision
        '
        Me.txtFechaRevision.Location = New System.Drawing.Point(742, 40)
        Me.txtFechaRevision.Name = "txtFechaRevision"
        Me.txtFechaRevision.Size = New System.Drawing.Size(73, 20)
        Me.txtFechaRevision.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(548, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(188, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Fecha de la ultima revisión anual:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(548, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(188, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Fecha de revisión:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFechaPuestaMarcha
        '
        Me.txtFechaPuestaMarcha.Location = New System.Drawing.Point(742, 14)
        Me.txtFechaPuestaMarcha.Name = "txtFechaPuestaMarcha"
        Me.txtFechaPuestaMarcha.Size = New System.Drawing.Size(73, 20)
        Me.txtFechaPuestaMarcha.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(545, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(191, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Fecha de la puesta en marcha:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(769, 17)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(853, 25)
        Me.ToolStrip1.TabIndex = 77
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = My.Resources.Resources.list_add
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nueva"
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = My.Resources.Resources.document_quick_restart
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
        'btmImprimir
        '
        Me.btmImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImprimir.Image = My.Resources.Resources.document_print_4
        Me.btmImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImprimir.Name = "btmImprimir"
        Me.btmImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btmImprimir.Text = "Imprimir"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar en PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Magenta
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(6, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(824, 16)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Acta de inspección ténica para mantenimiento de instalación de Señalización"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'lbIdTarea
        '
        Me.lbIdTarea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdTarea.Location = New System.Drawing.Point(709, 34)
        Me.lbIdTarea.Name = "lbIdTarea"
        Me.lbIdTarea.Size = New System.Drawing.Size(27, 15)
        Me.lbIdTarea.TabIndex = 82
        Me.lbIdTarea.Text = "0"
        Me.lbIdTarea.Visible = False
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.txtActividad)
        Me.gb3.Controls.Add(Me.Label15)
        Me.gb3.Controls.Add(Me.Label11)
        Me.gb3.Location = New System.Drawing.Point(9, 50)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(821, 40)
        Me.gb3.TabIndex = 83
        Me.gb3.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(63, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(752, 21)
        Me.txtActividad.TabIndex = 95
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "Actividad:"
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Location = New System.Drawing.Point(333, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 15)
        Me.Label11.TabIndex = 2
        Me.Label11.Visible = False
        '
        'frmEditarInspeccionSeñalizacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(853, 612)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.lbIdTarea)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.dgvActa)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarInspeccionSeñalizacion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Inspeccion Señalizacion"
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        CType(Me.dgvActa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents gb2 As GroupBox
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents dgvActa As DataGridView
    Friend WithEvents clmId As DataGridViewTextBoxColumn
    Friend WithEvents clmPeriodicidad As DataGridViewTextBoxColumn
    Friend WithEvents clmConcepto As DataGridViewTextBoxColumn
    Friend WithEvents clmSi As DataGridViewCheckBoxColumn
    Friend WithEvents clmn_a As DataGridViewCheckBoxColumn
    Friend WithEvents clmNo As DataGridViewCheckBoxColumn
    Friend WithEvents lbid As Label
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbDireccionInstalacion As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents lbidcliente As Label
    Friend WithEvents txtNombreComercial As ComboBox
    Friend WithEvents txtCif As TextBox
    Friend WithEvents txtFechaRevisonTrimestral As TextBox
    Friend WithEvents txtFechaRevisonAnual As TextBox
    Friend WithEvents lbd As Label
    Friend WithEvents txtFechaRevision As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFechaPuestaMarcha As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lbejercicio As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents Label2 As Label
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents lbIdTarea As Label
    Friend WithEvents gb3 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label11 As Label
End Class
