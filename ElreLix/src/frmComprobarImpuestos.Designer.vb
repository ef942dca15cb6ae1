<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComprobarImpuestos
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
        Me.linkDescargaFichero = New System.Windows.Forms.LinkLabel()
        Me.btnBuscarRuta = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRuta = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.txtPeriodo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ofdBuscarRuta = New System.Windows.Forms.OpenFileDialog()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.bgwGuardar = New System.ComponentModel.BackgroundWorker()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'linkDescargaFichero
        '
        Me.linkDescargaFichero.AutoSize = True
        Me.linkDescargaFichero.Location = New System.Drawing.Point(10, 18)
        Me.linkDescargaFichero.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.linkDescargaFichero.Name = "linkDescargaFichero"
        Me.linkDescargaFichero.Size = New System.Drawing.Size(471, 15)
        Me.linkDescargaFichero.TabIndex = 0
        Me.linkDescargaFichero.TabStop = True
        Me.linkDescargaFichero.Text = "Descarga de fichero desde la pagina de la agencia tributaria (Consulta de colabor" &
    "adores)"
        '
        'btnBuscarRuta
        '
        Me.btnBuscarRuta.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarRuta.Image = Global.ElreLix.My.Resources.Resources.edit_find_51
        Me.btnBuscarRuta.Location = New System.Drawing.Point(800, 50)
        Me.btnBuscarRuta.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBuscarRuta.Name = "btnBuscarRuta"
        Me.btnBuscarRuta.Size = New System.Drawing.Size(23, 23)
        Me.btnBuscarRuta.TabIndex = 31
        Me.btnBuscarRuta.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 54)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 15)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Ruta:"
        '
        'txtRuta
        '
        Me.txtRuta.Enabled = False
        Me.txtRuta.Location = New System.Drawing.Point(56, 50)
        Me.txtRuta.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtRuta.Name = "txtRuta"
        Me.txtRuta.Size = New System.Drawing.Size(741, 23)
        Me.txtRuta.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(695, 16)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 15)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(761, 14)
        Me.udEjercicio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(63, 23)
        Me.udEjercicio.TabIndex = 32
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'txtPeriodo
        '
        Me.txtPeriodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtPeriodo.FormattingEnabled = True
        Me.txtPeriodo.Items.AddRange(New Object() {"0A", "1T", "2T", "3T", "4T", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.txtPeriodo.Location = New System.Drawing.Point(578, 13)
        Me.txtPeriodo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.Size = New System.Drawing.Size(109, 23)
        Me.txtPeriodo.TabIndex = 89
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(513, 16)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 15)
        Me.Label6.TabIndex = 88
        Me.Label6.Text = " Periodo:"
        '
        'lvListado
        '
        Me.lvListado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader7, Me.ColumnHeader6, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.Location = New System.Drawing.Point(14, 80)
        Me.lvListado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(812, 574)
        Me.lvListado.TabIndex = 90
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Empresa"
        Me.ColumnHeader7.Width = 370
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Presentados"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Pendientes"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "vcs"
        Me.ColumnHeader3.Width = 0
        '
        'ofdBuscarRuta
        '
        Me.ofdBuscarRuta.FileName = "OpenFileDialog1"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = Global.ElreLix.My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(798, 632)
        Me.btnAceptar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(31, 31)
        Me.btnAceptar.TabIndex = 91
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'bgwGuardar
        '
        Me.bgwGuardar.WorkerReportsProgress = True
        '
        'frmComprobarImpuestos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(833, 666)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.txtPeriodo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.btnBuscarRuta)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtRuta)
        Me.Controls.Add(Me.linkDescargaFichero)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmComprobarImpuestos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Comprobar impuestos presentados"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents linkDescargaFichero As LinkLabel
    Friend WithEvents btnBuscarRuta As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtRuta As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents txtPeriodo As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ofdBuscarRuta As OpenFileDialog
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents btnAceptar As Button
    Friend WithEvents bgwGuardar As System.ComponentModel.BackgroundWorker
End Class
