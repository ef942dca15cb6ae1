<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmImportarExcel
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
        Label29 = New Label()
        udEjercicio = New NumericUpDown()
        GroupBox1 = New GroupBox()
        btnBuscarRuta = New Button()
        txtTipoDocumento = New ComboBox()
        Label2 = New Label()
        Label1 = New Label()
        txtRuta = New TextBox()
        txtActividad = New ComboBox()
        Label12 = New Label()
        ofdBuscarRuta = New OpenFileDialog()
        pnImportacion = New Panel()
        CType(udEjercicio, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Location = New Point(804, 6)
        Label29.Name = "Label29"
        Label29.Size = New Size(50, 13)
        Label29.TabIndex = 99
        Label29.Text = "Ejercicio:"
        ' 
        ' udEjercicio
        ' 
        udEjercicio.Location = New Point(860, 4)
        udEjercicio.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        udEjercicio.Name = "udEjercicio"
        udEjercicio.Size = New Size(54, 20)
        udEjercicio.TabIndex = 98
        udEjercicio.TextAlign = HorizontalAlignment.Center
        udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnBuscarRuta)
        GroupBox1.Controls.Add(txtTipoDocumento)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(txtRuta)
        GroupBox1.Location = New Point(10, 30)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(914, 66)
        GroupBox1.TabIndex = 95
        GroupBox1.TabStop = False
        GroupBox1.Text = "Archivo Excel"
        ' 
        ' btnBuscarRuta
        ' 
        btnBuscarRuta.BackColor = SystemColors.Control
        btnBuscarRuta.Image = My.Resources.Resources.edit_find_51
        btnBuscarRuta.Location = New Point(684, 36)
        btnBuscarRuta.Name = "btnBuscarRuta"
        btnBuscarRuta.Size = New Size(20, 20)
        btnBuscarRuta.TabIndex = 28
        btnBuscarRuta.UseVisualStyleBackColor = False
        ' 
        ' txtTipoDocumento
        ' 
        txtTipoDocumento.BackColor = Color.White
        txtTipoDocumento.DropDownStyle = ComboBoxStyle.DropDownList
        txtTipoDocumento.FlatStyle = FlatStyle.Flat
        txtTipoDocumento.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        txtTipoDocumento.ForeColor = Color.Blue
        txtTipoDocumento.FormattingEnabled = True
        txtTipoDocumento.Items.AddRange(New Object() {"Fact. Recibida", "Fact. Expedida", "Nomina", "Apunte"})
        txtTipoDocumento.Location = New Point(724, 36)
        txtTipoDocumento.Name = "txtTipoDocumento"
        txtTipoDocumento.Size = New Size(175, 21)
        txtTipoDocumento.TabIndex = 71
        txtTipoDocumento.TabStop = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(721, 20)
        Label2.Name = "Label2"
        Label2.Size = New Size(83, 13)
        Label2.TabIndex = 70
        Label2.Text = "Tipo de asiento:"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(7, 20)
        Label1.Name = "Label1"
        Label1.Size = New Size(33, 13)
        Label1.TabIndex = 1
        Label1.Text = "Ruta:"
        ' 
        ' txtRuta
        ' 
        txtRuta.Enabled = False
        txtRuta.Location = New Point(10, 36)
        txtRuta.Name = "txtRuta"
        txtRuta.Size = New Size(674, 20)
        txtRuta.TabIndex = 0
        ' 
        ' txtActividad
        ' 
        txtActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        txtActividad.DropDownStyle = ComboBoxStyle.DropDownList
        txtActividad.FlatStyle = FlatStyle.Flat
        txtActividad.FormattingEnabled = True
        txtActividad.Location = New Point(61, 3)
        txtActividad.Name = "txtActividad"
        txtActividad.Size = New Size(701, 21)
        txtActividad.TabIndex = 97
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(7, 6)
        Label12.Name = "Label12"
        Label12.Size = New Size(54, 13)
        Label12.TabIndex = 96
        Label12.Text = "Actividad:"
        ' 
        ' ofdBuscarRuta
        ' 
        ofdBuscarRuta.FileName = "OpenFileDialog1"
        ' 
        ' pnImportacion
        ' 
        pnImportacion.Location = New Point(10, 97)
        pnImportacion.Name = "pnImportacion"
        pnImportacion.Size = New Size(923, 232)
        pnImportacion.TabIndex = 100
        ' 
        ' frmImportarExcel
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(932, 339)
        Controls.Add(pnImportacion)
        Controls.Add(Label29)
        Controls.Add(udEjercicio)
        Controls.Add(GroupBox1)
        Controls.Add(txtActividad)
        Controls.Add(Label12)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmImportarExcel"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Importar archivos excel"
        CType(udEjercicio, ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents Label29 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnBuscarRuta As Button
    Friend WithEvents txtTipoDocumento As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtRuta As TextBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents ofdBuscarRuta As OpenFileDialog
    Friend WithEvents pnImportacion As Panel
End Class
