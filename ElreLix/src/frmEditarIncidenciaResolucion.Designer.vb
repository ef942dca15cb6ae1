<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarIncidenciaResolucion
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbIncidencia = New System.Windows.Forms.Label()
        Me.lbIdApunte = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbImporte = New System.Windows.Forms.Label()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.lbCuenta = New System.Windows.Forms.Label()
        Me.lbFecha = New System.Windows.Forms.Label()
        Me.txtSolucion = New System.Windows.Forms.TextBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAñadir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.ofdBuscar = New System.Windows.Forms.OpenFileDialog()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgvNota = New System.Windows.Forms.DataGridView()
        Me.lbIdActividad = New System.Windows.Forms.Label()
        Me.nota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvNota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbIncidencia
        '
        Me.lbIncidencia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIncidencia.Location = New System.Drawing.Point(54, 207)
        Me.lbIncidencia.Name = "lbIncidencia"
        Me.lbIncidencia.Size = New System.Drawing.Size(151, 20)
        Me.lbIncidencia.TabIndex = 85
        Me.lbIncidencia.Visible = False
        '
        'lbIdApunte
        '
        Me.lbIdApunte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdApunte.Location = New System.Drawing.Point(13, 217)
        Me.lbIdApunte.Name = "lbIdApunte"
        Me.lbIdApunte.Size = New System.Drawing.Size(35, 10)
        Me.lbIdApunte.TabIndex = 86
        Me.lbIdApunte.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 13)
        Me.Label1.TabIndex = 87
        Me.Label1.Text = "Anotaciones de resolución..."
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(3, 59)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(616, 2)
        Me.Panel1.TabIndex = 82
        '
        'lbImporte
        '
        Me.lbImporte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImporte.Location = New System.Drawing.Point(522, 43)
        Me.lbImporte.Name = "lbImporte"
        Me.lbImporte.Size = New System.Drawing.Size(97, 15)
        Me.lbImporte.TabIndex = 79
        Me.lbImporte.Text = "Label1"
        Me.lbImporte.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbConcepto
        '
        Me.lbConcepto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbConcepto.Location = New System.Drawing.Point(5, 43)
        Me.lbConcepto.Name = "lbConcepto"
        Me.lbConcepto.Size = New System.Drawing.Size(514, 15)
        Me.lbConcepto.TabIndex = 80
        Me.lbConcepto.Text = "Label1"
        '
        'lbCuenta
        '
        Me.lbCuenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuenta.Location = New System.Drawing.Point(5, 28)
        Me.lbCuenta.Name = "lbCuenta"
        Me.lbCuenta.Size = New System.Drawing.Size(614, 15)
        Me.lbCuenta.TabIndex = 81
        Me.lbCuenta.Text = "Label1"
        '
        'lbFecha
        '
        Me.lbFecha.BackColor = System.Drawing.Color.Black
        Me.lbFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFecha.ForeColor = System.Drawing.Color.White
        Me.lbFecha.Location = New System.Drawing.Point(2, 9)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(617, 16)
        Me.lbFecha.TabIndex = 78
        Me.lbFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSolucion
        '
        Me.txtSolucion.Location = New System.Drawing.Point(6, 20)
        Me.txtSolucion.Multiline = True
        Me.txtSolucion.Name = "txtSolucion"
        Me.txtSolucion.Size = New System.Drawing.Size(600, 60)
        Me.txtSolucion.TabIndex = 90
        '
        'lvListado
        '
        Me.lvListado.AllowDrop = True
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 19)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(588, 108)
        Me.lvListado.TabIndex = 91
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Ruta de origen"
        Me.ColumnHeader2.Width = 560
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAñadir)
        Me.GroupBox1.Controls.Add(Me.lvListado)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 81)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(600, 133)
        Me.GroupBox1.TabIndex = 92
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cargar Documentación"
        '
        'btnAñadir
        '
        Me.btnAñadir.Image = My.Resources.Resources.list_add_5
        Me.btnAñadir.Location = New System.Drawing.Point(567, 19)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(27, 23)
        Me.btnAñadir.TabIndex = 92
        Me.btnAñadir.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(595, 356)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 93
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'ofdBuscar
        '
        Me.ofdBuscar.FileName = "OpenFileDialog1"
        Me.ofdBuscar.Multiselect = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.lbIncidencia)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.txtSolucion)
        Me.Panel2.Controls.Add(Me.lbIdApunte)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(7, 160)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(612, 218)
        Me.Panel2.TabIndex = 94
        '
        'dgvNota
        '
        Me.dgvNota.AllowUserToAddRows = False
        Me.dgvNota.AllowUserToDeleteRows = False
        Me.dgvNota.AllowUserToResizeColumns = False
        Me.dgvNota.AllowUserToResizeRows = False
        Me.dgvNota.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvNota.BackgroundColor = System.Drawing.Color.White
        Me.dgvNota.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvNota.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvNota.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvNota.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNota.ColumnHeadersVisible = False
        Me.dgvNota.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.nota, Me.Usuario})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNota.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvNota.Location = New System.Drawing.Point(5, 62)
        Me.dgvNota.MultiSelect = False
        Me.dgvNota.Name = "dgvNota"
        Me.dgvNota.ReadOnly = True
        Me.dgvNota.RowHeadersVisible = False
        Me.dgvNota.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvNota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvNota.Size = New System.Drawing.Size(617, 92)
        Me.dgvNota.TabIndex = 95
        '
        'lbIdActividad
        '
        Me.lbIdActividad.AutoSize = True
        Me.lbIdActividad.Location = New System.Drawing.Point(574, 11)
        Me.lbIdActividad.Name = "lbIdActividad"
        Me.lbIdActividad.Size = New System.Drawing.Size(13, 13)
        Me.lbIdActividad.TabIndex = 96
        Me.lbIdActividad.Text = "0"
        Me.lbIdActividad.Visible = False
        '
        'nota
        '
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Green
        Me.nota.DefaultCellStyle = DataGridViewCellStyle2
        Me.nota.Frozen = True
        Me.nota.HeaderText = "Column1"
        Me.nota.Name = "nota"
        Me.nota.ReadOnly = True
        Me.nota.Width = 530
        '
        'Usuario
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomRight
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Green
        Me.Usuario.DefaultCellStyle = DataGridViewCellStyle3
        Me.Usuario.HeaderText = "Column1"
        Me.Usuario.Name = "Usuario"
        Me.Usuario.ReadOnly = True
        Me.Usuario.Width = 70
        '
        'frmEditarIncidenciaResolucion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(624, 385)
        Me.Controls.Add(Me.lbIdActividad)
        Me.Controls.Add(Me.dgvNota)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbImporte)
        Me.Controls.Add(Me.lbConcepto)
        Me.Controls.Add(Me.lbCuenta)
        Me.Controls.Add(Me.lbFecha)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarIncidenciaResolucion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Resolución incidencia"
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.dgvNota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbIncidencia As Label
    Friend WithEvents lbIdApunte As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbImporte As Label
    Friend WithEvents lbConcepto As Label
    Friend WithEvents lbCuenta As Label
    Friend WithEvents lbFecha As Label
    Friend WithEvents txtSolucion As TextBox
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnAñadir As Button
    Friend WithEvents btnAceptar As Button
    Friend WithEvents ofdBuscar As OpenFileDialog
    Friend WithEvents Panel2 As Panel
    Friend WithEvents dgvNota As DataGridView
    Friend WithEvents lbIdActividad As Label
    Friend WithEvents nota As DataGridViewTextBoxColumn
    Friend WithEvents Usuario As DataGridViewTextBoxColumn
End Class
