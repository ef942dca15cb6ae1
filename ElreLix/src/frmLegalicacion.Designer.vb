<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLegalicacion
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
        Label1 = New Label()
        Panel3 = New Panel()
        udEjercicio = New NumericUpDown()
        btnBuscarRuta = New Button()
        Label3 = New Label()
        txtRutaFichero = New TextBox()
        gb1 = New GroupBox()
        txtFechaJunta = New TextBox()
        Label4 = New Label()
        GroupBox3 = New GroupBox()
        cbBalanceSumasySaldos = New CheckBox()
        cpEcpn = New CheckBox()
        cbPerdidasyGanancias = New CheckBox()
        cbBalanceSituacion = New CheckBox()
        cbDiario = New CheckBox()
        btnAceptar = New Button()
        gb2 = New GroupBox()
        rbD2 = New RadioButton()
        rbExcel = New RadioButton()
        rbPdf = New RadioButton()
        bgwLegalizacion = New System.ComponentModel.BackgroundWorker()
        cbMemoria = New CheckBox()
        CType(udEjercicio, ComponentModel.ISupportInitialize).BeginInit()
        gb1.SuspendLayout()
        GroupBox3.SuspendLayout()
        gb2.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = Color.White
        Label1.ForeColor = SystemColors.ControlText
        Label1.Location = New Point(445, 5)
        Label1.Name = "Label1"
        Label1.Size = New Size(50, 13)
        Label1.TabIndex = 18
        Label1.Text = "Ejercicio:"
        ' 
        ' Panel3
        ' 
        Panel3.BackColor = Color.Maroon
        Panel3.Location = New Point(7, 45)
        Panel3.Name = "Panel3"
        Panel3.Size = New Size(495, 2)
        Panel3.TabIndex = 16
        ' 
        ' udEjercicio
        ' 
        udEjercicio.Location = New Point(448, 22)
        udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        udEjercicio.Name = "udEjercicio"
        udEjercicio.Size = New Size(54, 20)
        udEjercicio.TabIndex = 17
        udEjercicio.TextAlign = HorizontalAlignment.Center
        udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        ' 
        ' btnBuscarRuta
        ' 
        btnBuscarRuta.BackColor = SystemColors.Control
        btnBuscarRuta.Image = My.Resources.Resources.edit_find_51
        btnBuscarRuta.Location = New Point(424, 21)
        btnBuscarRuta.Name = "btnBuscarRuta"
        btnBuscarRuta.Size = New Size(20, 20)
        btnBuscarRuta.TabIndex = 32
        btnBuscarRuta.UseVisualStyleBackColor = False
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(4, 5)
        Label3.Name = "Label3"
        Label3.Size = New Size(83, 13)
        Label3.TabIndex = 31
        Label3.Text = "Ruta de fichero:"
        ' 
        ' txtRutaFichero
        ' 
        txtRutaFichero.Location = New Point(7, 21)
        txtRutaFichero.Name = "txtRutaFichero"
        txtRutaFichero.Size = New Size(422, 20)
        txtRutaFichero.TabIndex = 30
        ' 
        ' gb1
        ' 
        gb1.Controls.Add(txtFechaJunta)
        gb1.Controls.Add(Label4)
        gb1.Controls.Add(GroupBox3)
        gb1.Controls.Add(cbMemoria)
        gb1.Controls.Add(cbDiario)
        gb1.Location = New Point(7, 50)
        gb1.Name = "gb1"
        gb1.Size = New Size(367, 218)
        gb1.TabIndex = 33
        gb1.TabStop = False
        gb1.Text = "Libros Digitales"
        ' 
        ' txtFechaJunta
        ' 
        txtFechaJunta.Location = New Point(288, 189)
        txtFechaJunta.Name = "txtFechaJunta"
        txtFechaJunta.Size = New Size(70, 20)
        txtFechaJunta.TabIndex = 7
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(38, 192)
        Label4.Name = "Label4"
        Label4.Size = New Size(230, 13)
        Label4.TabIndex = 6
        Label4.Text = "Fecha de la Junta General Ordinaria de Socios:"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(cbBalanceSumasySaldos)
        GroupBox3.Controls.Add(cpEcpn)
        GroupBox3.Controls.Add(cbPerdidasyGanancias)
        GroupBox3.Controls.Add(cbBalanceSituacion)
        GroupBox3.Location = New Point(7, 69)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(354, 117)
        GroupBox3.TabIndex = 4
        GroupBox3.TabStop = False
        GroupBox3.Text = "Inventario"
        ' 
        ' cbBalanceSumasySaldos
        ' 
        cbBalanceSumasySaldos.AutoSize = True
        cbBalanceSumasySaldos.Checked = True
        cbBalanceSumasySaldos.CheckState = CheckState.Checked
        cbBalanceSumasySaldos.Location = New Point(15, 19)
        cbBalanceSumasySaldos.Name = "cbBalanceSumasySaldos"
        cbBalanceSumasySaldos.Size = New Size(154, 17)
        cbBalanceSumasySaldos.TabIndex = 1
        cbBalanceSumasySaldos.Text = "Balance de sumas y saldos"
        cbBalanceSumasySaldos.UseVisualStyleBackColor = True
        ' 
        ' cpEcpn
        ' 
        cpEcpn.AutoSize = True
        cpEcpn.Checked = True
        cpEcpn.CheckState = CheckState.Checked
        cpEcpn.Location = New Point(15, 89)
        cpEcpn.Name = "cpEcpn"
        cpEcpn.Size = New Size(217, 17)
        cpEcpn.TabIndex = 3
        cpEcpn.Text = "Estado de cambios en el patrimonio neto"
        cpEcpn.UseVisualStyleBackColor = True
        ' 
        ' cbPerdidasyGanancias
        ' 
        cbPerdidasyGanancias.AutoSize = True
        cbPerdidasyGanancias.Checked = True
        cbPerdidasyGanancias.CheckState = CheckState.Checked
        cbPerdidasyGanancias.Location = New Point(15, 66)
        cbPerdidasyGanancias.Name = "cbPerdidasyGanancias"
        cbPerdidasyGanancias.Size = New Size(181, 17)
        cbPerdidasyGanancias.TabIndex = 3
        cbPerdidasyGanancias.Text = "Cuenta de Perdidas y Ganancias"
        cbPerdidasyGanancias.UseVisualStyleBackColor = True
        ' 
        ' cbBalanceSituacion
        ' 
        cbBalanceSituacion.AutoSize = True
        cbBalanceSituacion.Checked = True
        cbBalanceSituacion.CheckState = CheckState.Checked
        cbBalanceSituacion.Location = New Point(15, 43)
        cbBalanceSituacion.Name = "cbBalanceSituacion"
        cbBalanceSituacion.Size = New Size(125, 17)
        cbBalanceSituacion.TabIndex = 2
        cbBalanceSituacion.Text = "Balance de situación"
        cbBalanceSituacion.UseVisualStyleBackColor = True
        ' 
        ' cbDiario
        ' 
        cbDiario.AutoSize = True
        cbDiario.Checked = True
        cbDiario.CheckState = CheckState.Checked
        cbDiario.Location = New Point(22, 24)
        cbDiario.Name = "cbDiario"
        cbDiario.Size = New Size(53, 17)
        cbDiario.TabIndex = 0
        cbDiario.Text = "Diario"
        cbDiario.UseVisualStyleBackColor = True
        ' 
        ' btnAceptar
        ' 
        btnAceptar.BackColor = SystemColors.Control
        btnAceptar.Image = My.Resources.Resources.dialog_accept
        btnAceptar.Location = New Point(479, 247)
        btnAceptar.Name = "btnAceptar"
        btnAceptar.Size = New Size(27, 27)
        btnAceptar.TabIndex = 56
        btnAceptar.UseVisualStyleBackColor = False
        ' 
        ' gb2
        ' 
        gb2.Controls.Add(rbD2)
        gb2.Controls.Add(rbExcel)
        gb2.Controls.Add(rbPdf)
        gb2.Location = New Point(380, 50)
        gb2.Name = "gb2"
        gb2.Size = New Size(122, 218)
        gb2.TabIndex = 57
        gb2.TabStop = False
        gb2.Text = "Formato"
        ' 
        ' rbD2
        ' 
        rbD2.AutoSize = True
        rbD2.Location = New Point(10, 71)
        rbD2.Name = "rbD2"
        rbD2.Size = New Size(39, 17)
        rbD2.TabIndex = 1
        rbD2.Text = "D2"
        rbD2.UseVisualStyleBackColor = True
        ' 
        ' rbExcel
        ' 
        rbExcel.AutoSize = True
        rbExcel.Checked = True
        rbExcel.Location = New Point(10, 48)
        rbExcel.Name = "rbExcel"
        rbExcel.Size = New Size(51, 17)
        rbExcel.TabIndex = 1
        rbExcel.TabStop = True
        rbExcel.Text = "Excel"
        rbExcel.UseVisualStyleBackColor = True
        ' 
        ' rbPdf
        ' 
        rbPdf.AutoSize = True
        rbPdf.Enabled = False
        rbPdf.Location = New Point(10, 25)
        rbPdf.Name = "rbPdf"
        rbPdf.Size = New Size(41, 17)
        rbPdf.TabIndex = 0
        rbPdf.Text = "Pdf"
        rbPdf.UseVisualStyleBackColor = True
        ' 
        ' bgwLegalizacion
        ' 
        bgwLegalizacion.WorkerReportsProgress = True
        ' 
        ' cbMemoria
        ' 
        cbMemoria.AutoSize = True
        cbMemoria.Checked = True
        cbMemoria.CheckState = CheckState.Checked
        cbMemoria.Location = New Point(22, 47)
        cbMemoria.Name = "cbMemoria"
        cbMemoria.Size = New Size(66, 17)
        cbMemoria.TabIndex = 0
        cbMemoria.Text = "Memoria"
        cbMemoria.UseVisualStyleBackColor = True
        ' 
        ' frmLegalicacion
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(508, 276)
        Controls.Add(btnAceptar)
        Controls.Add(gb2)
        Controls.Add(gb1)
        Controls.Add(btnBuscarRuta)
        Controls.Add(Label3)
        Controls.Add(txtRutaFichero)
        Controls.Add(Label1)
        Controls.Add(Panel3)
        Controls.Add(udEjercicio)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmLegalicacion"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Legalicación"
        CType(udEjercicio, ComponentModel.ISupportInitialize).EndInit()
        gb1.ResumeLayout(False)
        gb1.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        gb2.ResumeLayout(False)
        gb2.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents udEjercicio As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnBuscarRuta As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRutaFichero As System.Windows.Forms.TextBox
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbPerdidasyGanancias As System.Windows.Forms.CheckBox
    Friend WithEvents cbBalanceSituacion As System.Windows.Forms.CheckBox
    Friend WithEvents cbBalanceSumasySaldos As System.Windows.Forms.CheckBox
    Friend WithEvents cbDiario As System.Windows.Forms.CheckBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents gb2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbExcel As System.Windows.Forms.RadioButton
    Friend WithEvents rbPdf As System.Windows.Forms.RadioButton
    Friend WithEvents bgwLegalizacion As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cpEcpn As System.Windows.Forms.CheckBox
    Friend WithEvents rbD2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFechaJunta As System.Windows.Forms.TextBox
    Friend WithEvents cbMemoria As CheckBox
End Class
