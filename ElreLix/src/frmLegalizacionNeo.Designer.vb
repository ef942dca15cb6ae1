<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLegalizacionNeo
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
        Me.btnBuscarRuta = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRutaFichero = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbCuentas = New System.Windows.Forms.RadioButton()
        Me.rbLibros = New System.Windows.Forms.RadioButton()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.txtFechaJunta = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bgwLegalizacion = New System.ComponentModel.BackgroundWorker()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBuscarRuta
        '
        Me.btnBuscarRuta.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarRuta.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarRuta.Location = New System.Drawing.Point(432, 25)
        Me.btnBuscarRuta.Name = "btnBuscarRuta"
        Me.btnBuscarRuta.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarRuta.TabIndex = 38
        Me.btnBuscarRuta.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Ruta de fichero:"
        '
        'txtRutaFichero
        '
        Me.txtRutaFichero.Location = New System.Drawing.Point(15, 25)
        Me.txtRutaFichero.Name = "txtRutaFichero"
        Me.txtRutaFichero.Size = New System.Drawing.Size(422, 20)
        Me.txtRutaFichero.TabIndex = 36
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(453, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Ejercicio:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Maroon
        Me.Panel3.Location = New System.Drawing.Point(15, 49)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(495, 2)
        Me.Panel3.TabIndex = 33
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(456, 26)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 34
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbCuentas)
        Me.GroupBox1.Controls.Add(Me.rbLibros)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(495, 45)
        Me.GroupBox1.TabIndex = 39
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Obligación"
        '
        'rbCuentas
        '
        Me.rbCuentas.AutoSize = True
        Me.rbCuentas.Location = New System.Drawing.Point(284, 19)
        Me.rbCuentas.Name = "rbCuentas"
        Me.rbCuentas.Size = New System.Drawing.Size(104, 17)
        Me.rbCuentas.TabIndex = 0
        Me.rbCuentas.TabStop = True
        Me.rbCuentas.Text = "Cuentas anuales"
        Me.rbCuentas.UseVisualStyleBackColor = True
        '
        'rbLibros
        '
        Me.rbLibros.AutoSize = True
        Me.rbLibros.Checked = True
        Me.rbLibros.Location = New System.Drawing.Point(81, 19)
        Me.rbLibros.Name = "rbLibros"
        Me.rbLibros.Size = New System.Drawing.Size(106, 17)
        Me.rbLibros.TabIndex = 0
        Me.rbLibros.TabStop = True
        Me.rbLibros.Text = "Registro de libros"
        Me.rbLibros.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(483, 99)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 57
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'txtFechaJunta
        '
        Me.txtFechaJunta.Location = New System.Drawing.Point(262, 101)
        Me.txtFechaJunta.Name = "txtFechaJunta"
        Me.txtFechaJunta.Size = New System.Drawing.Size(70, 20)
        Me.txtFechaJunta.TabIndex = 59
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(230, 13)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "Fecha de la Junta General Ordinaria de Socios:"
        '
        'bgwLegalizacion
        '
        Me.bgwLegalizacion.WorkerReportsProgress = True
        '
        'frmLegalizacionNeo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(518, 132)
        Me.Controls.Add(Me.txtFechaJunta)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBuscarRuta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRutaFichero)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.udEjercicio)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLegalizacionNeo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Legalizaciones"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBuscarRuta As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtRutaFichero As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbCuentas As RadioButton
    Friend WithEvents rbLibros As RadioButton
    Friend WithEvents btnAceptar As Button
    Friend WithEvents txtFechaJunta As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents bgwLegalizacion As System.ComponentModel.BackgroundWorker
End Class
