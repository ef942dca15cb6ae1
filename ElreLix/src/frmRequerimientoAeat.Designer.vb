<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequerimientoAeat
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
        Me.btnBuscarRuta = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRuta = New System.Windows.Forms.TextBox()
        Me.chLibroEmitidas = New System.Windows.Forms.CheckBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chSoporteEmitidas = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chSoporteRecibidas = New System.Windows.Forms.CheckBox()
        Me.chLibroRecibidas = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chSoporteBienesInversion = New System.Windows.Forms.CheckBox()
        Me.chLibroBienesInversion = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.bgwRequerimiento = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBuscarRuta
        '
        Me.btnBuscarRuta.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarRuta.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarRuta.Location = New System.Drawing.Point(557, 26)
        Me.btnBuscarRuta.Name = "btnBuscarRuta"
        Me.btnBuscarRuta.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarRuta.TabIndex = 32
        Me.btnBuscarRuta.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Ruta:"
        '
        'txtRuta
        '
        Me.txtRuta.Location = New System.Drawing.Point(12, 26)
        Me.txtRuta.Name = "txtRuta"
        Me.txtRuta.Size = New System.Drawing.Size(547, 20)
        Me.txtRuta.TabIndex = 30
        '
        'chLibroEmitidas
        '
        Me.chLibroEmitidas.AutoSize = True
        Me.chLibroEmitidas.Checked = True
        Me.chLibroEmitidas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chLibroEmitidas.Location = New System.Drawing.Point(13, 23)
        Me.chLibroEmitidas.Name = "chLibroEmitidas"
        Me.chLibroEmitidas.Size = New System.Drawing.Size(177, 17)
        Me.chLibroEmitidas.TabIndex = 34
        Me.chLibroEmitidas.Text = "Libro de registro en formato .xlsx"
        Me.chLibroEmitidas.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(614, 108)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 57
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chSoporteEmitidas)
        Me.GroupBox1.Controls.Add(Me.chLibroEmitidas)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(205, 77)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Facturas emitidas"
        '
        'chSoporteEmitidas
        '
        Me.chSoporteEmitidas.AutoSize = True
        Me.chSoporteEmitidas.Checked = True
        Me.chSoporteEmitidas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chSoporteEmitidas.Location = New System.Drawing.Point(13, 46)
        Me.chSoporteEmitidas.Name = "chSoporteEmitidas"
        Me.chSoporteEmitidas.Size = New System.Drawing.Size(121, 17)
        Me.chSoporteEmitidas.TabIndex = 34
        Me.chSoporteEmitidas.Text = "Soporte documental"
        Me.chSoporteEmitidas.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chSoporteRecibidas)
        Me.GroupBox2.Controls.Add(Me.chLibroRecibidas)
        Me.GroupBox2.Location = New System.Drawing.Point(222, 50)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(205, 77)
        Me.GroupBox2.TabIndex = 58
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Facturas recibidas"
        '
        'chSoporteRecibidas
        '
        Me.chSoporteRecibidas.AutoSize = True
        Me.chSoporteRecibidas.Checked = True
        Me.chSoporteRecibidas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chSoporteRecibidas.Location = New System.Drawing.Point(13, 46)
        Me.chSoporteRecibidas.Name = "chSoporteRecibidas"
        Me.chSoporteRecibidas.Size = New System.Drawing.Size(121, 17)
        Me.chSoporteRecibidas.TabIndex = 34
        Me.chSoporteRecibidas.Text = "Soporte documental"
        Me.chSoporteRecibidas.UseVisualStyleBackColor = True
        '
        'chLibroRecibidas
        '
        Me.chLibroRecibidas.AutoSize = True
        Me.chLibroRecibidas.Checked = True
        Me.chLibroRecibidas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chLibroRecibidas.Location = New System.Drawing.Point(13, 23)
        Me.chLibroRecibidas.Name = "chLibroRecibidas"
        Me.chLibroRecibidas.Size = New System.Drawing.Size(177, 17)
        Me.chLibroRecibidas.TabIndex = 34
        Me.chLibroRecibidas.Text = "Libro de registro en formato .xlsx"
        Me.chLibroRecibidas.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chSoporteBienesInversion)
        Me.GroupBox3.Controls.Add(Me.chLibroBienesInversion)
        Me.GroupBox3.Location = New System.Drawing.Point(433, 50)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(205, 77)
        Me.GroupBox3.TabIndex = 58
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bienes de Inversión"
        '
        'chSoporteBienesInversion
        '
        Me.chSoporteBienesInversion.AutoSize = True
        Me.chSoporteBienesInversion.Checked = True
        Me.chSoporteBienesInversion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chSoporteBienesInversion.Location = New System.Drawing.Point(13, 46)
        Me.chSoporteBienesInversion.Name = "chSoporteBienesInversion"
        Me.chSoporteBienesInversion.Size = New System.Drawing.Size(121, 17)
        Me.chSoporteBienesInversion.TabIndex = 34
        Me.chSoporteBienesInversion.Text = "Soporte documental"
        Me.chSoporteBienesInversion.UseVisualStyleBackColor = True
        '
        'chLibroBienesInversion
        '
        Me.chLibroBienesInversion.AutoSize = True
        Me.chLibroBienesInversion.Checked = True
        Me.chLibroBienesInversion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chLibroBienesInversion.Location = New System.Drawing.Point(13, 23)
        Me.chLibroBienesInversion.Name = "chLibroBienesInversion"
        Me.chLibroBienesInversion.Size = New System.Drawing.Size(177, 17)
        Me.chLibroBienesInversion.TabIndex = 34
        Me.chLibroBienesInversion.Text = "Libro de registro en formato .xlsx"
        Me.chLibroBienesInversion.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(583, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(586, 26)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 59
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'bgwRequerimiento
        '
        Me.bgwRequerimiento.WorkerReportsProgress = True
        Me.bgwRequerimiento.WorkerSupportsCancellation = True
        '
        'frmRequerimientoAeat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(645, 138)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBuscarRuta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRuta)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRequerimientoAeat"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Requerimiento AEAT"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBuscarRuta As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtRuta As TextBox
    Friend WithEvents chLibroEmitidas As CheckBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chSoporteEmitidas As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chSoporteRecibidas As CheckBox
    Friend WithEvents chLibroRecibidas As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chSoporteBienesInversion As CheckBox
    Friend WithEvents chLibroBienesInversion As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents bgwRequerimiento As System.ComponentModel.BackgroundWorker
End Class
