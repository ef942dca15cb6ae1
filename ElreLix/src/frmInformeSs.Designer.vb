<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInformeSs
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
        Me.lbTotalDebe = New System.Windows.Forms.Label()
        Me.lbTotalHaber = New System.Windows.Forms.Label()
        Me.lbTotalSaldoDebe = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.udNivel = New System.Windows.Forms.NumericUpDown()
        Me.chCierre = New System.Windows.Forms.CheckBox()
        Me.txtCuentaHasta = New System.Windows.Forms.TextBox()
        Me.txtCuentaDesde = New System.Windows.Forms.TextBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDesdeFecha = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbid = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbDesdeEjercicio = New System.Windows.Forms.Label()
        Me.txtHastaFecha = New System.Windows.Forms.TextBox()
        Me.lbHastaEjercicio = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btmImpListado = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnExportarExcel = New System.Windows.Forms.ToolStripButton()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbTotalSaldoHaber = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.lbRegistros = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.udNivel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbTotalDebe
        '
        Me.lbTotalDebe.BackColor = System.Drawing.Color.White
        Me.lbTotalDebe.Location = New System.Drawing.Point(408, 605)
        Me.lbTotalDebe.Name = "lbTotalDebe"
        Me.lbTotalDebe.Size = New System.Drawing.Size(91, 18)
        Me.lbTotalDebe.TabIndex = 82
        Me.lbTotalDebe.Text = "0"
        Me.lbTotalDebe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbTotalHaber
        '
        Me.lbTotalHaber.BackColor = System.Drawing.Color.White
        Me.lbTotalHaber.Location = New System.Drawing.Point(502, 605)
        Me.lbTotalHaber.Name = "lbTotalHaber"
        Me.lbTotalHaber.Size = New System.Drawing.Size(86, 18)
        Me.lbTotalHaber.TabIndex = 83
        Me.lbTotalHaber.Text = "0"
        Me.lbTotalHaber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbTotalSaldoDebe
        '
        Me.lbTotalSaldoDebe.BackColor = System.Drawing.Color.White
        Me.lbTotalSaldoDebe.Location = New System.Drawing.Point(592, 605)
        Me.lbTotalSaldoDebe.Name = "lbTotalSaldoDebe"
        Me.lbTotalSaldoDebe.Size = New System.Drawing.Size(86, 18)
        Me.lbTotalSaldoDebe.TabIndex = 84
        Me.lbTotalSaldoDebe.Text = "0"
        Me.lbTotalSaldoDebe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(6, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(785, 16)
        Me.Label7.TabIndex = 81
        Me.Label7.Text = "Balance de sumas y saldos"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.udNivel)
        Me.GroupBox1.Controls.Add(Me.chCierre)
        Me.GroupBox1.Controls.Add(Me.txtCuentaHasta)
        Me.GroupBox1.Controls.Add(Me.txtCuentaDesde)
        Me.GroupBox1.Controls.Add(Me.txtActividad)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtDesdeFecha)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lbid)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lbDesdeEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtHastaFecha)
        Me.GroupBox1.Controls.Add(Me.lbHastaEjercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.udEjercicio)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 46)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(782, 65)
        Me.GroupBox1.TabIndex = 80
        Me.GroupBox1.TabStop = False
        '
        'udNivel
        '
        Me.udNivel.Location = New System.Drawing.Point(607, 15)
        Me.udNivel.Name = "udNivel"
        Me.udNivel.Size = New System.Drawing.Size(37, 20)
        Me.udNivel.TabIndex = 103
        '
        'chCierre
        '
        Me.chCierre.AutoSize = True
        Me.chCierre.Location = New System.Drawing.Point(321, 42)
        Me.chCierre.Name = "chCierre"
        Me.chCierre.Size = New System.Drawing.Size(83, 17)
        Me.chCierre.TabIndex = 102
        Me.chCierre.Text = "Incluir cierre"
        Me.chCierre.UseVisualStyleBackColor = True
        '
        'txtCuentaHasta
        '
        Me.txtCuentaHasta.Location = New System.Drawing.Point(234, 39)
        Me.txtCuentaHasta.Name = "txtCuentaHasta"
        Me.txtCuentaHasta.Size = New System.Drawing.Size(82, 20)
        Me.txtCuentaHasta.TabIndex = 101
        '
        'txtCuentaDesde
        '
        Me.txtCuentaDesde.Location = New System.Drawing.Point(103, 39)
        Me.txtCuentaDesde.Name = "txtCuentaDesde"
        Me.txtCuentaDesde.Size = New System.Drawing.Size(82, 20)
        Me.txtCuentaDesde.TabIndex = 101
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(65, 14)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(480, 21)
        Me.txtActividad.TabIndex = 100
        Me.txtActividad.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(571, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 99
        Me.Label9.Text = "Nivel:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(11, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 99
        Me.Label15.Text = "Actividad:"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.Location = New System.Drawing.Point(588, 39)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtDesdeFecha.TabIndex = 5
        Me.txtDesdeFecha.Text = "01/01"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(188, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "hasta la"
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(28, 2)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(31, 15)
        Me.lbid.TabIndex = 7
        Me.lbid.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Cuentas desde la"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(549, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Desde:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(671, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "hasta:"
        '
        'lbDesdeEjercicio
        '
        Me.lbDesdeEjercicio.AutoSize = True
        Me.lbDesdeEjercicio.Location = New System.Drawing.Point(621, 42)
        Me.lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        Me.lbDesdeEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbDesdeEjercicio.TabIndex = 4
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.Location = New System.Drawing.Point(710, 39)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtHastaFecha.TabIndex = 5
        Me.txtHastaFecha.Text = "31/12"
        '
        'lbHastaEjercicio
        '
        Me.lbHastaEjercicio.AutoSize = True
        Me.lbHastaEjercicio.Location = New System.Drawing.Point(743, 42)
        Me.lbHastaEjercicio.Name = "lbHastaEjercicio"
        Me.lbHastaEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbHastaEjercicio.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(665, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(721, 14)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 3
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btmImpListado, Me.btnGuardarPdf, Me.btnExportarExcel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(796, 25)
        Me.ToolStrip1.TabIndex = 79
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btmImpListado
        '
        Me.btmImpListado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImpListado.Image = My.Resources.Resources.document_print_4
        Me.btmImpListado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImpListado.Name = "btmImpListado"
        Me.btmImpListado.Size = New System.Drawing.Size(23, 22)
        Me.btmImpListado.Text = "Limprimir"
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
        'btnExportarExcel
        '
        Me.btnExportarExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExportarExcel.Image = My.Resources.Resources.page_excel
        Me.btnExportarExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExportarExcel.Name = "btnExportarExcel"
        Me.btnExportarExcel.Size = New System.Drawing.Size(23, 22)
        Me.btnExportarExcel.Text = "Exportar a excel"
        '
        'lvListado
        '
        Me.lvListado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader20, Me.ColumnHeader3, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(9, 128)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(782, 473)
        Me.lvListado.TabIndex = 78
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "id"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Cuenta"
        Me.ColumnHeader20.Width = 400
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Debe"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Haber"
        Me.ColumnHeader1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader1.Width = 90
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Debe"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Haber"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 90
        '
        'lbTotalSaldoHaber
        '
        Me.lbTotalSaldoHaber.BackColor = System.Drawing.Color.White
        Me.lbTotalSaldoHaber.Location = New System.Drawing.Point(682, 605)
        Me.lbTotalSaldoHaber.Name = "lbTotalSaldoHaber"
        Me.lbTotalSaldoHaber.Size = New System.Drawing.Size(89, 18)
        Me.lbTotalSaldoHaber.TabIndex = 84
        Me.lbTotalSaldoHaber.Text = "0"
        Me.lbTotalSaldoHaber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Location = New System.Drawing.Point(407, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(180, 12)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "Sumas"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(589, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(180, 12)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "Saldos"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbRegistros
        '
        Me.lbRegistros.AutoSize = True
        Me.lbRegistros.Location = New System.Drawing.Point(6, 608)
        Me.lbRegistros.Name = "lbRegistros"
        Me.lbRegistros.Size = New System.Drawing.Size(0, 13)
        Me.lbRegistros.TabIndex = 86
        '
        'frmInformeSs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(796, 626)
        Me.Controls.Add(Me.lbRegistros)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbTotalDebe)
        Me.Controls.Add(Me.lbTotalHaber)
        Me.Controls.Add(Me.lbTotalSaldoHaber)
        Me.Controls.Add(Me.lbTotalSaldoDebe)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lvListado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmInformeSs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sumas y saldos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.udNivel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbTotalDebe As System.Windows.Forms.Label
    Friend WithEvents lbTotalHaber As System.Windows.Forms.Label
    Friend WithEvents lbTotalSaldoDebe As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDesdeFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbDesdeEjercicio As System.Windows.Forms.Label
    Friend WithEvents txtHastaFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbHastaEjercicio As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents udEjercicio As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btmImpListado As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbTotalSaldoHaber As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents sfdPdf As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtCuentaHasta As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCuentaDesde As System.Windows.Forms.TextBox
    Friend WithEvents chCierre As System.Windows.Forms.CheckBox
    Friend WithEvents udNivel As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnExportarExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbRegistros As System.Windows.Forms.Label
End Class
