#Disable Warning IDE1006 ' Estilos de nombres
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMod130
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.pnPeriodos = New System.Windows.Forms.Panel()
        Me.btnTrimestre4 = New System.Windows.Forms.Button()
        Me.btnTrimestre3 = New System.Windows.Forms.Button()
        Me.btnTrimestre2 = New System.Windows.Forms.Button()
        Me.btnTrimestre1 = New System.Windows.Forms.Button()
        Me.pnSelecControl = New System.Windows.Forms.Panel()
        Me.pnModelo = New System.Windows.Forms.Panel()
        Me.txtIban = New System.Windows.Forms.TextBox()
        Me.btnCopiarIban = New System.Windows.Forms.Button()
        Me.txtFormaPago = New System.Windows.Forms.TextBox()
        Me.txtNegativa = New System.Windows.Forms.TextBox()
        Me.txtImporteIngreso = New System.Windows.Forms.TextBox()
        Me.txtCasilla19 = New System.Windows.Forms.TextBox()
        Me.txtCasilla18 = New System.Windows.Forms.TextBox()
        Me.txtCasilla17 = New System.Windows.Forms.TextBox()
        Me.txtCasilla16 = New System.Windows.Forms.TextBox()
        Me.txtCasilla15 = New System.Windows.Forms.TextBox()
        Me.txtCasilla14 = New System.Windows.Forms.TextBox()
        Me.txtCasilla13 = New System.Windows.Forms.TextBox()
        Me.txtCasilla12 = New System.Windows.Forms.TextBox()
        Me.txtCasilla11 = New System.Windows.Forms.TextBox()
        Me.txtCasilla10 = New System.Windows.Forms.TextBox()
        Me.txtCasilla09 = New System.Windows.Forms.TextBox()
        Me.txtCasilla08 = New System.Windows.Forms.TextBox()
        Me.txtCasilla07 = New System.Windows.Forms.TextBox()
        Me.txtCasilla06 = New System.Windows.Forms.TextBox()
        Me.txtCasilla05 = New System.Windows.Forms.TextBox()
        Me.txtCasilla04 = New System.Windows.Forms.TextBox()
        Me.txtCasilla03 = New System.Windows.Forms.TextBox()
        Me.txtCasilla02 = New System.Windows.Forms.TextBox()
        Me.txtCasilla01 = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtApellidos = New System.Windows.Forms.TextBox()
        Me.txtCifEmpresa = New System.Windows.Forms.TextBox()
        Me.txtPeriodo = New System.Windows.Forms.TextBox()
        Me.txtEjercicio = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnPresentacionTemenatica = New System.Windows.Forms.ToolStripButton()
        Me.btnConsultaAEAT = New System.Windows.Forms.ToolStripButton()
        Me.chModeloPresentado = New System.Windows.Forms.CheckBox()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnPeriodos.SuspendLayout()
        Me.pnModelo.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(735, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Ejercicio:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Maroon
        Me.Panel3.Location = New System.Drawing.Point(4, 59)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(840, 2)
        Me.Panel3.TabIndex = 19
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(790, 35)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 20
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'pnPeriodos
        '
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre4)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre3)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre2)
        Me.pnPeriodos.Controls.Add(Me.btnTrimestre1)
        Me.pnPeriodos.Controls.Add(Me.pnSelecControl)
        Me.pnPeriodos.Location = New System.Drawing.Point(4, 28)
        Me.pnPeriodos.Name = "pnPeriodos"
        Me.pnPeriodos.Size = New System.Drawing.Size(723, 31)
        Me.pnPeriodos.TabIndex = 18
        '
        'btnTrimestre4
        '
        Me.btnTrimestre4.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre4.Location = New System.Drawing.Point(525, 3)
        Me.btnTrimestre4.Name = "btnTrimestre4"
        Me.btnTrimestre4.Size = New System.Drawing.Size(168, 25)
        Me.btnTrimestre4.TabIndex = 16
        Me.btnTrimestre4.Text = "4º Trimestre"
        Me.btnTrimestre4.UseVisualStyleBackColor = False
        '
        'btnTrimestre3
        '
        Me.btnTrimestre3.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre3.Location = New System.Drawing.Point(351, 3)
        Me.btnTrimestre3.Name = "btnTrimestre3"
        Me.btnTrimestre3.Size = New System.Drawing.Size(168, 25)
        Me.btnTrimestre3.TabIndex = 16
        Me.btnTrimestre3.Text = "3º Trimestre"
        Me.btnTrimestre3.UseVisualStyleBackColor = False
        '
        'btnTrimestre2
        '
        Me.btnTrimestre2.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre2.Location = New System.Drawing.Point(177, 3)
        Me.btnTrimestre2.Name = "btnTrimestre2"
        Me.btnTrimestre2.Size = New System.Drawing.Size(168, 25)
        Me.btnTrimestre2.TabIndex = 16
        Me.btnTrimestre2.Text = "2º Trimestre"
        Me.btnTrimestre2.UseVisualStyleBackColor = False
        '
        'btnTrimestre1
        '
        Me.btnTrimestre1.BackColor = System.Drawing.SystemColors.Control
        Me.btnTrimestre1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrimestre1.Location = New System.Drawing.Point(3, 3)
        Me.btnTrimestre1.Name = "btnTrimestre1"
        Me.btnTrimestre1.Size = New System.Drawing.Size(168, 25)
        Me.btnTrimestre1.TabIndex = 16
        Me.btnTrimestre1.Text = "1º Trimestre"
        Me.btnTrimestre1.UseVisualStyleBackColor = False
        '
        'pnSelecControl
        '
        Me.pnSelecControl.BackColor = System.Drawing.Color.Maroon
        Me.pnSelecControl.Location = New System.Drawing.Point(0, 0)
        Me.pnSelecControl.Name = "pnSelecControl"
        Me.pnSelecControl.Size = New System.Drawing.Size(175, 31)
        Me.pnSelecControl.TabIndex = 2
        '
        'pnModelo
        '
        Me.pnModelo.AutoScroll = True
        Me.pnModelo.BackColor = System.Drawing.Color.White
        Me.pnModelo.Controls.Add(Me.btnCopiarIban)
        Me.pnModelo.Controls.Add(Me.txtIban)
        Me.pnModelo.Controls.Add(Me.txtFormaPago)
        Me.pnModelo.Controls.Add(Me.txtNegativa)
        Me.pnModelo.Controls.Add(Me.txtImporteIngreso)
        Me.pnModelo.Controls.Add(Me.txtCasilla19)
        Me.pnModelo.Controls.Add(Me.txtCasilla18)
        Me.pnModelo.Controls.Add(Me.txtCasilla17)
        Me.pnModelo.Controls.Add(Me.txtCasilla16)
        Me.pnModelo.Controls.Add(Me.txtCasilla15)
        Me.pnModelo.Controls.Add(Me.txtCasilla14)
        Me.pnModelo.Controls.Add(Me.txtCasilla13)
        Me.pnModelo.Controls.Add(Me.txtCasilla12)
        Me.pnModelo.Controls.Add(Me.txtCasilla11)
        Me.pnModelo.Controls.Add(Me.txtCasilla10)
        Me.pnModelo.Controls.Add(Me.txtCasilla09)
        Me.pnModelo.Controls.Add(Me.txtCasilla08)
        Me.pnModelo.Controls.Add(Me.txtCasilla07)
        Me.pnModelo.Controls.Add(Me.txtCasilla06)
        Me.pnModelo.Controls.Add(Me.txtCasilla05)
        Me.pnModelo.Controls.Add(Me.txtCasilla04)
        Me.pnModelo.Controls.Add(Me.txtCasilla03)
        Me.pnModelo.Controls.Add(Me.txtCasilla02)
        Me.pnModelo.Controls.Add(Me.txtCasilla01)
        Me.pnModelo.Controls.Add(Me.txtNombre)
        Me.pnModelo.Controls.Add(Me.txtApellidos)
        Me.pnModelo.Controls.Add(Me.txtCifEmpresa)
        Me.pnModelo.Controls.Add(Me.txtPeriodo)
        Me.pnModelo.Controls.Add(Me.txtEjercicio)
        Me.pnModelo.Controls.Add(Me.PictureBox1)
        Me.pnModelo.Location = New System.Drawing.Point(4, 67)
        Me.pnModelo.Name = "pnModelo"
        Me.pnModelo.Size = New System.Drawing.Size(840, 590)
        Me.pnModelo.TabIndex = 17
        '
        'btnCopiarIban
        '
        Me.btnCopiarIban.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!)
        Me.btnCopiarIban.Location = New System.Drawing.Point(396, 826)
        Me.btnCopiarIban.Name = "btnCopiarIban"
        Me.btnCopiarIban.Size = New System.Drawing.Size(58, 20)
        Me.btnCopiarIban.TabStop = False
        Me.btnCopiarIban.Text = "Copiar"
        Me.btnCopiarIban.UseVisualStyleBackColor = True
        '
        'txtIban
        '
        Me.txtIban.BackColor = System.Drawing.Color.White
        Me.txtIban.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtIban.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIban.Location = New System.Drawing.Point(106, 829)
        Me.txtIban.Name = "txtIban"
        Me.txtIban.Size = New System.Drawing.Size(285, 14)
        Me.txtIban.TabIndex = 28
        Me.txtIban.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFormaPago
        '
        Me.txtFormaPago.BackColor = System.Drawing.Color.White
        Me.txtFormaPago.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFormaPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPago.Location = New System.Drawing.Point(214, 791)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.ReadOnly = True
        Me.txtFormaPago.Size = New System.Drawing.Size(177, 14)
        Me.txtFormaPago.TabIndex = 27
        '
        'txtNegativa
        '
        Me.txtNegativa.BackColor = System.Drawing.Color.White
        Me.txtNegativa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNegativa.Enabled = False
        Me.txtNegativa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNegativa.Location = New System.Drawing.Point(119, 877)
        Me.txtNegativa.Name = "txtNegativa"
        Me.txtNegativa.Size = New System.Drawing.Size(17, 14)
        Me.txtNegativa.TabIndex = 27
        Me.txtNegativa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtImporteIngreso
        '
        Me.txtImporteIngreso.BackColor = System.Drawing.Color.White
        Me.txtImporteIngreso.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtImporteIngreso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImporteIngreso.Location = New System.Drawing.Point(283, 764)
        Me.txtImporteIngreso.Name = "txtImporteIngreso"
        Me.txtImporteIngreso.ReadOnly = True
        Me.txtImporteIngreso.Size = New System.Drawing.Size(108, 14)
        Me.txtImporteIngreso.TabIndex = 27
        Me.txtImporteIngreso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla19
        '
        Me.txtCasilla19.BackColor = System.Drawing.Color.White
        Me.txtCasilla19.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla19.Location = New System.Drawing.Point(666, 700)
        Me.txtCasilla19.Name = "txtCasilla19"
        Me.txtCasilla19.ReadOnly = True
        Me.txtCasilla19.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla19.TabIndex = 20
        Me.txtCasilla19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla18
        '
        Me.txtCasilla18.BackColor = System.Drawing.Color.White
        Me.txtCasilla18.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla18.Location = New System.Drawing.Point(666, 685)
        Me.txtCasilla18.Name = "txtCasilla18"
        Me.txtCasilla18.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla18.TabIndex = 21
        Me.txtCasilla18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla17
        '
        Me.txtCasilla17.BackColor = System.Drawing.Color.White
        Me.txtCasilla17.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla17.Location = New System.Drawing.Point(666, 656)
        Me.txtCasilla17.Name = "txtCasilla17"
        Me.txtCasilla17.ReadOnly = True
        Me.txtCasilla17.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla17.TabIndex = 22
        Me.txtCasilla17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla16
        '
        Me.txtCasilla16.BackColor = System.Drawing.Color.White
        Me.txtCasilla16.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla16.Location = New System.Drawing.Point(666, 641)
        Me.txtCasilla16.Name = "txtCasilla16"
        Me.txtCasilla16.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla16.TabIndex = 23
        Me.txtCasilla16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla15
        '
        Me.txtCasilla15.BackColor = System.Drawing.Color.White
        Me.txtCasilla15.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla15.Location = New System.Drawing.Point(666, 611)
        Me.txtCasilla15.Name = "txtCasilla15"
        Me.txtCasilla15.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla15.TabIndex = 24
        Me.txtCasilla15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla14
        '
        Me.txtCasilla14.BackColor = System.Drawing.Color.White
        Me.txtCasilla14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla14.Location = New System.Drawing.Point(666, 581)
        Me.txtCasilla14.Name = "txtCasilla14"
        Me.txtCasilla14.ReadOnly = True
        Me.txtCasilla14.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla14.TabIndex = 25
        Me.txtCasilla14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla13
        '
        Me.txtCasilla13.BackColor = System.Drawing.Color.White
        Me.txtCasilla13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla13.Location = New System.Drawing.Point(666, 566)
        Me.txtCasilla13.Name = "txtCasilla13"
        Me.txtCasilla13.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla13.TabIndex = 26
        Me.txtCasilla13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla12
        '
        Me.txtCasilla12.BackColor = System.Drawing.Color.White
        Me.txtCasilla12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla12.Location = New System.Drawing.Point(666, 551)
        Me.txtCasilla12.Name = "txtCasilla12"
        Me.txtCasilla12.ReadOnly = True
        Me.txtCasilla12.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla12.TabIndex = 6
        Me.txtCasilla12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla11
        '
        Me.txtCasilla11.BackColor = System.Drawing.Color.White
        Me.txtCasilla11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla11.Location = New System.Drawing.Point(666, 506)
        Me.txtCasilla11.Name = "txtCasilla11"
        Me.txtCasilla11.ReadOnly = True
        Me.txtCasilla11.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla11.TabIndex = 7
        Me.txtCasilla11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla10
        '
        Me.txtCasilla10.BackColor = System.Drawing.Color.White
        Me.txtCasilla10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla10.Location = New System.Drawing.Point(666, 491)
        Me.txtCasilla10.Name = "txtCasilla10"
        Me.txtCasilla10.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla10.TabIndex = 8
        Me.txtCasilla10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla09
        '
        Me.txtCasilla09.BackColor = System.Drawing.Color.White
        Me.txtCasilla09.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla09.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla09.Location = New System.Drawing.Point(666, 476)
        Me.txtCasilla09.Name = "txtCasilla09"
        Me.txtCasilla09.ReadOnly = True
        Me.txtCasilla09.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla09.TabIndex = 9
        Me.txtCasilla09.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla08
        '
        Me.txtCasilla08.BackColor = System.Drawing.Color.White
        Me.txtCasilla08.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla08.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla08.Location = New System.Drawing.Point(666, 461)
        Me.txtCasilla08.Name = "txtCasilla08"
        Me.txtCasilla08.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla08.TabIndex = 10
        Me.txtCasilla08.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla07
        '
        Me.txtCasilla07.BackColor = System.Drawing.Color.White
        Me.txtCasilla07.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla07.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla07.Location = New System.Drawing.Point(666, 416)
        Me.txtCasilla07.Name = "txtCasilla07"
        Me.txtCasilla07.ReadOnly = True
        Me.txtCasilla07.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla07.TabIndex = 11
        Me.txtCasilla07.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla06
        '
        Me.txtCasilla06.BackColor = System.Drawing.Color.White
        Me.txtCasilla06.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla06.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla06.Location = New System.Drawing.Point(666, 387)
        Me.txtCasilla06.Name = "txtCasilla06"
        Me.txtCasilla06.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla06.TabIndex = 12
        Me.txtCasilla06.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla05
        '
        Me.txtCasilla05.BackColor = System.Drawing.Color.White
        Me.txtCasilla05.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla05.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla05.Location = New System.Drawing.Point(666, 357)
        Me.txtCasilla05.Name = "txtCasilla05"
        Me.txtCasilla05.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla05.TabIndex = 13
        Me.txtCasilla05.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla04
        '
        Me.txtCasilla04.BackColor = System.Drawing.Color.White
        Me.txtCasilla04.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla04.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla04.Location = New System.Drawing.Point(666, 327)
        Me.txtCasilla04.Name = "txtCasilla04"
        Me.txtCasilla04.ReadOnly = True
        Me.txtCasilla04.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla04.TabIndex = 14
        Me.txtCasilla04.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla03
        '
        Me.txtCasilla03.BackColor = System.Drawing.Color.White
        Me.txtCasilla03.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla03.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla03.Location = New System.Drawing.Point(666, 312)
        Me.txtCasilla03.Name = "txtCasilla03"
        Me.txtCasilla03.ReadOnly = True
        Me.txtCasilla03.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla03.TabIndex = 15
        Me.txtCasilla03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla02
        '
        Me.txtCasilla02.BackColor = System.Drawing.Color.White
        Me.txtCasilla02.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla02.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla02.Location = New System.Drawing.Point(666, 297)
        Me.txtCasilla02.Name = "txtCasilla02"
        Me.txtCasilla02.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla02.TabIndex = 16
        Me.txtCasilla02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla01
        '
        Me.txtCasilla01.BackColor = System.Drawing.Color.White
        Me.txtCasilla01.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla01.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla01.Location = New System.Drawing.Point(666, 282)
        Me.txtCasilla01.Name = "txtCasilla01"
        Me.txtCasilla01.Size = New System.Drawing.Size(108, 14)
        Me.txtCasilla01.TabIndex = 17
        Me.txtCasilla01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombre.Location = New System.Drawing.Point(72, 165)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(175, 14)
        Me.txtNombre.TabIndex = 4
        '
        'txtApellidos
        '
        Me.txtApellidos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtApellidos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtApellidos.Location = New System.Drawing.Point(72, 205)
        Me.txtApellidos.Name = "txtApellidos"
        Me.txtApellidos.Size = New System.Drawing.Size(435, 14)
        Me.txtApellidos.TabIndex = 4
        '
        'txtCifEmpresa
        '
        Me.txtCifEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCifEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCifEmpresa.Location = New System.Drawing.Point(72, 125)
        Me.txtCifEmpresa.Name = "txtCifEmpresa"
        Me.txtCifEmpresa.Size = New System.Drawing.Size(129, 14)
        Me.txtCifEmpresa.TabIndex = 5
        '
        'txtPeriodo
        '
        Me.txtPeriodo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeriodo.Location = New System.Drawing.Point(733, 127)
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.Size = New System.Drawing.Size(34, 14)
        Me.txtPeriodo.TabIndex = 2
        '
        'txtEjercicio
        '
        Me.txtEjercicio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEjercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEjercicio.Location = New System.Drawing.Point(588, 127)
        Me.txtEjercicio.Name = "txtEjercicio"
        Me.txtEjercicio.Size = New System.Drawing.Size(67, 14)
        Me.txtEjercicio.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PictureBox1.Image = My.Resources.Resources.Modelo_130_Página_1
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPresentacionTemenatica, Me.btnConsultaAEAT})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(853, 25)
        Me.ToolStrip1.TabIndex = 16
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnPresentacionTemenatica
        '
        Me.btnPresentacionTemenatica.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPresentacionTemenatica.Image = My.Resources.Resources.aeat_16
        Me.btnPresentacionTemenatica.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPresentacionTemenatica.Name = "btnPresentacionTemenatica"
        Me.btnPresentacionTemenatica.Size = New System.Drawing.Size(23, 22)
        Me.btnPresentacionTemenatica.Text = "Presentación telematica"
        '
        'btnConsultaAEAT
        '
        Me.btnConsultaAEAT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnConsultaAEAT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConsultaAEAT.Image = My.Resources.Resources.consultaAeat_24
        Me.btnConsultaAEAT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConsultaAEAT.Name = "btnConsultaAEAT"
        Me.btnConsultaAEAT.Size = New System.Drawing.Size(23, 22)
        Me.btnConsultaAEAT.Text = "Consulta AEAT"
        '
        'chModeloPresentado
        '
        Me.chModeloPresentado.AutoSize = True
        Me.chModeloPresentado.Location = New System.Drawing.Point(7, 639)
        Me.chModeloPresentado.Name = "chModeloPresentado"
        Me.chModeloPresentado.Size = New System.Drawing.Size(131, 17)
        Me.chModeloPresentado.TabIndex = 29
        Me.chModeloPresentado.Text = "Modelo ya presentado"
        Me.chModeloPresentado.UseVisualStyleBackColor = True
        '
        'frmMod130
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(853, 666)
        Me.Controls.Add(Me.chModeloPresentado)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.pnPeriodos)
        Me.Controls.Add(Me.pnModelo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMod130"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modelo 130"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnPeriodos.ResumeLayout(False)
        Me.pnModelo.ResumeLayout(False)
        Me.pnModelo.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents udEjercicio As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnPeriodos As System.Windows.Forms.Panel
    Friend WithEvents btnTrimestre4 As System.Windows.Forms.Button
    Friend WithEvents btnTrimestre3 As System.Windows.Forms.Button
    Friend WithEvents btnTrimestre2 As System.Windows.Forms.Button
    Friend WithEvents btnTrimestre1 As System.Windows.Forms.Button
    Friend WithEvents pnSelecControl As System.Windows.Forms.Panel
    Friend WithEvents pnModelo As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents txtPeriodo As TextBox
    Friend WithEvents txtEjercicio As TextBox
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents txtApellidos As TextBox
    Friend WithEvents txtCifEmpresa As TextBox
    Friend WithEvents txtCasilla12 As TextBox
    Friend WithEvents txtCasilla11 As TextBox
    Friend WithEvents txtCasilla10 As TextBox
    Friend WithEvents txtCasilla09 As TextBox
    Friend WithEvents txtCasilla08 As TextBox
    Friend WithEvents txtCasilla07 As TextBox
    Friend WithEvents txtCasilla06 As TextBox
    Friend WithEvents txtCasilla05 As TextBox
    Friend WithEvents txtCasilla04 As TextBox
    Friend WithEvents txtCasilla03 As TextBox
    Friend WithEvents txtCasilla02 As TextBox
    Friend WithEvents txtCasilla01 As TextBox
    Friend WithEvents txtCasilla19 As TextBox
    Friend WithEvents txtCasilla18 As TextBox
    Friend WithEvents txtCasilla17 As TextBox
    Friend WithEvents txtCasilla16 As TextBox
    Friend WithEvents txtCasilla15 As TextBox
    Friend WithEvents txtCasilla14 As TextBox
    Friend WithEvents txtCasilla13 As TextBox
    Friend WithEvents txtImporteIngreso As TextBox
    Friend WithEvents txtFormaPago As TextBox
    Friend WithEvents txtIban As TextBox
    Friend WithEvents btnCopiarIban As Button
    Friend WithEvents txtNegativa As TextBox
    Friend WithEvents chModeloPresentado As CheckBox
    Friend WithEvents btnPresentacionTemenatica As ToolStripButton
    Friend WithEvents btnConsultaAEAT As ToolStripButton
End Class
#Enable Warning IDE1006 ' Estilos de nombres
