<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarInspeccionExtintores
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
        lbid = New Label()
        gb1 = New GroupBox()
        GroupBox1 = New GroupBox()
        lbDireccionInstalacion = New Label()
        btnBuscarCliente = New Button()
        lbidcliente = New Label()
        txtNombreComercial = New ComboBox()
        txtCif = New TextBox()
        txtFechaRevisonTrimestral = New TextBox()
        txtFechaRevisonAnual = New TextBox()
        lbd = New Label()
        txtFechaRevision = New TextBox()
        Label4 = New Label()
        Label3 = New Label()
        txtFechaPuestaMarcha = New TextBox()
        Label1 = New Label()
        lbejercicio = New Label()
        ToolStrip1 = New ToolStrip()
        btnAñadir = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btmImprimir = New ToolStripButton()
        btnGuardarPdf = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        Label2 = New Label()
        dgvActa = New DataGridView()
        clmId = New DataGridViewTextBoxColumn()
        clmPeriodicidad = New DataGridViewTextBoxColumn()
        clmConcepto = New DataGridViewTextBoxColumn()
        clmSi = New DataGridViewCheckBoxColumn()
        clmn_a = New DataGridViewCheckBoxColumn()
        clmNo = New DataGridViewCheckBoxColumn()
        gb2 = New GroupBox()
        txtObservaciones = New TextBox()
        chBloqueo = New CheckBox()
        sfdPdf = New SaveFileDialog()
        lbIdTarea = New Label()
        gb3 = New GroupBox()
        txtActividad = New ComboBox()
        Label15 = New Label()
        Label11 = New Label()
        gb1.SuspendLayout()
        GroupBox1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        CType(dgvActa, ComponentModel.ISupportInitialize).BeginInit()
        gb2.SuspendLayout()
        gb3.SuspendLayout()
        SuspendLayout()
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(750, 32)
        lbid.Name = "lbid"
        lbid.Size = New Size(27, 15)
        lbid.TabIndex = 62
        lbid.Visible = False
        ' 
        ' gb1
        ' 
        gb1.Controls.Add(GroupBox1)
        gb1.Controls.Add(txtFechaRevisonTrimestral)
        gb1.Controls.Add(txtFechaRevisonAnual)
        gb1.Controls.Add(lbd)
        gb1.Controls.Add(txtFechaRevision)
        gb1.Controls.Add(Label4)
        gb1.Controls.Add(Label3)
        gb1.Controls.Add(txtFechaPuestaMarcha)
        gb1.Controls.Add(Label1)
        gb1.Controls.Add(lbejercicio)
        gb1.Location = New Point(8, 89)
        gb1.Name = "gb1"
        gb1.Size = New Size(821, 121)
        gb1.TabIndex = 64
        gb1.TabStop = False
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lbDireccionInstalacion)
        GroupBox1.Controls.Add(btnBuscarCliente)
        GroupBox1.Controls.Add(lbidcliente)
        GroupBox1.Controls.Add(txtNombreComercial)
        GroupBox1.Controls.Add(txtCif)
        GroupBox1.Location = New Point(6, 7)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(533, 75)
        GroupBox1.TabIndex = 11
        GroupBox1.TabStop = False
        GroupBox1.Text = "Localización de la instalación"
        ' 
        ' lbDireccionInstalacion
        ' 
        lbDireccionInstalacion.Location = New Point(6, 48)
        lbDireccionInstalacion.Name = "lbDireccionInstalacion"
        lbDireccionInstalacion.Size = New Size(521, 14)
        lbDireccionInstalacion.TabIndex = 55
        ' 
        ' btnBuscarCliente
        ' 
        btnBuscarCliente.BackColor = SystemColors.Control
        btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        btnBuscarCliente.Location = New Point(92, 18)
        btnBuscarCliente.Name = "btnBuscarCliente"
        btnBuscarCliente.Size = New Size(22, 22)
        btnBuscarCliente.TabIndex = 53
        btnBuscarCliente.UseVisualStyleBackColor = False
        ' 
        ' lbidcliente
        ' 
        lbidcliente.BorderStyle = BorderStyle.FixedSingle
        lbidcliente.Location = New Point(373, 4)
        lbidcliente.Name = "lbidcliente"
        lbidcliente.Size = New Size(27, 15)
        lbidcliente.TabIndex = 62
        lbidcliente.Visible = False
        ' 
        ' txtNombreComercial
        ' 
        txtNombreComercial.DropDownStyle = ComboBoxStyle.DropDownList
        txtNombreComercial.FormattingEnabled = True
        txtNombreComercial.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE"})
        txtNombreComercial.Location = New Point(118, 18)
        txtNombreComercial.Name = "txtNombreComercial"
        txtNombreComercial.Size = New Size(409, 21)
        txtNombreComercial.TabIndex = 54
        ' 
        ' txtCif
        ' 
        txtCif.Location = New Point(6, 19)
        txtCif.Name = "txtCif"
        txtCif.Size = New Size(95, 20)
        txtCif.TabIndex = 52
        ' 
        ' txtFechaRevisonTrimestral
        ' 
        txtFechaRevisonTrimestral.Location = New Point(742, 92)
        txtFechaRevisonTrimestral.Name = "txtFechaRevisonTrimestral"
        txtFechaRevisonTrimestral.Size = New Size(73, 20)
        txtFechaRevisonTrimestral.TabIndex = 9
        ' 
        ' txtFechaRevisonAnual
        ' 
        txtFechaRevisonAnual.Location = New Point(742, 66)
        txtFechaRevisonAnual.Name = "txtFechaRevisonAnual"
        txtFechaRevisonAnual.Size = New Size(73, 20)
        txtFechaRevisonAnual.TabIndex = 9
        ' 
        ' lbd
        ' 
        lbd.Location = New Point(548, 95)
        lbd.Name = "lbd"
        lbd.Size = New Size(188, 13)
        lbd.TabIndex = 8
        lbd.Text = "Fecha de la ultima revisión trimestral:"
        lbd.TextAlign = ContentAlignment.TopRight
        ' 
        ' txtFechaRevision
        ' 
        txtFechaRevision.Location = New Point(742, 40)
        txtFechaRevision.Name = "txtFechaRevision"
        txtFechaRevision.Size = New Size(73, 20)
        txtFechaRevision.TabIndex = 9
        ' 
        ' Label4
        ' 
        Label4.Location = New Point(548, 69)
        Label4.Name = "Label4"
        Label4.Size = New Size(188, 13)
        Label4.TabIndex = 8
        Label4.Text = "Fecha de la ultima revisión anual:"
        Label4.TextAlign = ContentAlignment.TopRight
        ' 
        ' Label3
        ' 
        Label3.Location = New Point(548, 43)
        Label3.Name = "Label3"
        Label3.Size = New Size(188, 13)
        Label3.TabIndex = 8
        Label3.Text = "Fecha de revisión:"
        Label3.TextAlign = ContentAlignment.TopRight
        ' 
        ' txtFechaPuestaMarcha
        ' 
        txtFechaPuestaMarcha.Location = New Point(742, 14)
        txtFechaPuestaMarcha.Name = "txtFechaPuestaMarcha"
        txtFechaPuestaMarcha.Size = New Size(73, 20)
        txtFechaPuestaMarcha.TabIndex = 9
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(545, 17)
        Label1.Name = "Label1"
        Label1.Size = New Size(191, 13)
        Label1.TabIndex = 8
        Label1.Text = "Fecha de la puesta en marcha:"
        Label1.TextAlign = ContentAlignment.TopRight
        ' 
        ' lbejercicio
        ' 
        lbejercicio.AutoSize = True
        lbejercicio.Location = New Point(769, 17)
        lbejercicio.Name = "lbejercicio"
        lbejercicio.Size = New Size(0, 13)
        lbejercicio.TabIndex = 7
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnEliminar, ToolStripSeparator1, btmImprimir, btnGuardarPdf, ToolStripSeparator2})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(836, 25)
        ToolStrip1.TabIndex = 63
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' btnAñadir
        ' 
        btnAñadir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnAñadir.Image = My.Resources.Resources.list_add
        btnAñadir.ImageTransparentColor = Color.Magenta
        btnAñadir.Name = "btnAñadir"
        btnAñadir.Size = New Size(23, 22)
        btnAñadir.Text = "Nueva"
        ' 
        ' btnEliminar
        ' 
        btnEliminar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnEliminar.Image = My.Resources.Resources.document_quick_restart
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
        ' btmImprimir
        ' 
        btmImprimir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btmImprimir.Image = My.Resources.Resources.document_print_4
        btmImprimir.ImageTransparentColor = Color.Magenta
        btmImprimir.Name = "btmImprimir"
        btmImprimir.Size = New Size(23, 22)
        btmImprimir.Text = "Imprimir"
        ' 
        ' btnGuardarPdf
        ' 
        btnGuardarPdf.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        btnGuardarPdf.ImageTransparentColor = Color.Magenta
        btnGuardarPdf.Name = "btnGuardarPdf"
        btnGuardarPdf.Size = New Size(23, 22)
        btnGuardarPdf.Text = "Guardar en PDF"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.Magenta
        Label2.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.White
        Label2.Location = New Point(5, 31)
        Label2.Name = "Label2"
        Label2.Size = New Size(824, 16)
        Label2.TabIndex = 65
        Label2.Text = "Acta de inspección ténica para mantenimiento de instalación de extintores"
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' dgvActa
        ' 
        dgvActa.AllowUserToAddRows = False
        dgvActa.AllowUserToDeleteRows = False
        dgvActa.BackgroundColor = Color.White
        dgvActa.BorderStyle = BorderStyle.None
        dgvActa.Columns.AddRange(New DataGridViewColumn() {clmId, clmPeriodicidad, clmConcepto, clmSi, clmn_a, clmNo})
        dgvActa.Enabled = False
        dgvActa.Location = New Point(8, 215)
        dgvActa.MultiSelect = False
        dgvActa.Name = "dgvActa"
        dgvActa.RowHeadersVisible = False
        dgvActa.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvActa.Size = New Size(843, 303)
        dgvActa.TabIndex = 0
        ' 
        ' clmId
        ' 
        clmId.Frozen = True
        clmId.HeaderText = "id"
        clmId.Name = "clmId"
        clmId.Visible = False
        clmId.Width = 50
        ' 
        ' clmPeriodicidad
        ' 
        clmPeriodicidad.Frozen = True
        clmPeriodicidad.HeaderText = "Periodicidad"
        clmPeriodicidad.Name = "clmPeriodicidad"
        clmPeriodicidad.Width = 70
        ' 
        ' clmConcepto
        ' 
        clmConcepto.Frozen = True
        clmConcepto.HeaderText = "Concepto"
        clmConcepto.Name = "clmConcepto"
        clmConcepto.Width = 660
        ' 
        ' clmSi
        ' 
        clmSi.HeaderText = "Si"
        clmSi.Name = "clmSi"
        clmSi.Resizable = DataGridViewTriState.True
        clmSi.SortMode = DataGridViewColumnSortMode.Automatic
        clmSi.Width = 30
        ' 
        ' clmn_a
        ' 
        clmn_a.HeaderText = "N/A"
        clmn_a.Name = "clmn_a"
        clmn_a.Resizable = DataGridViewTriState.True
        clmn_a.SortMode = DataGridViewColumnSortMode.Automatic
        clmn_a.Width = 30
        ' 
        ' clmNo
        ' 
        clmNo.HeaderText = "No"
        clmNo.Name = "clmNo"
        clmNo.Resizable = DataGridViewTriState.True
        clmNo.SortMode = DataGridViewColumnSortMode.Automatic
        clmNo.Width = 30
        ' 
        ' gb2
        ' 
        gb2.Controls.Add(txtObservaciones)
        gb2.Location = New Point(8, 520)
        gb2.Name = "gb2"
        gb2.Size = New Size(821, 86)
        gb2.TabIndex = 66
        gb2.TabStop = False
        gb2.Text = "Observaciones"
        ' 
        ' txtObservaciones
        ' 
        txtObservaciones.Location = New Point(9, 14)
        txtObservaciones.Multiline = True
        txtObservaciones.Name = "txtObservaciones"
        txtObservaciones.Size = New Size(805, 69)
        txtObservaciones.TabIndex = 0
        ' 
        ' chBloqueo
        ' 
        chBloqueo.AutoSize = True
        chBloqueo.Location = New Point(11, 585)
        chBloqueo.Name = "chBloqueo"
        chBloqueo.Size = New Size(65, 17)
        chBloqueo.TabIndex = 67
        chBloqueo.Text = "Bloqueo"
        chBloqueo.UseVisualStyleBackColor = True
        ' 
        ' sfdPdf
        ' 
        sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        sfdPdf.Title = "Guardar Pdf"
        ' 
        ' lbIdTarea
        ' 
        lbIdTarea.BorderStyle = BorderStyle.FixedSingle
        lbIdTarea.Location = New Point(701, 32)
        lbIdTarea.Name = "lbIdTarea"
        lbIdTarea.Size = New Size(27, 15)
        lbIdTarea.TabIndex = 68
        lbIdTarea.Text = "0"
        lbIdTarea.Visible = False
        ' 
        ' gb3
        ' 
        gb3.Controls.Add(txtActividad)
        gb3.Controls.Add(Label15)
        gb3.Controls.Add(Label11)
        gb3.Location = New Point(8, 49)
        gb3.Name = "gb3"
        gb3.Size = New Size(821, 40)
        gb3.TabIndex = 80
        gb3.TabStop = False
        ' 
        ' txtActividad
        ' 
        txtActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        txtActividad.DropDownStyle = ComboBoxStyle.DropDownList
        txtActividad.FlatStyle = FlatStyle.Flat
        txtActividad.FormattingEnabled = True
        txtActividad.Location = New Point(63, 13)
        txtActividad.Name = "txtActividad"
        txtActividad.Size = New Size(752, 21)
        txtActividad.TabIndex = 95
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(9, 16)
        Label15.Name = "Label15"
        Label15.Size = New Size(54, 13)
        Label15.TabIndex = 94
        Label15.Text = "Actividad:"
        ' 
        ' Label11
        ' 
        Label11.BorderStyle = BorderStyle.FixedSingle
        Label11.Location = New Point(333, 1)
        Label11.Name = "Label11"
        Label11.Size = New Size(61, 15)
        Label11.TabIndex = 2
        Label11.Visible = False
        ' 
        ' frmEditarInspeccionExtintores
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(836, 611)
        Controls.Add(gb3)
        Controls.Add(lbIdTarea)
        Controls.Add(chBloqueo)
        Controls.Add(gb2)
        Controls.Add(dgvActa)
        Controls.Add(lbid)
        Controls.Add(gb1)
        Controls.Add(ToolStrip1)
        Controls.Add(Label2)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmEditarInspeccionExtintores"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Editar Inspeccion Extintores"
        gb1.ResumeLayout(False)
        gb1.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        CType(dgvActa, ComponentModel.ISupportInitialize).EndInit()
        gb2.ResumeLayout(False)
        gb2.PerformLayout()
        gb3.ResumeLayout(False)
        gb3.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents lbid As Label
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFechaPuestaMarcha As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFechaRevisonTrimestral As TextBox
    Friend WithEvents txtFechaRevisonAnual As TextBox
    Friend WithEvents lbd As Label
    Friend WithEvents txtFechaRevision As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents txtNombreComercial As ComboBox
    Friend WithEvents txtCif As TextBox
    Friend WithEvents lbDireccionInstalacion As Label
    Friend WithEvents clmId As DataGridViewTextBoxColumn
    Friend WithEvents clmPeriodicidad As DataGridViewTextBoxColumn
    Friend WithEvents clmConcepto As DataGridViewTextBoxColumn
    Friend WithEvents clmSi As DataGridViewCheckBoxColumn
    Friend WithEvents clmn_a As DataGridViewCheckBoxColumn
    Friend WithEvents clmNo As DataGridViewCheckBoxColumn
    Friend WithEvents gb2 As GroupBox
    Friend WithEvents lbidcliente As Label
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents dgvActa As DataGridView
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents sfdPdf As SaveFileDialog
    Friend WithEvents lbIdTarea As Label
    Friend WithEvents gb3 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label11 As Label
End Class
