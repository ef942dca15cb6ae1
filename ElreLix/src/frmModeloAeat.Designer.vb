<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmModeloAeat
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnCabecera = New System.Windows.Forms.Panel()
        Me.lbAvisos = New System.Windows.Forms.Label()
        Me.btnRecalcular = New System.Windows.Forms.Button()
        Me.txtPeriodo = New System.Windows.Forms.TextBox()
        Me.lbPeriodo = New System.Windows.Forms.Label()
        Me.txtEjercicio = New System.Windows.Forms.TextBox()
        Me.lbEjercicio = New System.Windows.Forms.Label()
        Me.txtNombreEmpresa = New System.Windows.Forms.TextBox()
        Me.lbNombre = New System.Windows.Forms.Label()
        Me.txtCifEmpresa = New System.Windows.Forms.TextBox()
        Me.lbNif = New System.Windows.Forms.Label()
        Me.dgvCasillas = New System.Windows.Forms.DataGridView()
        Me.colConcepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNumBase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNumTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNumCuota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCuota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnResultado = New System.Windows.Forms.Panel()
        Me.btnCopiarIban = New System.Windows.Forms.Button()
        Me.txtIban = New System.Windows.Forms.TextBox()
        Me.lbIban = New System.Windows.Forms.Label()
        Me.cbForma = New System.Windows.Forms.ComboBox()
        Me.lbForma = New System.Windows.Forms.Label()
        Me.lbResultado = New System.Windows.Forms.Label()
        Me.lbTituloResultado = New System.Windows.Forms.Label()
        Me.pnCabecera.SuspendLayout()
        CType(Me.dgvCasillas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnResultado.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnCabecera
        '
        Me.pnCabecera.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnCabecera.Controls.Add(Me.lbAvisos)
        Me.pnCabecera.Controls.Add(Me.btnRecalcular)
        Me.pnCabecera.Controls.Add(Me.txtPeriodo)
        Me.pnCabecera.Controls.Add(Me.lbPeriodo)
        Me.pnCabecera.Controls.Add(Me.txtEjercicio)
        Me.pnCabecera.Controls.Add(Me.lbEjercicio)
        Me.pnCabecera.Controls.Add(Me.txtNombreEmpresa)
        Me.pnCabecera.Controls.Add(Me.lbNombre)
        Me.pnCabecera.Controls.Add(Me.txtCifEmpresa)
        Me.pnCabecera.Controls.Add(Me.lbNif)
        Me.pnCabecera.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnCabecera.Location = New System.Drawing.Point(0, 0)
        Me.pnCabecera.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnCabecera.Name = "pnCabecera"
        Me.pnCabecera.Size = New System.Drawing.Size(1167, 76)
        Me.pnCabecera.TabIndex = 0
        '
        'lbAvisos
        '
        Me.lbAvisos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAvisos.AutoEllipsis = True
        Me.lbAvisos.ForeColor = System.Drawing.Color.DarkRed
        Me.lbAvisos.Location = New System.Drawing.Point(9, 44)
        Me.lbAvisos.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbAvisos.Name = "lbAvisos"
        Me.lbAvisos.Size = New System.Drawing.Size(1148, 30)
        Me.lbAvisos.TabIndex = 10
        '
        'btnRecalcular
        '
        Me.btnRecalcular.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRecalcular.Location = New System.Drawing.Point(947, 7)
        Me.btnRecalcular.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnRecalcular.Name = "btnRecalcular"
        Me.btnRecalcular.Size = New System.Drawing.Size(210, 30)
        Me.btnRecalcular.TabIndex = 9
        Me.btnRecalcular.Text = "Recalcular desde contabilidad"
        Me.btnRecalcular.UseVisualStyleBackColor = True
        '
        'txtPeriodo
        '
        Me.txtPeriodo.Location = New System.Drawing.Point(831, 10)
        Me.txtPeriodo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.ReadOnly = True
        Me.txtPeriodo.Size = New System.Drawing.Size(52, 23)
        Me.txtPeriodo.TabIndex = 7
        Me.txtPeriodo.TabStop = False
        '
        'lbPeriodo
        '
        Me.lbPeriodo.AutoSize = True
        Me.lbPeriodo.Location = New System.Drawing.Point(778, 14)
        Me.lbPeriodo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbPeriodo.Name = "lbPeriodo"
        Me.lbPeriodo.Size = New System.Drawing.Size(48, 15)
        Me.lbPeriodo.TabIndex = 6
        Me.lbPeriodo.Text = "Periodo"
        '
        'txtEjercicio
        '
        Me.txtEjercicio.Location = New System.Drawing.Point(712, 10)
        Me.txtEjercicio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtEjercicio.Name = "txtEjercicio"
        Me.txtEjercicio.ReadOnly = True
        Me.txtEjercicio.Size = New System.Drawing.Size(55, 23)
        Me.txtEjercicio.TabIndex = 5
        Me.txtEjercicio.TabStop = False
        '
        'lbEjercicio
        '
        Me.lbEjercicio.AutoSize = True
        Me.lbEjercicio.Location = New System.Drawing.Point(653, 14)
        Me.lbEjercicio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbEjercicio.Name = "lbEjercicio"
        Me.lbEjercicio.Size = New System.Drawing.Size(51, 15)
        Me.lbEjercicio.TabIndex = 4
        Me.lbEjercicio.Text = "Ejercicio"
        '
        'txtNombreEmpresa
        '
        Me.txtNombreEmpresa.Location = New System.Drawing.Point(247, 10)
        Me.txtNombreEmpresa.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtNombreEmpresa.Name = "txtNombreEmpresa"
        Me.txtNombreEmpresa.ReadOnly = True
        Me.txtNombreEmpresa.Size = New System.Drawing.Size(394, 23)
        Me.txtNombreEmpresa.TabIndex = 3
        Me.txtNombreEmpresa.TabStop = False
        '
        'lbNombre
        '
        Me.lbNombre.AutoSize = True
        Me.lbNombre.Location = New System.Drawing.Point(191, 14)
        Me.lbNombre.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbNombre.Name = "lbNombre"
        Me.lbNombre.Size = New System.Drawing.Size(51, 15)
        Me.lbNombre.TabIndex = 2
        Me.lbNombre.Text = "Nombre"
        '
        'txtCifEmpresa
        '
        Me.txtCifEmpresa.Location = New System.Drawing.Point(47, 10)
        Me.txtCifEmpresa.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCifEmpresa.Name = "txtCifEmpresa"
        Me.txtCifEmpresa.ReadOnly = True
        Me.txtCifEmpresa.Size = New System.Drawing.Size(134, 23)
        Me.txtCifEmpresa.TabIndex = 1
        Me.txtCifEmpresa.TabStop = False
        '
        'lbNif
        '
        Me.lbNif.AutoSize = True
        Me.lbNif.Location = New System.Drawing.Point(9, 14)
        Me.lbNif.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbNif.Name = "lbNif"
        Me.lbNif.Size = New System.Drawing.Size(25, 15)
        Me.lbNif.TabIndex = 0
        Me.lbNif.Text = "NIF"
        '
        'dgvCasillas
        '
        Me.dgvCasillas.AllowUserToAddRows = False
        Me.dgvCasillas.AllowUserToDeleteRows = False
        Me.dgvCasillas.AllowUserToResizeRows = False
        Me.dgvCasillas.BackgroundColor = System.Drawing.Color.White
        Me.dgvCasillas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvCasillas.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(140, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        Me.dgvCasillas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCasillas.ColumnHeadersHeight = 28
        Me.dgvCasillas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvCasillas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colConcepto, Me.colNumBase, Me.colBase, Me.colNumTipo, Me.colTipo, Me.colNumCuota, Me.colCuota})
        Me.dgvCasillas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCasillas.EnableHeadersVisualStyles = False
        Me.dgvCasillas.Location = New System.Drawing.Point(0, 76)
        Me.dgvCasillas.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.dgvCasillas.MultiSelect = False
        Me.dgvCasillas.Name = "dgvCasillas"
        Me.dgvCasillas.RowHeadersVisible = False
        Me.dgvCasillas.RowTemplate.Height = 22
        Me.dgvCasillas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvCasillas.Size = New System.Drawing.Size(1167, 628)
        Me.dgvCasillas.TabIndex = 1
        '
        'colConcepto
        '
        Me.colConcepto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colConcepto.HeaderText = "Concepto"
        Me.colConcepto.Name = "colConcepto"
        Me.colConcepto.ReadOnly = True
        Me.colConcepto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colNumBase
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.SteelBlue
        Me.colNumBase.DefaultCellStyle = DataGridViewCellStyle2
        Me.colNumBase.HeaderText = "Nº"
        Me.colNumBase.Name = "colNumBase"
        Me.colNumBase.ReadOnly = True
        Me.colNumBase.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNumBase.Width = 42
        '
        'colBase
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colBase.DefaultCellStyle = DataGridViewCellStyle3
        Me.colBase.HeaderText = "Base imponible"
        Me.colBase.Name = "colBase"
        Me.colBase.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBase.Width = 130
        '
        'colNumTipo
        '
        Me.colNumTipo.DefaultCellStyle = DataGridViewCellStyle2
        Me.colNumTipo.HeaderText = "Nº"
        Me.colNumTipo.Name = "colNumTipo"
        Me.colNumTipo.ReadOnly = True
        Me.colNumTipo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNumTipo.Visible = False
        Me.colNumTipo.Width = 42
        '
        'colTipo
        '
        Me.colTipo.DefaultCellStyle = DataGridViewCellStyle3
        Me.colTipo.HeaderText = "Tipo %"
        Me.colTipo.Name = "colTipo"
        Me.colTipo.ReadOnly = True
        Me.colTipo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTipo.Width = 60
        '
        'colNumCuota
        '
        Me.colNumCuota.DefaultCellStyle = DataGridViewCellStyle2
        Me.colNumCuota.HeaderText = "Nº"
        Me.colNumCuota.Name = "colNumCuota"
        Me.colNumCuota.ReadOnly = True
        Me.colNumCuota.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNumCuota.Width = 42
        '
        'colCuota
        '
        Me.colCuota.DefaultCellStyle = DataGridViewCellStyle3
        Me.colCuota.HeaderText = "Cuota / Importe"
        Me.colCuota.Name = "colCuota"
        Me.colCuota.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCuota.Width = 130
        '
        'pnResultado
        '
        Me.pnResultado.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnResultado.Controls.Add(Me.btnCopiarIban)
        Me.pnResultado.Controls.Add(Me.txtIban)
        Me.pnResultado.Controls.Add(Me.lbIban)
        Me.pnResultado.Controls.Add(Me.cbForma)
        Me.pnResultado.Controls.Add(Me.lbForma)
        Me.pnResultado.Controls.Add(Me.lbResultado)
        Me.pnResultado.Controls.Add(Me.lbTituloResultado)
        Me.pnResultado.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnResultado.Location = New System.Drawing.Point(0, 704)
        Me.pnResultado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnResultado.Name = "pnResultado"
        Me.pnResultado.Size = New System.Drawing.Size(1167, 81)
        Me.pnResultado.TabIndex = 2
        '
        'btnCopiarIban
        '
        Me.btnCopiarIban.Image = My.Resources.Resources.edit_copy_6
        Me.btnCopiarIban.Location = New System.Drawing.Point(962, 36)
        Me.btnCopiarIban.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCopiarIban.Name = "btnCopiarIban"
        Me.btnCopiarIban.Size = New System.Drawing.Size(28, 25)
        Me.btnCopiarIban.TabIndex = 6
        Me.btnCopiarIban.UseVisualStyleBackColor = True
        '
        'txtIban
        '
        Me.txtIban.Font = New System.Drawing.Font("Consolas", 9.75!)
        Me.txtIban.Location = New System.Drawing.Point(653, 37)
        Me.txtIban.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtIban.MaxLength = 42
        Me.txtIban.Name = "txtIban"
        Me.txtIban.Size = New System.Drawing.Size(311, 23)
        Me.txtIban.TabIndex = 5
        '
        'lbIban
        '
        Me.lbIban.AutoSize = True
        Me.lbIban.Location = New System.Drawing.Point(650, 16)
        Me.lbIban.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbIban.Name = "lbIban"
        Me.lbIban.Size = New System.Drawing.Size(34, 15)
        Me.lbIban.TabIndex = 4
        Me.lbIban.Text = "IBAN"
        '
        'cbForma
        '
        Me.cbForma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbForma.FormattingEnabled = True
        Me.cbForma.Location = New System.Drawing.Point(373, 38)
        Me.cbForma.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbForma.Name = "cbForma"
        Me.cbForma.Size = New System.Drawing.Size(262, 23)
        Me.cbForma.TabIndex = 3
        '
        'lbForma
        '
        Me.lbForma.AutoSize = True
        Me.lbForma.Location = New System.Drawing.Point(370, 16)
        Me.lbForma.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbForma.Name = "lbForma"
        Me.lbForma.Size = New System.Drawing.Size(87, 15)
        Me.lbForma.TabIndex = 2
        Me.lbForma.Text = "Forma de pago"
        '
        'lbResultado
        '
        Me.lbResultado.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lbResultado.Location = New System.Drawing.Point(9, 32)
        Me.lbResultado.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbResultado.Name = "lbResultado"
        Me.lbResultado.Size = New System.Drawing.Size(356, 37)
        Me.lbResultado.TabIndex = 1
        Me.lbResultado.Text = "0,00 €"
        '
        'lbTituloResultado
        '
        Me.lbTituloResultado.AutoSize = True
        Me.lbTituloResultado.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbTituloResultado.Location = New System.Drawing.Point(9, 12)
        Me.lbTituloResultado.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbTituloResultado.Name = "lbTituloResultado"
        Me.lbTituloResultado.Size = New System.Drawing.Size(87, 15)
        Me.lbTituloResultado.TabIndex = 0
        Me.lbTituloResultado.Text = "Resultado [71]"
        '
        'frmModeloAeat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1167, 785)
        Me.Controls.Add(Me.dgvCasillas)
        Me.Controls.Add(Me.pnResultado)
        Me.Controls.Add(Me.pnCabecera)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmModeloAeat"
        Me.Text = "Modelo 303"
        Me.pnCabecera.ResumeLayout(False)
        Me.pnCabecera.PerformLayout()
        CType(Me.dgvCasillas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnResultado.ResumeLayout(False)
        Me.pnResultado.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnCabecera As System.Windows.Forms.Panel
    Friend WithEvents lbAvisos As System.Windows.Forms.Label
    Friend WithEvents btnRecalcular As System.Windows.Forms.Button
    Friend WithEvents txtPeriodo As System.Windows.Forms.TextBox
    Friend WithEvents lbPeriodo As System.Windows.Forms.Label
    Friend WithEvents txtEjercicio As System.Windows.Forms.TextBox
    Friend WithEvents lbEjercicio As System.Windows.Forms.Label
    Friend WithEvents txtNombreEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents lbNombre As System.Windows.Forms.Label
    Friend WithEvents txtCifEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents lbNif As System.Windows.Forms.Label
    Friend WithEvents dgvCasillas As System.Windows.Forms.DataGridView
    Friend WithEvents colConcepto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNumBase As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBase As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNumTipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNumCuota As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCuota As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnResultado As System.Windows.Forms.Panel
    Friend WithEvents txtIban As System.Windows.Forms.TextBox
    Friend WithEvents btnCopiarIban As System.Windows.Forms.Button
    Friend WithEvents lbIban As System.Windows.Forms.Label
    Friend WithEvents cbForma As System.Windows.Forms.ComboBox
    Friend WithEvents lbForma As System.Windows.Forms.Label
    Friend WithEvents lbResultado As System.Windows.Forms.Label
    Friend WithEvents lbTituloResultado As System.Windows.Forms.Label
End Class
